''' <summary>
''' Result of a computer operation; the success flag and exit code are strings.
''' </summary>
Public Class ComputerCommandResultDto
    Public Property ComputerId As String
    Public Property IsSuccessful As String
    Public Property OperationType As ComputerOperationType
    Public Property ExitCode As String
    Public Property Output As String
End Class
