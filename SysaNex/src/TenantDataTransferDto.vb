''' <summary>
''' Carries client mappings, package defaults and a list of PackageTransferDto packages.
''' </summary>
Public Class TenantDataTransferDto
    Public Property ClientMappings As List(Of ClientMappingTransferDto)
    Public Property PackageDefaults As PackageDefaultsDto
    Public Property Packages As List(Of PackageTransferDto)
End Class
