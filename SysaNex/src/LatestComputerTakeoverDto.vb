''' <summary>
''' Latest takeover change time recorded for one computer.
''' </summary>
Public Class LatestComputerTakeoverDto
    Public Property ComputerId As String
    Public Property LatestChangeTime As DateTime
End Class
