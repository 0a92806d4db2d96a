''' <summary>
''' One page of quarantine results; the page, pagesCount, perPage and total counters are strings, so
''' arithmetic on them needs conversion first.
''' </summary>
Public Class getQuarantineItemsList_Result

    Public Property page As String
    Public Property pagesCount As String
    Public Property perPage As String
    Public Property total As String
    Public Property items As List(Of getQuarantineItemsList_Item)

End Class
