''' <summary>
''' Carries one client and location's auto-deployment choices per platform type, with a GZ company
''' id and package name.
''' </summary>
Public Class AutoDeploymentForScreenDto
    Public Property ClientId As String
    Public Property LocationId As String
    Public Property GzCompanyId As String
    Public Property Workstations As Boolean
    Public Property Servers As Boolean
    Public Property MacOS As Boolean
    Public Property Linux As Boolean
    Public Property PackageName As String
End Class
