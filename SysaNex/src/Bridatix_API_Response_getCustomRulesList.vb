''' <summary>
''' Like the other responses, except that result is a getCustomDetectionRulesList_Result object
''' rather than a Boolean, next to id, jsonrpc and error.
''' </summary>
Public Class Bridatix_API_Response_getCustomRulesList
    Property id As String
    Property jsonrpc As String
    Property result As getCustomDetectionRulesList_Result
    Property [error] As [error] = Nothing
End Class
