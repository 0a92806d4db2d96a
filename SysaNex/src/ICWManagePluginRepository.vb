''' <summary>
''' Persistence contract: it saves the registration id, reads status, URL and company id, and maps
''' ids; GetManageToAutomateMapping's manageIds defaults to Nothing.
''' </summary>
Public Interface ICWManagePluginRepository
    Sub SaveRegistrationId(registrationId As String)
    Function GetAutomateCompanyNames(automateCompanyIds As IEnumerable(Of Integer)) As IDictionary(Of Integer, String)
    Function GetPluginStatus() As CWManagePluginStatusDto
    Function GetPluginUrl() As String
    Function GetManageCompanyId() As String
    Function GetManageToAutomateMapping(Optional manageIds As Integer() = Nothing) As Dictionary(Of Integer, Integer)
End Interface
