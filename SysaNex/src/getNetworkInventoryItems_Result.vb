''' <summary>
''' One page of inventory results: total, page, perPage and pagesCount as integers, plus the list of
''' items.
''' </summary>
Public Class getNetworkInventoryItems_Result

    Public Property total As Integer
    Public Property page As Integer
    Public Property perPage As Integer
    Public Property pagesCount As Integer
    Public Property items As List(Of getNetworkInventoryItems_Item)

End Class
