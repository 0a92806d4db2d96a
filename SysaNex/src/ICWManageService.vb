''' <summary>
''' Service contract covering status and configuration reads, registration, and lookups of
''' agreements, products and service priorities. It also covers a credentials check and saving and
''' reading company mappings. The four lookup and check methods take the company id and key pair as
''' arguments instead of reading stored settings. GetStubStatus reports through ComponentStatus, and
''' GetManageToAutomateMapping here requires its ids argument.
''' </summary>
Public Interface ICWManageService
    Function GetPluginStatus() As CWManagePluginStatusDto
    Function GetPluginConfiguration() As CWManagePluginConfigurationDto
    Sub Register(cwManageRegistrationDto As CWManageRegistrationDto)
    Function GetAgreements(compamanageUrlnyId As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageAgreementTypeDto)
    Function GetProducts(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageProductDto)
    Function GetServicePriorities(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As List(Of CWManageServicePriorityDto)
    Function CheckCredentials(manageUrl As String, companyId As String, publicKey As String, privateKey As String) As CredentialsTestResponseDto
    Function GetMappingsForDisplay() As CWManageCompanyMappingResponseDto
    Function GetManageToAutomateMapping(manageIds As Integer()) As IDictionary(Of Integer, Integer)
    Sub SaveMappings(mapping As List(Of CWManageCompanyMappingDisplayDto))
    Function GetStubStatus() As ComponentStatus
End Interface
