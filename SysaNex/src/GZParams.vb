''' <summary>
''' Base for the three GZ parameter classes, holding the RMM tool download URL, the auth token and
''' the certificate.
''' </summary>
Public Class GZParams
    Public Property DownloadURLRMMTool As String
    Public Property AuthToken As String
    Public Property Certificate As String
End Class
