''' <summary>
''' Holds a JSON-RPC style response for a paged policy list, with an id, a version and either a
''' result or an error; the result holds paging counts and one item per policy.
''' </summary>
Public Class bridaTix_API_Response_getPoliciesList
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getPoliciesList_Result
    ''' <summary>
    ''' Starts as Nothing, so it stays unset unless a value is assigned.
    ''' </summary>
    Public Property [error] As [error] = Nothing
End Class

Public Class getPoliciesList_Result
    Public Property total As Integer
    Public Property page As Integer
    Public Property pagesCount As Integer
    Public Property perPage As Integer
    Public Property items As List(Of getPoliciesList_Item)
End Class

Public Class getPoliciesList_Item
    Public Property id As String
    Public Property name As String
    Public Property companyId As String
    Public Property companyName As String
End Class
