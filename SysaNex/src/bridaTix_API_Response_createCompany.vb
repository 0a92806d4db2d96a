''' <summary>
''' Models a JSON-RPC reply whose result is a plain string, along with the company details used when
''' creating one.
''' </summary>
Public Class BridaTix_API_Response_createCompany

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As String
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class createCompany_CompanyDetails
    Public Property type As Integer
    Public Property name As String
    Public Property licenseSubscription As licenseSubscription
End Class
