' Pairs the endpointId parameter for deleting an endpoint with its JSON-RPC reply, whose result is
' a list of id and name records.
Imports SysaNex.Company.Endpoints

Public Class deleteEndpoint_Params

    Public Property endpointId As String = Nothing

End Class


Public Class BridaTix_API_Response_deleteEndpoint

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As List(Of getCustomGroupsList_Result)
    Public Property [error] As SysaNex.[error] = Nothing

End Class
