''' <summary>
''' Ties a package, by id and name, to an RmmCompanyId and RmmGroupId, with Workstations, Servers,
''' MacOS and Linux flags.
''' </summary>
Public Class PackageMappingDto
    Public Property PackageId As String
    Public Property PackageName As String
    Public Property RmmCompanyId As String
    Public Property RmmGroupId As String
    Public Property Workstations As Boolean
    Public Property Servers As Boolean
    Public Property MacOS As Boolean
    Public Property Linux As Boolean
End Class
