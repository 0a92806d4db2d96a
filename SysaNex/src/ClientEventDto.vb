''' <summary>
''' One client event with its names and creation time; ChildrenEvents nests further events to form a
''' tree.
''' </summary>
Public Class ClientEventDto

    Public Property Id As Integer

    Public Property EventTypeName As String

    Public Property RmmItemName As String

    Public Property BridaTixItemName As String

    Public Property ChildrenEvents As List(Of ClientEventDto)

    Public Property CreatedDate As Date

End Class
