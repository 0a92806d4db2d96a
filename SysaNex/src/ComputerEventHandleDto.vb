''' <summary>
''' Pairs an event id with the options chosen to handle that event.
''' </summary>
Public Class ComputerEventHandleDto
    Public Property EventId As Integer
    Public Property EventOptions As ComputerEventHandleOptionsDto
End Class
