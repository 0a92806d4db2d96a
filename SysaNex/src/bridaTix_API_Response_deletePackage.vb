''' <summary>
''' Holds the packageId sent to delete a package, and the JSON-RPC reply for that call, which
''' carries a plain string result.
''' </summary>
Public Class deletePackageParams

    Public Property packageId As String = Nothing

End Class


Public Class bridaTix_API_Response_deletePackage

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As String
    Public Property [error] As SysaNex.[error] = Nothing

End Class
