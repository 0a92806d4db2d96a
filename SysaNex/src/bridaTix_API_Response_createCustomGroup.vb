''' <summary>
''' JSON-RPC reply shape for creating a custom group, with a string result.
''' </summary>
Public Class BridaTix_API_Response_createCustomGroup

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As String
    Public Property [error] As SysaNex.[error] = Nothing

End Class
