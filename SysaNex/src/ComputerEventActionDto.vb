''' <summary>
''' One handling action for an event: its EventActionType, detail text and two display flags.
''' </summary>
Public Class ComputerEventActionDto
    Public Property ActionType As EventActionType
    Public Property ActionDetails As String
    Public Property ShowDetails As Boolean
    Public Property IsDefault As Boolean
End Class
