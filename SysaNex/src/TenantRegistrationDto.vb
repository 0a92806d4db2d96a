''' <summary>
''' Gathers registration input: API key and server, integrator credentials, an integer status,
''' company associations and exclusions, groups, package defaults and mappings, sync settings and
''' push-event configuration; the four lists start empty, not Nothing.
''' </summary>
Public Class TenantRegistrationDto
    Public Property GzApiKey As String
    Public Property GzServerAddress As String
    Public Property IntegratorUserName As String
    Public Property IntegratorUserPassword As String
    Public Property IntegrationStatus As Integer
    Public Property CompanyAssociations As New List(Of CompanyMappingDto)
    Public Property CompanyExclusions As New List(Of CompanyExclusionDto)
    Public Property Groups As New List(Of GroupDto)
    Public Property PackageDefaults As PackageDefaultsDto
    Public Property PackageMappings As New List(Of PackageMappingDto)
    Public Property SynchronizeInventorySettings As SynchronizeInventorySettingsDto
    Public Property PushEvents As PushEventsConfigurationDto

End Class
