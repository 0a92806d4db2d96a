''' <summary>
''' Request parameters for listing items under parentId, starting at page 1 with 30 per page;
''' filters stays Nothing unless set.
''' </summary>
Public Class getNetworkInventoryItems_Params

    Public Property parentId As String
    Public Property page As Integer = 1
    Public Property perPage As Integer = 30
    Public Property filters As Filters


End Class
