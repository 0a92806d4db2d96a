''' <summary>
''' Request parameters holding an array of quarantine item IDs, which stays Nothing until assigned.
''' </summary>
Public Class createRemoveQuarantineItemTask_Params

    Public Property quarantineItemsIds As String()

End Class
