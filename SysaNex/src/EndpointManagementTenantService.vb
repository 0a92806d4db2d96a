' Registers this tenant with the endpoint-management API and records the integration status in the
' plugin settings table. EnsureTenantRegistrationInEndpointManagement calls
' RegisterTenantInEndpointManagement first and writes the status row only when that POST finished
' without an exception, so a failed registration leaves the stored status unchanged.
Imports LabTech.Interfaces

Friend Class EndpointManagementTenantService
    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Public Sub EnsureTenantRegistrationInEndpointManagement(integrationStatus As Globals.IntegrationStatus)
        Try
            RegisterTenantInEndpointManagement(integrationStatus)
        Catch ex As Exception
            LogEvent("DEBUG: Error: Could not register tenant in EndpointManagement", False, Nothing)
            Return
        End Try

        Dim tenantStatusQp = New List(Of IQueryParameter) From {
            New QueryParameter("@integrationStatus", Convert.ToInt32(integrationStatus))
        }

        ' The enum is stored as its integer value; if the EndpointManagementRegistrationStatus row
        ' already exists under a unique key, only its Value is overwritten.
        setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('EndpointManagementRegistrationStatus', @integrationStatus) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", tenantStatusQp)
        ' ToString("F") prints the enum member's name rather than its number.
        LogEvent($"DEBUG: Tenant registered in Endpoint Management in {CType(integrationStatus, Globals.IntegrationStatus).ToString("F")} mode", False, Nothing)
    End Sub

    Public Sub RegisterTenantInEndpointManagement(integrationStatus As Globals.IntegrationStatus)
        LogEvent($"DEBUG-ALL: Start registering tenant in Endpoint Management in {CType(integrationStatus, Globals.IntegrationStatus).ToString("F")} mode", False, Nothing)
        Dim apiKey = _getAPIKEY(_objHost)

        ' The API key and server address are read from the host on every call, while the
        ' synchronization settings are fixed here, with only missing-association handling set to
        ' automatic.
        Dim tenantDtoNew = New EmTenantForCreationDto() With
            {
                .GzApiKey = apiKey,
                .GzServerAddress = _getAPIACCESSURL(_objHost),
                .IntegrationStatus = integrationStatus,
                .SynchronizeEndpointSettings = New EmSynchronizeEndpointSettingsDto() With
                {
                    .MissingAssociationAuto = True,
                    .RogueEndpointFoundAuto = False,
                    .SetLabelInGz = False,
                    .UseDeploymentWindow = False,
                    .SynchronizeEndpointMode = EmSynchronizeMode.SynchronizeAssociatedItems
                }
            }

        ' The response object is discarded, so an exception is the only way a failure reaches the
        ' caller.
        ClientApiHttpClient.PostRequest(Of EmTenantForCreationDto)(_objHost, "/api/endpoints/tenant", tenantDtoNew)
        LogEvent($"DEBUG-ALL: Finished registering tenant in Endpoint Management in {CType(integrationStatus, Globals.IntegrationStatus).ToString("F")} mode", False, Nothing)

    End Sub
End Class
