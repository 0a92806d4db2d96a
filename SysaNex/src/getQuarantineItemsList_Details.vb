''' <summary>
''' Holds only the path of the quarantined file within a quarantine item.
''' </summary>
Public Class getQuarantineItemsList_Details

    Public Property filePath As String

End Class
