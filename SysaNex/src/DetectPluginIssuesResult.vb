''' <summary>
''' Holds an overall issue flag and two separate connectivity check results.
''' </summary>
Public Class DetectPluginIssuesResult
    Public Property HasIssues As Boolean
    Public Property ControlCenterConnectivityResult As ConnectivityResult
    Public Property AutomateServerConnectivityResult As ConnectivityResult
End Class
