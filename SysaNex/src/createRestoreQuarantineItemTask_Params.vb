''' <summary>
''' Request parameters naming item IDs, a restore location string and an exclusion flag that
''' defaults to False.
''' </summary>
Public Class createRestoreQuarantineItemTask_Params

    Public Property quarantineItemsIds As String()
    Public Property locationToRestore As String
    Public Property addExclusionInPolicy As Boolean = False

End Class
