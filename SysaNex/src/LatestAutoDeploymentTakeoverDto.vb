''' <summary>
''' Latest auto-deployment takeover change time for one location.
''' </summary>
Public Class LatestAutoDeploymentTakeoverDto
    Public Property LatestChangeTime As DateTime
    Public Property LocationId As String
End Class
