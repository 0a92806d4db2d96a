''' <summary>
''' Holds an integration id, RMM server, API and auth-type details, RMM tenant and root company ids,
''' an admin id, and sync settings.
''' </summary>
Public Class TenantDto
    Public Property IntegrationId As String
    Public Property RmmServerAddress As String
    Public Property RmmApiUri As String
    Public Property RmmApiAuthType As String
    Public Property RmmTenantId As String
    Public Property GzRootCompanyId As String
    Public Property AdminId As String
    Public Property SynchronizeInventorySettings As SynchronizeInventorySettingsDto
End Class
