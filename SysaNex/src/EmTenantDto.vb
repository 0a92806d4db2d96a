''' <summary>
''' Tenant integration details: an id, the RMM API address and auth type, a status, and endpoint
''' synchronize settings.
''' </summary>
Public Class EmTenantDto
    Public Property IntegrationId As String
    Public Property RmmApiUri As String
    Public Property IntegrationStatus As String
    Public Property RmmApiAuthType As String
    Public Property SynchronizeEndpointSettings As EmSynchronizeEndpointSettingsDto
End Class
