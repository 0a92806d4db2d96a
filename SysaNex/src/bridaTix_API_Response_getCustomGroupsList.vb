' Holds the parentId parameter and the JSON-RPC reply for listing custom groups, with each group
' returned as an id and name pair.
Imports SysaNex.Company.Endpoints

Public Class bridaTix_API_Response_getCustomGroupsList

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As List(Of getCustomGroupsList_Result)
    Public Property [error] As SysaNex.[error] = Nothing

End Class



Public Class getCustomGroupsList_Params

    Public Property parentId As String

End Class

Public Class getCustomGroupsList_Result
    Public Property id As String
    Public Property name As String
End Class
