''' <summary>
''' JSON-RPC style response envelope whose result holds one page of network inventory items; error
''' starts as Nothing.
''' </summary>
Public Class bridaTix_API_Response_getNetworkInventoryItems

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getNetworkInventoryItems_Result
    Public Property [error] As [error] = Nothing

End Class
