' Defines request parameters and JSON-RPC reply shapes for fetching one company by companyId and
' for listing companies under a parentId. Each reply pairs an id and protocol version with either
' a result or an error.
Imports SysaNex.Company

Public Class BridaTix_API_Response_getCompanyDetails

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getCompanyDetails_Result
    ''' <summary>
    ''' The brackets escape a Visual Basic keyword, and the property stays Nothing unless the reply
    ''' fills it.
    ''' </summary>
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class getCompanyDetails_Params

    Public Property companyId As String = Nothing

End Class



Public Class BridaTix_API_Response_getCompaniesList

    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As List(Of getCompaniesList_Result)
    Public Property [error] As SysaNex.[error] = Nothing

End Class


Public Class getCompaniesList_Params

    Public Property parentId As String = Nothing

End Class

Public Class getCompanyDetails_Result
    Public Property id As String
    Public Property name As String
End Class

Public Class getCompaniesList_Result
    Public Property id As String
    Public Property name As String
End Class
