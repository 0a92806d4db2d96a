''' <summary>
''' One page of custom detection rules: total, page, pagesCount and perPage counters plus the item
''' list, which is Nothing until assigned.
''' </summary>
Public Class getCustomDetectionRulesList_Result

    Public Property total As Integer
    Public Property page As Integer
    Public Property pagesCount As Integer
    Public Property perPage As Integer
    Public Property items As List(Of getCustomRulesList_Item)

End Class
