''' <summary>
''' Reply serialized by the system-info gather process: the management flag and an optional download
''' URL.
''' </summary>
Public Class IGatherSystemAdditionalInformation
    Public Property IsEndpointManagementActive As Boolean
    Public Property EpsRmmDownloadUrl As String
End Class
