' Loads and saves the pairing between the host's clients and the companies known to a remote API,
' along with per-location auto-deployment settings. GetClientMappingsInfo merges the API's saved
' mappings with the clients the current user may see, producing two DataTables: one for a grid and
' one for its company drop-down. SaveClientMappings reads the edited grid rows back and posts
' them, with a product type built from the form when the form is open. It then writes EDR rules,
' deployment settings and audit data. Both methods use string sentinels in the company ID column:
' "-1" is not selected, "-2" is create a customer record and "-3" is ignore the customer.
Imports LabTech.Interfaces

Public Class ClientMappingsService

    Private ReadOnly _objHost As IControlCenter6

    Private ReadOnly _accessUrl As String

    Private ReadOnly _apiKey As String

    Private ReadOnly _productTypeService As ProductTypeService

    ''' <summary>
    ''' Built in the constructor from the given URL and key, and used only after a successful save
    ''' to write rules for clients being created.
    ''' </summary>
    Private ReadOnly _edrRulesService As EdrRulesService

    ''' <summary>
    ''' Supplies the client/company association table that is passed to EDR rule writing.
    ''' </summary>
    Private ReadOnly _companyAssociationsService As CompanyAssociationsService
    Public Property _auditInfoService As AuditInfoService

    ''' <summary>
    ''' Receives the collected takeover DTOs, but only when the newer endpoint-management
    ''' registration is active.
    ''' </summary>
    Private ReadOnly _autoDeploymentTakeoverService As AutoDeploymentTakeoverService

    Public Sub New(objHost As IControlCenter6,
                   accessUrl As String,
                   apiKey As String,
                   productTypeService As ProductTypeService,
                   auditInfoService As AuditInfoService,
                   autoDeploymentTakeoverService As AutoDeploymentTakeoverService)
        _objHost = objHost
        _productTypeService = productTypeService
        _auditInfoService = auditInfoService
        _edrRulesService = New EdrRulesService(objHost, accessUrl, apiKey)
        _companyAssociationsService = New CompanyAssociationsService(objHost)
        _auditInfoService = auditInfoService
        _autoDeploymentTakeoverService = autoDeploymentTakeoverService
    End Sub

    ''' <summary>
    ''' Returns an empty ClientMappingsData instead of throwing when any step fails, so callers get
    ''' no tables and only the log records the error.
    ''' </summary>
    Public Function GetClientMappingsInfo() As ClientMappingsData
        Try
            ' The screen DTO carries both the saved mappings and the company list. It is fetched
            ' once and reused for every client row and for the drop-down.
            Dim clientMappingsScreenDto = ClientApiHttpClient.GetRequest(Of ClientMappingsScreenDto)(_objHost, "/api/clientmappings", Nothing)
            Dim ClientMappingsDataTable As New DataTable
            ClientMappingsDataTable.Columns.Add("ClientID", GetType(Integer))
            ClientMappingsDataTable.Columns.Add("Name", GetType(String))
            ClientMappingsDataTable.Columns.Add("BDCustomerID", GetType(String))
            ' createGroups is an Integer column here, while SaveClientMappings reads it back with
            ' Convert.ToBoolean, so 0 and 1 round-trip as False and True.
            ClientMappingsDataTable.Columns.Add("createGroups", GetType(Integer))
            Dim UsernameParameter As QueryParameter
            UsernameParameter = New QueryParameter("@UserName", _objHost.GetUser(0).Name)
            Dim ClientQueryParameters As List(Of IQueryParameter)
            ClientQueryParameters = New List(Of IQueryParameter) From {UsernameParameter}
            Dim PClientsSQL As String
            ' Lists only clients linked to the user named by GetUser(0) through usersec, and
            ' DISTINCT drops repeats when several permission rows join the same client. The
            ' literal '-1' and 0 columns give every row the "Not Selected" defaults.
            PClientsSQL = "Select DISTINCT c.ClientID, c.Name, '-1' as BDCustomerID, 0 as createGroups " &
                            "FROM `Clients` c  " &
                            "JOIN `usersec` ON (usersec.`clientid` = c.`ClientID`) " &
                            "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                            "WHERE `users`.name = @UserName"
            Dim PClientsParameterizedQuery As New ParameterizedQuery
            PClientsParameterizedQuery.Query = PClientsSQL.ToString
            PClientsParameterizedQuery.Parameters = New List(Of IQueryParameter)(ClientQueryParameters)
            Dim clientMappedTable = Me._objHost.ParameterizedQuery(PClientsParameterizedQuery).Tables(0)

            LogEvent("DEBUG-ALL: START GetClientMappingsInfo", False, Nothing)

            ' Each client row gets one of three outcomes. A client with an ExclusionId gets "-3".
            ' A client mapped to company 42 that is still listed in BridaTixCompanies gets "42"
            ' and its CreateGroups flag. A client with no mapping, or one mapped to a company no
            ' longer returned, falls back to "-1" and 0.
            For Each clientMap As DataRow In clientMappedTable.Rows
                ' FirstOrDefault takes the first mapping whose ClientId matches, so a second entry
                ' for the same client is ignored.
                Dim clientMappings = clientMappingsScreenDto.ClientMappings.
                    FirstOrDefault(Function(i) i.ClientId = clientMap("ClientID"))
                If clientMappings Is Nothing Then
                    ClientMappingsDataTable.Rows.Add(Convert.ToInt32(clientMap("ClientID")), clientMap("Name"), clientMap("BDCustomerID"), clientMap("createGroups"))
                Else
                    ' The exclusion check runs first, so an excluded client shows as ignored even
                    ' if it also carries a company ID.
                    If clientMappings.ExclusionId IsNot Nothing Then
                        ClientMappingsDataTable.Rows.Add(Convert.ToInt32(clientMap("ClientID")), clientMap("Name"), "-3", 0)
                    ElseIf clientMappingsScreenDto.BridaTixCompanies.Any(Function(i) i.Id = clientMappings.BridaTixId) Then
                        ClientMappingsDataTable.Rows.Add(Convert.ToInt32(clientMap("ClientID")), clientMap("Name"), clientMappings.BridaTixId, clientMappings.CreateGroups)
                    Else
                        ClientMappingsDataTable.Rows.Add(Convert.ToInt32(clientMap("ClientID")), clientMap("Name"), clientMap("BDCustomerID"), clientMap("createGroups"))
                    End If
                End If
            Next

            'Create the table for the ComboBoxItem
            Dim BridaTixCompaniesTable As New DataTable
            BridaTixCompaniesTable.Columns.Add("BDCustomerID", GetType(String))
            BridaTixCompaniesTable.Columns.Add("BDCustomerName", GetType(String))

            'Create the three default options for the ComboBox
            BridaTixCompaniesTable.Rows.Add("-1", "Not Selected")
            BridaTixCompaniesTable.Rows.Add("-2", "- Create Customer Record -")
            BridaTixCompaniesTable.Rows.Add("-3", "- Ignore Customer -")

            'Loop through the BridaTix Companies that were associated with our API Key.

            For Each gzCompany As CompanyDto In clientMappingsScreenDto.BridaTixCompanies
                'Add the Companies Information to the ComboBox
                BridaTixCompaniesTable.Rows.Add(gzCompany.Id, gzCompany.Name)
            Next

            LogEvent("DEBUG-ALL: END GetClientMappingsInfo", False, Nothing)
            Dim clientMapping As New ClientMappingsData With {
                .ClientMappingsDataTable = ClientMappingsDataTable,
                .BridaTixCompaniesDataTable = BridaTixCompaniesTable
            }
            Functions.CleanDeploymentTable(_objHost, clientMapping)

            Return clientMapping
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message & ex.StackTrace, False, Nothing)
            Return New ClientMappingsData
        End Try
    End Function

    ''' <summary>
    ''' clientMappings holds grid row handles, not client IDs, and each handle is used to read cells
    ''' from GV_ClientMapping. If F_CA is Nothing or disposed, the product type is skipped and all
    ''' auto-deploy flags stay at 0. Returns the API's TaskResultDto, or Nothing when building the
    ''' product type throws.
    ''' </summary>
    Public Function SaveClientMappings(clientMappings As ArrayList, GV_ClientMapping As DevExpress.XtraGrid.Views.Grid.GridView, F_CA As FrmCompanySync, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo)
        'Create the data object that matches the API PS Model that we desire to POST
        Dim sendingDateTime As DateTime = DateTime.UtcNow
        Dim sendingDateTimeStr As String
        ' Captured before anything is posted, so the audit call at the end is stamped with the
        ' time the save began, in UTC.
        sendingDateTimeStr = sendingDateTime.ToString("yyyy-MM-ddTHH:mm:ssZ")

        Dim data As New ClientMappingsDataDto
        For Each row As Integer In clientMappings
            'For each mapping, pull the ID for the LabTech Client and the ID for the BridaTix Company that it is mapped to
            Dim labTechClientId As Integer = Convert.ToInt32(GV_ClientMapping.GetRowCellValue(row, "ClientID"))
            Dim labTechClientName As String = Convert.ToString(GV_ClientMapping.GetRowCellValue(row, "Name"))
            Dim gzCompanyId As String = Convert.ToString(GV_ClientMapping.GetRowCellValue(row, "BDCustomerID")) 'Now either an int or -1 or -2
            Dim gzCreateGroups As Boolean = Convert.ToBoolean(GV_ClientMapping.GetRowCellValue(row, "createGroups"))

            Dim featuresSyncMode As FeaturesSyncMode
            ' Only rows being created take their sync mode from the form. A "-2" row under
            ' ConfigureTypes.SyncWithPolicy gets ActivePolicy. A "-2" row under UseCustomPackage,
            ' or any row with a real company ID, gets Package.
            If gzCompanyId = "-2" Then
                featuresSyncMode = If(F_CA.ConfigureTypes = ConfigureTypes.SyncWithPolicy, FeaturesSyncMode.ActivePolicy, FeaturesSyncMode.Package)
            Else
                featuresSyncMode = FeaturesSyncMode.Package
            End If

            Dim clientMapping As New ClientMappingDataItemDto() With
                {
                    .ClientId = CStr(labTechClientId),
                    .Name = labTechClientName,
                    .BridaTixId = gzCompanyId,
                    .CreateGroups = gzCreateGroups,
                    .FeaturesSyncMode = featuresSyncMode
                }

            data.ClientMappings.Add(clientMapping)
        Next

        Dim response As TaskResultDto
        response = Nothing

        ' If the form is gone, ProductType is left Nothing and the mappings are still posted. If
        ' building the package throws below, nothing is posted and Nothing is returned.
        If IsNothing(F_CA) OrElse F_CA.IsDisposed Then
            data.ProductType = Nothing
        Else
            Try
                ' Each configure type feeds a different package into CreateNewProductType: the
                ' form's own package, the stored defaults, or a package built for policy sync. Any
                ' other type leaves ProductType as Nothing.
                If F_CA.ConfigureTypes = ConfigureTypes.UseCustomPackage Then
                    data.ProductType = _productTypeService.CreateNewProductType(F_CA.DeploymentPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
                ElseIf F_CA.ConfigureTypes = ConfigureTypes.UseDefaultPackage Then
                    Dim _packageDefaultsSvc As New PackageDefaultsService(_objHost)
                    Dim _selectedPackage As PackageDetails.Create = _packageDefaultsSvc.GetPackageDefaults()
                    data.ProductType = _productTypeService.CreateNewProductType(_selectedPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
                ElseIf F_CA.ConfigureTypes = ConfigureTypes.SyncWithPolicy Then
                    Dim _packagesService As New PackagesService(_objHost, _getAPIACCESSURL(_objHost), _getAPIKEY(_objHost))
                    Dim _selectedPackage As PackageDetails.Create = _packagesService.CreateSyncWithPolicyPackage()
                    data.ProductType = _productTypeService.CreateNewProductType(_selectedPackage, F_CA.SelectedAddons, F_CA.ProductType, mspLicenseInfo)
                End If
                ' Set after creation so the posted product type records which of the three sources
                ' produced it.
                If data.ProductType IsNot Nothing Then data.ProductType.ConfigureType = F_CA.ConfigureTypes
            Catch ex As Exception
                LogEvent("DEBUG: " & ex.Message, False, Nothing)
                data.ProductType = Nothing
                ' response is still Nothing at this point, so the caller receives Nothing and the
                ' post, rules, deployment and audit steps below do not run.
                Return response
            End Try
        End If

        'Send it to the API.
        LogEvent("DEBUG: Save client mappings", False, Nothing)

        ' Every row read above is posted, sentinel rows included, so the API sees "-1" and "-3"
        ' choices as well as real company IDs.
        response = ClientApiHttpClient.PostRequest(Of TaskResultDto)(_objHost, "/api/clientmappings", data, False)

        If response IsNot Nothing AndAlso (response.TaskStatusType <> TaskStatusType.Failed) AndAlso F_CA IsNot Nothing Then
            ' Rules are needed when the form's product type is EDR. Otherwise they are needed when
            ' the selected add-ons enable manageEventCorrelator, and False applies when no add-ons
            ' are selected.
            Dim newProductType As Boolean? = If(F_CA.ProductType = ProductTypes.EDR, True, If(F_CA.SelectedAddons IsNot Nothing, F_CA.SelectedAddons.manageEventCorrelator, False))
            If newProductType = True Then 'Write custom detection and exclusion rules, for EDR only
                Dim clientCompanyAssociationInfo As DataTable = _companyAssociationsService.GetMappedClientsForAUserWithComputerPermission()

                ' Only rows set to "-2" (create customer record) get detection and exclusion
                ' rules, and all of them share the single association table fetched above.
                For Each client As ClientMappingDataItemDto In data.ClientMappings.Where(Function(m) m.BridaTixId = "-2")
                    _edrRulesService.WriteEdrRules(client.ClientId, F_CA.ucRuleSelect.dtDetectionRules, F_CA.ucRuleSelect.dtExclusionRules, clientCompanyAssociationInfo)
                Next
            End If

        End If

        'Performing auto deployment takeover
        Dim IsSupportUpdatedEPM As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost)
        Dim autoDeployTakeoverDtos As List(Of AutoDeploymentTakeoverDto) = New List(Of AutoDeploymentTakeoverDto)

        ' takeoverCount is not changed in the loop, so the client-level entry is always keyed with
        ' LocationID "0", separate from the real location rows written further down.
        Dim takeoverCount As Integer = 0
        For Each client As ClientMappingDataItemDto In data.ClientMappings
            ' Clients left as "-1" or "-3" get no deployment settings. Rows marked "-2" and rows
            ' with real company IDs do.
            If client.BridaTixId <> "-3" AndAlso client.BridaTixId <> "-1" Then
                Dim deploymentParams = New List(Of IQueryParameter) From {
                    New QueryParameter("@LocationID", CStr(takeoverCount)),
                    New QueryParameter("@PackageID", ""),
                    New QueryParameter("@ClientID", client.ClientId)
                }
                If IsSupportUpdatedEPM = True Then
                    autoDeployTakeoverDtos.Add(New AutoDeploymentTakeoverDto() With {
                        .ClientId = client.ClientId,
                        .LocationId = CStr(takeoverCount),
                        .Workstations = False,
                        .Servers = False,
                        .MacOS = False,
                        .Linux = False,
                        .LastUpdated = Now
                    })
                Else
                    ' On a duplicate key, only PackageID (an empty string here) and lastUpdated
                    ' are replaced, so an existing client-level row keeps its other columns.
                    setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `lastUpdated`) " &
                                "VALUES (@ClientID, @LocationID, @PackageID, UTC_TIMESTAMP()) " &
                                "ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `lastUpdated` = VALUES(`lastUpdated`)",
                                deploymentParams)
                End If

                Dim userName = _objHost.GetUser(0).Name
                Dim locationParams = New List(Of IQueryParameter) From {
                    New QueryParameter() With {
                        .Name = "@UserName",
                        .Data = userName},
                     New QueryParameter() With {
                            .Name = "@ClientID",
                            .Data = client.ClientId
                            }
                }

                ' Uses the same usersec join as the client query, so settings are written only for
                ' this client's locations that the current user can see.
                Dim locationQuery = New ParameterizedQuery() With
                    {
                        .Query = "SELECT DISTINCT l.LocationID, l.Name " &
                                "FROM `Locations` l " &
                                "JOIN `usersec` ON (usersec.`clientid` = l.`ClientID`) " &
                                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                "WHERE `users`.name = @UserName AND l.clientid = @ClientID",
                        .Parameters = locationParams
                    }

                Dim wsValue As Integer
                Dim serverValue As Integer
                Dim macosValue As Integer
                Dim linuxValue As Integer

                ' Convert.ToInt32 turns each checkbox into 1 or 0. When the form is gone, all four
                ' values keep their default of 0, so every location is written with every platform
                ' off.
                If Not IsNothing(F_CA) AndAlso Not F_CA.IsDisposed Then
                    wsValue = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployWorkstation.Checked)
                    serverValue = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployServer.Checked)
                    macosValue = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployMacOS.Checked)
                    linuxValue = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployLinux.Checked)
                End If
                Dim locations As DataRowCollection = _objHost.ParameterizedQuery(locationQuery).Tables(0).Rows

                For Each location As DataRow In locations
                    Dim deploymentSettingsparam = New List(Of IQueryParameter) From {
                    New QueryParameter("@LocationID", location("LocationID")),
                    New QueryParameter("@Workstations", CStr(wsValue)),
                    New QueryParameter("@Servers", CStr(serverValue)),
                    New QueryParameter("@MacOS", CStr(macosValue)),
                    New QueryParameter("@Linux", CStr(linuxValue)),
                    New QueryParameter("@ClientID", client.ClientId)
            }
                    If IsSupportUpdatedEPM = True Then
                        ' The integer flags are turned back into Booleans for the DTO, so only a
                        ' value of exactly 1 becomes True.
                        autoDeployTakeoverDtos.Add(New AutoDeploymentTakeoverDto() With {
                        .ClientId = client.ClientId,
                        .LocationId = location("LocationID"),
                        .Workstations = If(wsValue = 1, True, False),
                        .Servers = If(serverValue = 1, True, False),
                        .MacOS = If(macosValue = 1, True, False),
                        .Linux = If(linuxValue = 1, True, False),
                        .LastUpdated = Now
                        })
                    Else
                        ' This direct write happens during the loop whatever the post returned.
                        ' The DTO path, by contrast, is sent only after checking the response
                        ' below.
                        setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `Workstations`, `Servers`, `MacOS`, `Linux`, `lastUpdated`) " &
                                "VALUES (@ClientID, @LocationID, @Workstations, @Servers, @MacOS, @Linux, UTC_TIMESTAMP()) " &
                                "ON DUPLICATE KEY UPDATE `Workstations` = VALUES(`Workstations`), `Servers` = VALUES(`Servers`), `MacOS` = VALUES(`MacOS`), `Linux` = VALUES(`linux`), `lastUpdated` = VALUES(`lastUpdated`)",
                                deploymentSettingsparam)
                    End If
                Next
            End If
        Next

        ' The DTOs gathered above are sent only when the post returned a result that is not
        ' Failed. In every other case they are dropped.
        If IsSupportUpdatedEPM = True AndAlso response IsNot Nothing AndAlso response.TaskStatusType <> TaskStatusType.Failed Then
            _autoDeploymentTakeoverService.SendAutoDeploymentsChanges(autoDeployTakeoverDtos)
        End If

        'Performing Audit Information
        Try
            ' Audit failures are logged and swallowed, so they cannot change or replace the
            ' response returned to the caller.
            _auditInfoService.AuditInfosForClientMappings(sendingDateTimeStr)
        Catch ex As Exception
            LogEvent(ex.Message, False, Nothing)
        End Try

        Return response
    End Function

End Class
