''' <summary>
''' Two flags asking for computer synchronization to be reset or stopped.
''' </summary>
Public Class SyncComputerStatusDto
    Public Property ResetComputerSync As Boolean
    Public Property StopComputerSync As Boolean
End Class
