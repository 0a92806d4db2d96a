''' <summary>
''' Holds one client and location's auto-deployment platform flags together with a LastUpdated
''' timestamp.
''' </summary>
Public Class AutoDeploymentTakeoverDto
    Public Property ClientId As String
    Public Property LocationId As String
    Public Property Workstations As Boolean
    Public Property Servers As Boolean
    Public Property MacOS As Boolean
    Public Property Linux As Boolean
    Public Property LastUpdated As DateTime
End Class
