''' <summary>
''' Describes one event action choice with its text and two flags.
''' </summary>
Public Class InventoryEventActionDto
    Public Property ActionType As EventActionType
    Public Property ActionDescription As String
    Public Property ShowDetails As Boolean
    Public Property IsDefault As Boolean
End Class
