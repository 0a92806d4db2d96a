''' <summary>
''' JSON-RPC style response envelope whose result is a single Boolean; error starts as Nothing.
''' </summary>
Public Class bridatix_API_Response_createRestoreQuarantineItemTask

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As Boolean
    Public Property [error] As [error] = Nothing

End Class
