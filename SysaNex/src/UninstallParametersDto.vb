''' <summary>
''' Uninstall input: a hardware id and an RMM tool download URL.
''' </summary>
Public Class UninstallParametersDto
    Public Property HardwareId As String
    Public Property DownloadURLRMMTool As String
End Class
