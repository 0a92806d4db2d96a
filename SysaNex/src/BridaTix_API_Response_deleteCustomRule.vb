''' <summary>
''' Holds an id, a jsonrpc string, a Boolean result and an error object, which stays Nothing unless
''' set.
''' </summary>
Public Class BridaTix_API_Response_deleteCustomRule
    Property id As String
    Property jsonrpc As String
    Property result As Boolean
    Property [error] As [error] = Nothing
End Class
