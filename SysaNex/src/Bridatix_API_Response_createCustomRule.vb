''' <summary>
''' Same shape as the delete response: id, jsonrpc, Boolean result, and an error left Nothing by
''' default.
''' </summary>
Public Class Bridatix_API_Response_createCustomRule
    Property id As String
    Property jsonrpc As String
    Property result As Boolean
    Property [error] As [error] = Nothing
End Class
