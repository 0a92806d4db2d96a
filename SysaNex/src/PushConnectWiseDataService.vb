' Pushes tenant data from the RMM host to a remote API and runs periodic sync and push work only
' when the integration status values read through IntegrationStatusService allow it. The inventory
' and computer sync methods stop unless RMM integration is in use and the unification registration
' status is other than -1. The two push methods act only when the endpoint management status is 0.
' RegisterTenant gathers client mappings, exclusions, location groups and package settings from
' the plugin tables, posts them as one TenantRegistrationDto to /api/tenant, and then clears the
' last-seen client and location tables. Every collaborator is built once in the constructor around
' the same host object.
Imports LabTech

Class PushConnectWiseDataService
    Private Property _objHost As Interfaces.IControlCenter
    Private Property _pushSettingsRepository As PushSettingsRepository
    Private Property _alertsConfigurationService As AlertsConfigurationService
    Private Property _inventoryService As InventoryService
    Private Property _computerService As ComputerService
    Private Property _callbackService As CallbackService
    Private Property _computerTakeoverService As ComputerTakeoverService
    Private Property _autoDeploymentTakeoverService As AutoDeploymentTakeoverService

    ''' <summary>
    ''' The push settings repository must be created before the alerts configuration service, and
    ''' that service before the callback service, because each one is passed into the next;
    ''' reordering these lines would pass Nothing instead.
    ''' </summary>
    Public Sub New(objHost As Interfaces.IControlCenter)
        _objHost = objHost
        _pushSettingsRepository = New PushSettingsRepository(_objHost)
        _inventoryService = New InventoryService(_objHost)
        _computerService = New ComputerService(_objHost)
        _alertsConfigurationService = New AlertsConfigurationService(objHost, _pushSettingsRepository)
        _callbackService = New CallbackService(objHost, _alertsConfigurationService)
        _computerTakeoverService = New ComputerTakeoverService(objHost)
        _autoDeploymentTakeoverService = New AutoDeploymentTakeoverService(objHost)
    End Sub

    ''' <summary>
    ''' Any exception is logged both locally and through AppInsightsLogger and is then swallowed, so
    ''' the caller never sees a failure.
    ''' </summary>
    Public Sub CheckForInventoryUpdates()
        Try
            LogEvent("DEBUG: Sync Inventory", False, Nothing)
            If Not IntegrationStatusService.ShouldUseRmmIntegration(_objHost) Then
                Return
            End If
            ' Registration runs before the -1 check, so any status other than 1, including -1,
            ' causes a registration first.
            EnsureTenantRegistrationInInventoryManagement()

            If IntegrationStatusService.GetRmmUnificationRegistrationStatus(_objHost) = -1 Then
                Return
            End If

            _inventoryService.EnsureRmmInventoryIsUpToDate()
        Catch ex As Exception
            AppInsightsLogger.LogError(_objHost, $"CheckForInventoryUpdates error:{ex.Message}")
            LogEvent("DEBUG: checkForInventoryUpdates Error " & ex.Message, False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gated the same way as CheckForInventoryUpdates, but no registration is attempted here, so
    ''' computers sync only when the status read is already something other than -1.
    ''' </summary>
    Public Sub CheckForComputersUpdates()
        Try
            LogEvent("DEBUG: Sync Computers", False, Nothing)

            If Not IntegrationStatusService.ShouldUseRmmIntegration(_objHost) Then
                Return
            End If

            If IntegrationStatusService.GetRmmUnificationRegistrationStatus(_objHost) = -1 Then
                Return
            End If

            _computerService.EnsureComputersAreUpToDate()
        Catch ex As Exception
            AppInsightsLogger.LogError(_objHost, $"CheckForComputersUpdates error:{ex.Message}")
            LogEvent("DEBUG: CheckForComputersUpdates Error " & ex.Message, False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the two sync methods, this has no try/catch, so an exception from the status read or
    ''' from the push reaches the caller.
    ''' </summary>
    Public Sub CheckAutoDeploymentInfo()
        LogEvent("DEBUG: CheckAutoDeploymentInfo", False, Nothing)

        If IntegrationStatusService.GetEndpointManagementRegistrationStatus(_objHost) = 0 Then
            _autoDeploymentTakeoverService.PushAutoDeploymentInfo()
        End If
    End Sub

    ''' <summary>
    ''' Pushes computer information only when the endpoint management status is 0, and has no
    ''' logging or exception handling.
    ''' </summary>
    Public Sub CheckPushComputersInfo()
        If IntegrationStatusService.GetEndpointManagementRegistrationStatus(_objHost) = 0 Then
            _computerTakeoverService.PushComputersInfo()
        End If
    End Sub

    ''' <summary>
    ''' Returns at once when the status is already 1, so repeated calls do not register the tenant
    ''' again.
    ''' </summary>
    Private Sub EnsureTenantRegistrationInInventoryManagement()
        If IntegrationStatusService.GetRmmUnificationRegistrationStatus(_objHost) = 1 Then
            Return
        End If

        RegisterTenant(Globals.IntegrationStatus.Active)
        ' The status is stored only after RegisterTenant returns, so if registration throws, the
        ' status keeps its old value and the next inventory check tries again; ON DUPLICATE KEY
        ' updates the existing row instead of failing on a duplicate key.
        SetSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('RmmUnificationRegistrationStatus', '1') ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", Nothing)

        LogEvent("DEBUG: Tenant registered in Active mode", False, Nothing)
        AppInsightsLogger.LogInfo(_objHost, "Tenant registered in Active mode")
    End Sub

    ''' <summary>
    ''' The status to report comes from the caller, and the internal path passes Active. The package
    ''' defaults and package mappings lookups return Nothing on any error, so those DTO fields can
    ''' be Nothing, while errors from the three company and group lookups propagate out of this
    ''' method.
    ''' </summary>
    Public Sub RegisterTenant(integrationStatus As Globals.IntegrationStatus)
        Dim gzApiKey = _getAPIKEY(_objHost)
        Dim pushCallbackUrl As String = _callbackService.GetCallbackUrl()

        Dim pushEvents = _pushSettingsRepository.GetPushEventsConfiguration(gzApiKey, pushCallbackUrl)

        Dim companyAssociations = GetCompanyMappings()
        Dim companyExclusions = GetCompanyExclusions()
        Dim groups = GetLocationsForClientMappings()
        Dim packageDefaults = GetPackageDefaults()
        Dim packageMappings = GetPackageMappings()

        ' The inventory settings block is fixed (mode 2, group creation on, configuration at group
        ' level) whatever each client's createGroups value is.
        Dim tenantRegistration = New TenantRegistrationDto With {
            .GzApiKey = gzApiKey,
            .GzServerAddress = _getAPIACCESSURL(_objHost),
            .CompanyAssociations = companyAssociations,
            .CompanyExclusions = companyExclusions,
            .Groups = groups,
            .PackageDefaults = packageDefaults,
            .PackageMappings = packageMappings,
            .IntegrationStatus = integrationStatus,
            .SynchronizeInventorySettings = New SynchronizeInventorySettingsDto() With {
                .SynchronizeInventoryMode = 2,
                .CreateGroups = True,
                .PackageConfigurationLevel = PackageConfigurationLevel.Group
            },
            .PushEvents = pushEvents
        }

        ClientApiHttpClient.PostRequest(_objHost, "/api/tenant", tenantRegistration)
        ' The last-seen tables are cleared only after the POST call returns without throwing.
        DeleteLastSeenClientsAndLocations()
    End Sub

    ''' <summary>
    ''' Each delete is a separate statement, so a failure on the second leaves the first already
    ''' applied.
    ''' </summary>
    Private Sub DeleteLastSeenClientsAndLocations()
        SetSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_clients`", Nothing)
        SetSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_locations`", Nothing)
    End Sub

    ''' <summary>
    ''' Rows whose GZCustomerID is -1, -2 or -3 are left out, and the -3 rows are reported by
    ''' GetCompanyExclusions instead. LastUpdated supplies both dates, and PackageSettings is
    ''' decrypted unless it is DB null, in which case the configuration is Nothing.
    ''' </summary>
    Private Function GetCompanyMappings() As List(Of CompanyMappingDto)
        Using dbData As DataSet = GetSQLDataSet(_objHost, "select clientid, GZCustomerID, LastUpdated, createGroups, PackageSettings from plugin_ixrotix_gz_clientmapping where GZCustomerID NOT IN ('-1', '-2', '-3')", Nothing)
            Dim mappings = New List(Of CompanyMappingDto)
            ' A null dataset or an empty first table gives an empty list, not Nothing; the other
            ' list builders below follow the same rule.
            If dbData IsNot Nothing AndAlso dbData.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In dbData.Tables(0).Rows
                    mappings.Add(New CompanyMappingDto With {
                        .RmmCompanyId = row("clientid"),
                        .BridaTixCompanyId = row("GZCustomerID"),
                        .CreatedDate = row("LastUpdated"),
                        .LastModifiedDate = row("LastUpdated"),
                        .CreateGroups = Convert.ToBoolean(row("createGroups")),
                        .PackageConfiguration = If(IsDBNull(row("PackageSettings")), Nothing, AesDecrypt(_objHost, row("PackageSettings")))
                    })
                Next
            End If
            Return mappings
        End Using
    End Function

    ''' <summary>
    ''' Clients mapped to -3 are sent as inventory-sync exclusions keyed by client id.
    ''' </summary>
    Private Function GetCompanyExclusions() As List(Of CompanyExclusionDto)
        Using dbData As DataSet = GetSQLDataSet(_objHost, "select clientid, GZCustomerID, LastUpdated from plugin_ixrotix_gz_clientmapping where GZCustomerID = '-3'", Nothing)
            Dim mappings = New List(Of CompanyExclusionDto)
            If dbData IsNot Nothing AndAlso dbData.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In dbData.Tables(0).Rows
                    mappings.Add(New CompanyExclusionDto() With {
                        .ExcludedEntityId = row("clientid"),
                        .ExclusionType = ExclusionType.InventorySync,
                        .CreatedDate = row("LastUpdated"),
                        .LastModifiedDate = row("LastUpdated")
                    })
                Next
            End If
            Return mappings
        End Using
    End Function

    Private Function GetLocationsForClientMappings() As List(Of GroupDto)
        ' Only locations of clients with createGroups = 1 and a positive GZCustomerID become
        ' groups. For example, a client mapped to -3 yields no groups even when createGroups is
        ' set.
        Using dbData As DataSet = GetSQLDataSet(_objHost, "select l.locationid, l.name, l.clientid from locations l join plugin_ixrotix_gz_clientmapping cm on cm.clientId = l.clientId where cm.createGroups = 1 and cm.GZCustomerID > 0", Nothing)
            Dim groups = New List(Of GroupDto)
            If dbData IsNot Nothing AndAlso dbData.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In dbData.Tables(0).Rows
                    groups.Add(New GroupDto() With {
                       .Id = row("locationid"),
                       .Name = row("name"),
                       .CompanyId = row("clientid")
                    })
                Next
            End If
            Return groups
        End Using
    End Function


    ''' <summary>
    ''' Each module, setting and role value is turned into a Boolean by testing for nonzero. Any
    ''' failure, such as unparsable JSON or an error while reading a value through .Value, makes the
    ''' whole result Nothing rather than a partial DTO.
    ''' </summary>
    Private Function GetPackageDefaults() As PackageDefaultsDto
        Try
            Dim _settingsDefaultPackage = _getDEFAULTPACKAGE(_objHost)
            Dim json = New Web.Script.Serialization.JavaScriptSerializer()
            Dim deserializedDefaultPackage = json.Deserialize(Of PackageDetails.Create)(_settingsDefaultPackage)
            Dim defaultPackages As PackageDefaultsDto = New PackageDefaultsDto With {
                .AdvancedAntiExploit = deserializedDefaultPackage.modules.advancedAntiExploit <> 0,
                .AdvancedThreatControl = deserializedDefaultPackage.modules.atc <> 0,
                .ContentControl = deserializedDefaultPackage.modules.contentControl <> 0,
                .DeviceControl = deserializedDefaultPackage.modules.deviceControl <> 0,
                .EdrSensor = deserializedDefaultPackage.modules.edrSensor.Value <> 0,
                .Encryption = deserializedDefaultPackage.modules.encryption.Value <> 0,
                .Firewall = deserializedDefaultPackage.modules.firewall <> 0,
                .NetworkAttackDefense = deserializedDefaultPackage.modules.networkAttackDefense <> 0,
                .PatchManagement = deserializedDefaultPackage.modules.patchManagement.Value <> 0,
                .PowerUser = deserializedDefaultPackage.modules.powerUser <> 0,
                .RemoveCompetitors = deserializedDefaultPackage.settings.removeCompetitors <> 0,
                .UninstallPassword = deserializedDefaultPackage.settings.uninstallPassword,
                .Exchange = deserializedDefaultPackage.roles.exchange <> 0,
                .Language = deserializedDefaultPackage.language
            }

            Return defaultPackages
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Because this is an inner join, a deployment whose PackageID has no package row is dropped.
    ''' Errors return Nothing, unlike the company lookups, which throw.
    ''' </summary>
    Private Function GetPackageMappings() As List(Of PackageMappingDto)
        Try
            Using dbData As DataSet = GetSQLDataSet(_objHost, "select d.ClientID, d.LocationID, d.Workstations, d.Servers, d.MacOS, d.Linux, d.PackageID, p.name from plugin_ixrotix_gz_deployment d join plugin_ixrotix_gz_packages p on d.PackageID = p.packageid", Nothing)
                Dim mappings = New List(Of PackageMappingDto)
                If dbData IsNot Nothing AndAlso dbData.Tables(0).Rows.Count > 0 Then
                    For Each row As DataRow In dbData.Tables(0).Rows
                        mappings.Add(New PackageMappingDto() With {
                            .PackageId = row("PackageID"),
                            .PackageName = row("name"),
                            .RmmCompanyId = row("ClientID"),
                            .RmmGroupId = row("LocationID"),
                            .Workstations = row("Workstations"),
                            .Servers = row("Servers"),
                            .Linux = row("Linux"),
                            .MacOS = row("MacOS")
                        })
                    Next
                End If
                Return mappings
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
