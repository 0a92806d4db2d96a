''' <summary>
''' Wraps the single ComputerEventActionDto that is applied when an event is handled.
''' </summary>
Public Class ComputerEventHandleOptionsDto
    Public Property EventHandleInfo As ComputerEventActionDto
End Class
