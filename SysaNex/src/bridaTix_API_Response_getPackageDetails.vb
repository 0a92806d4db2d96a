' JSON-RPC reply for one package's details, looked up by packageId, whose result reuses the
' PackageDetails Get type.
Imports SysaNex.PackageDetails

Public Class bridaTix_API_Response_getPackageDetails

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As SysaNex.PackageDetails.[Get]
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class getPackageDetails_Params

    Public Property packageId As String = Nothing

End Class
