''' <summary>
''' Links a package, by id and name, to client and location identifiers.
''' </summary>
Public Class PackageTransferDto
    Public Property PackageId As String
    Public Property PackageName As String
    Public Property BridaTixClientId As String
    Public Property ClientId As String
    Public Property LocationId As String
End Class
