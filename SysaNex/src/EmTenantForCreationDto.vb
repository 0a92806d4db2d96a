''' <summary>
''' Data for creating a tenant: API key, server address, integer integration status and sync
''' settings.
''' </summary>
Public Class EmTenantForCreationDto

    Public Property GzApiKey As String
    Public Property GzServerAddress As String
    Public Property IntegrationStatus As Integer
    Public Property SynchronizeEndpointSettings As EmSynchronizeEndpointSettingsDto

End Class
