''' <summary>
''' Pairs a computer id with its InstallState enum value.
''' </summary>
Public Class ComputerInstallStateDto
    Public Property ComputerId As String
    Public Property InstallState As InstallState
End Class
