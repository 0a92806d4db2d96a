''' <summary>
''' Carries an API key, a server address and synchronization settings.
''' </summary>
Public Class TenantForUpdateDto
    Public Property GzApiKey As String
    Public Property GzServerAddress As String
    Public Property SynchronizeInventorySettings As SynchronizeInventorySettingsDto
End Class
