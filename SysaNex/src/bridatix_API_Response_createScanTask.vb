''' <summary>
''' JSON-RPC style response envelope with a Boolean result; error starts as Nothing.
''' </summary>
Public Class bridatix_API_Response_createScanTask

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As Boolean
    Public Property [error] As [error] = Nothing

End Class
