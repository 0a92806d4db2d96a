''' <summary>
''' Data for updating a tenant; unlike the creation data, it adds an RMM API URL and holds
''' IntegrationStatus as a string.
''' </summary>
Public Class EmTenantForUpdateDto
    Public Property GzApiKey As String
    Public Property GzServerAddress As String
    Public Property RmmApiUrl As String
    Public Property IntegrationStatus As String
    Public Property SynchronizeEndpointSettings As EmSynchronizeEndpointSettingsDto
End Class
