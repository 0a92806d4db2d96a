' Describes a paged package listing: the request names a company and a page, and the reply reports
' totals, the paging position and the items on that page.
Imports SysaNex.Package_Create

Public Class BridaTix_API_Response_getPackagesList

    Public Property id As String
    Public Property jsonrpc As Object
    Public Property result As getPackagesList_Result
    Public Property [error] As SysaNex.[error] = Nothing

End Class

Public Class getPackagesList_Params

    Public Property companyId As String = Nothing
    ''' <summary>
    ''' The defaults request the first page of 50 items, and raising page walks later pages up to
    ''' pagesCount.
    ''' </summary>
    Public Property perPage As Integer = 50
    Public Property page As Integer = 1

End Class

Public Class getPackagesList_Result
    Public Property total As Integer
    Public Property page As Integer
    Public Property perPage As Integer
    Public Property pagesCount As Integer
    Public Property items As List(Of getPackagesList_Items)
End Class

Public Class getPackagesList_Items
    Public Property id As String
    Public Property name As String
    Public Property type As Integer
End Class
