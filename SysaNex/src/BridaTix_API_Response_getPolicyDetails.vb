''' <summary>
''' Holds a JSON-RPC style response for one policy's details; settings is typed Object, so it takes
''' any content without a fixed shape.
''' </summary>
Public Class BridaTix_API_Response_getPolicyDetails
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As GetPolicyDetails_Result
    Public Property [error] As [error] = Nothing
End Class

Public Class GetPolicyDetails_Result
    Public Property id As String
    Public Property name As String
    Public Property createdBy As String
    Public Property createDate As String
    Public Property lastModifyDate As String
    Public Property settings As Object
End Class
