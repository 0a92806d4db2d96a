''' <summary>
''' Wraps one Boolean, allItemsRecursively, which reads False until it is set.
''' </summary>
Public Class Filters_Depth
    Property allItemsRecursively As Boolean
End Class
