''' <summary>
''' Plain result holders with no behaviour: Output carries a run's captured output, exit code,
''' operation type and success flag (False until set), and Detect adds install state and company,
''' group and hardware IDs.
''' </summary>
Public Class EPSRMM

    Public Class Output
        Public Property StdOut As String
        Public Property ExitCode As Integer
        Public Property ExecutedSuccessfully As Boolean = False
        Public Property OperationType As Integer
        Public Property EpsRmmOutput As String
    End Class

    Public Class Detect
        Inherits Output
        Public Property InstallState As Integer
        Public Property CompanyId As String
        Public Property GroupId As String
        Public Property HardwareId As String
    End Class
End Class
