''' <summary>
''' Patch payload carrying only a tenant's server address.
''' </summary>
Public Class TenantPatchDto
    Public Property ServerAddress As String
End Class
