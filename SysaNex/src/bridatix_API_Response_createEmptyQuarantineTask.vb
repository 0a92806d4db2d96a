''' <summary>
''' Holds a JSON-RPC reply with a boolean result and an error object that stays Nothing unless set.
''' </summary>
Public Class bridatix_API_Response_createEmptyQuarantineTask

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As Boolean
    Public Property [error] As [error] = Nothing

End Class
