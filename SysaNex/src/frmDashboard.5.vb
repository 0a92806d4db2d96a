' Saves the pending edits from the client-mapping grid, where each changed row links a host client
' to a remote company and may ask for a new company, client groups or a deployment package.
' SaveClientMappings takes one of two routes. When unification registration is active, all work
' goes to _clientMappingsService and only the resulting task status is reported. Otherwise it
' loops over changeList, calls the remote API through BridaTix_API and upserts rows into the
' plugin_ixrotix_gz_* tables through Database.setSQLValue. The rows to save come from changeList
' (grid row handles) and GV_ClientMapping. F_CA is the dialog that supplies product type, add-ons,
' package JSON, deployment checkboxes and EDR rules, so it must still be open while rows are
' processed. Only after processing is changeList cleared, F_CA disposed and the grid reloaded
' through BeginInvoke.
Imports System.ComponentModel
Imports System.Web.Script.Serialization
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraBars.ToolbarForm
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Customization
Imports DevExpress.Utils.Paint
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.FluentDesignSystem
Imports DevExpress.XtraBars.Frames
Imports DevExpress.XtraBars.Navigation
Imports Interfaces
Imports System.Data
Imports System.Text

Partial Public Class frmDashboard
    Inherits XtraForm
    ''' <summary>
    ''' Every exception in either route ends in the Catch below, which shows the message, logs it,
    ''' clears changeList and disposes F_CA. A failed save therefore throws away the pending edits
    ''' instead of leaving them to be retried.
    ''' </summary>
    Private Sub SaveClientMappings()
        Try
            ' This branch always ends with Exit Sub, so the per-row loop further down never runs
            ' while unification registration is active.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                ' Passing Nothing as the parameters object asks for license info without a
                ' companyId, unlike the per-company lookup further down, which passes a
                ' getLicenseInfo_Params with companyId set.
                Dim l_getLicenseInfoResponse As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, Nothing)

                ' An error response stops the save before any mapping is touched and returns
                ' without clearing changeList or disposing F_CA, so the same edits are still
                ' pending afterwards.
                If Not l_getLicenseInfoResponse.error Is Nothing Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("Bridatix API returned the following response when fetching Partner License Information and is unable to continue " + vbNewLine + vbNewLine + l_getLicenseInfoResponse.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Using
                    Exit Sub
                End If

                Dim l_subscriptionType As BridaTixLicenseType = BridaTixLicenseType.UNDEFINED
                ' Select Case True runs the first Case whose expression is True. ANNUAL, FRAT and
                ' TRIAL all collapse to TRIAL, the two monthly trial kinds collapse to
                ' MONTHLY_SUBSCRIPTION_TRIAL and MONTHLY stays MONTHLY. Any other value leaves
                ' UNDEFINED; for example, ANNUAL yields TRIAL.
                Select Case True
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.ANNUAL, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.FRAT, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.TRIAL
                        l_subscriptionType = BridaTixLicenseType.TRIAL
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY_LICENSE_TRIAL, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY_SUBSCRIPTION_TRIAL
                        l_subscriptionType = BridaTixLicenseType.MONTHLY_SUBSCRIPTION_TRIAL
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY
                        l_subscriptionType = BridaTixLicenseType.MONTHLY
                End Select

                ' In this route an unsupported license model blocks the whole save. Exit Sub
                ' inside Using still disposes the centering form before returning.
                If l_subscriptionType = BridaTixLicenseType.UNDEFINED Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("Unable to create companies records as Partner Account license model is currently not supported.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                        Exit Sub
                    End Using

                End If


                ' The service receives the pending row handles, the grid, the dialog and
                ' mspLicenseInfo. DirectCast raises InvalidCastException if the returned object is
                ' not a TaskResultDto, and that exception is handled by the Catch below.
                Dim l_syncInventoryTask As TaskResultDto = DirectCast(_clientMappingsService.SaveClientMappings(changeList, GV_ClientMapping, F_CA, mspLicenseInfo), TaskResultDto)
                Functions.LogEvent("DEBUG-ALL: RMM Detected syncInventoryTask" + l_syncInventoryTask.ToString, False, Nothing)
                If l_syncInventoryTask IsNot Nothing Then
                    ' Only three statuses produce a message, and any other status passes silently.
                    ' Succeeded reports only when GeneratedEvents exceeds HandledEvents; for
                    ' example, 5 generated and 3 handled shows the notice, while 4 and 4 shows
                    ' nothing.
                    Select Case l_syncInventoryTask.TaskStatusType
                        Case TaskStatusType.Succeeded
                            If l_syncInventoryTask.GeneratedEvents > l_syncInventoryTask.HandledEvents Then
                                Using New CenteredMessageBoxForm(Me)
                                    MsgBox("Synchronization task complete. Check the Client Events page for unhandled events.", MsgBoxStyle.Information, "Ixrotix BridaTix")
                                End Using
                            End If
                        Case TaskStatusType.Failed
                            Using New CenteredMessageBoxForm(Me)
                                MsgBox("Synchronization task failed. Please refresh the Client Mappings page and try again.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                            End Using

                        Case TaskStatusType.Running
                            Using New CenteredMessageBoxForm(Me)
                                MsgBox("Synchronization task takes longer than expected. Return to the Client Mappings page later for results.", MsgBoxStyle.Information, "Ixrotix BridaTix")
                            End Using
                    End Select
                End If

                ' BeginInvoke queues loadCWAClientList on the grid's UI thread and returns at
                ' once, so the list reloads only after this method has finished.
                GC_ClientMapping.BeginInvoke(New MethodInvoker(AddressOf loadCWAClientList))
                ' changeList is cleared and F_CA disposed only on this success path. The earlier
                ' Exit Sub returns keep both untouched.
                changeList.Clear()

                If Not F_CA Is Nothing Then
                    F_CA.Dispose()
                End If
                Exit Sub
            End If
            ' With an empty changeList this route does nothing at all: no API call, no cleanup, no
            ' reload.
            If changeList.Count > 0 Then
                Dim l_cwaClient As LabTech.Interfaces.ClientInfo = Nothing
                Dim l_cwaID As Integer = 0
                Dim l_GZCompanyId As String = Nothing

                Dim l_qUpdateListBuilder As New System.Text.StringBuilder
                Dim l_qParams As New List(Of LabTech.Interfaces.IQueryParameter)

                ' The same partner-level license lookup and mapping are repeated here. In this
                ' route, however, an UNDEFINED result does not abort the save; it only skips rows
                ' that need a new company.
                Dim l_getLicenseInfoResponse As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, Nothing)
                If Not l_getLicenseInfoResponse.error Is Nothing Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("BridaTix API returned the following response when fetching Partner License Information and is unable to continue " + vbNewLine + vbNewLine + l_getLicenseInfoResponse.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Using
                    Exit Sub
                End If

                Dim l_subscriptionType As BridaTixLicenseType = BridaTixLicenseType.UNDEFINED
                Select Case True
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.ANNUAL, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.FRAT, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.TRIAL
                        l_subscriptionType = BridaTixLicenseType.TRIAL
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY_LICENSE_TRIAL, l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY_SUBSCRIPTION_TRIAL
                        l_subscriptionType = BridaTixLicenseType.MONTHLY_SUBSCRIPTION_TRIAL
                    Case l_getLicenseInfoResponse.result.subscriptionType = BridaTixLicenseType.MONTHLY
                        l_subscriptionType = BridaTixLicenseType.MONTHLY
                End Select

                ' The Booleans feed CreateClientGroups and the Integers hold 0 or 1 for the
                ' deployment table. Because they are declared once outside the loop, a row keeps
                ' the values read for an earlier row whenever F_CA is Nothing or disposed.
                Dim l_AutoDeployWorkstation, l_AutoDeployServer, l_AutoDeployMacOS, l_AutoDeployLinux As Boolean
                Dim a_l_AutoDeployWorkstation, a_l_AutoDeployServer, a_l_AutoDeployMacOS, a_l_AutoDeployLinux As Integer

                ' Each entry of changeList is a grid row handle passed to GetRowCellValue. Each
                ' row runs to the final mapping upsert unless a Continue For skips it first.
                For Each l_row As Integer In changeList
                    Dim l_createGroups As Integer = 0

                    ' ClientID and BDCustomerID drive everything that follows. l_cwaClient is
                    ' fetched here because the final save and the audit use its ClientID.
                    l_cwaID = Convert.ToInt32(GV_ClientMapping.GetRowCellValue(l_row, "ClientID"))
                    l_GZCompanyId = CStr(GV_ClientMapping.GetRowCellValue(l_row, "BDCustomerID"))
                    l_cwaClient = objHost.GetClient(l_cwaID)

                    ' A DBNull createGroups cell leaves l_createGroups at 0, which later selects
                    ' the deployment-package route instead of group creation.
                    If Not IsDBNull(GV_ClientMapping.GetRowCellValue(l_row, "createGroups")) Then
                        l_createGroups = Convert.ToInt32(GV_ClientMapping.GetRowCellValue(l_row, "createGroups"))
                    End If

                    ' A BDCustomerID of "-2" sends the row through company creation. On success
                    ' l_GZCompanyId is replaced by the new company ID, so later steps see a real
                    ' ID.
                    If l_GZCompanyId = "-2" Then
                        ' An unsupported license model skips only this row. The other rows still
                        ' save, and nothing is stored for this one.
                        If l_subscriptionType = BridaTixLicenseType.UNDEFINED Then
                            Using New CenteredMessageBoxForm(Me)
                                MsgBox("Unable to create company record for " & GV_ClientMapping.GetRowCellValue(l_row, "Name") & " as Partner Account license model is currently not supported.", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                            End Using
                            Continue For
                        End If

                        ' F_CA must be open at this point, because its ProductType fills the
                        ' license subscription and its settings are read again below.
                        Dim l_createCompanyParam As New createCompany_CompanyDetails With {
                                    .type = 1,
                                    .name = CStr(GV_ClientMapping.GetRowCellValue(l_row, "Name")),
                                    .licenseSubscription = New licenseSubscription() With {.type = l_subscriptionType, .assignedProductType = F_CA.ProductType}
                                }


                        ' BEST copies each add-on ticked in the dialog. EDR always turns on
                        ' HyperDetect, Sandbox Analyzer and Event Correlator, and other product
                        ' types get no add-ons. manageEventCorrelator set here later decides
                        ' whether EDR rules are written for the client.
                        Select Case F_CA.ProductType
                            Case ProductTypes.BEST
                                If F_CA.SelectedAddons.manageExchange = True Then
                                    l_createCompanyParam.licenseSubscription.manageExchange = True
                                End If
                                If F_CA.SelectedAddons.manageEncryption = True Then
                                    l_createCompanyParam.licenseSubscription.manageEncryption = True
                                End If
                                If F_CA.SelectedAddons.manageRemoteEnginesScanning = True Then
                                    l_createCompanyParam.licenseSubscription.manageRemoteEnginesScanning = True
                                End If
                                If F_CA.SelectedAddons.manageHyperDetect = True Then
                                    l_createCompanyParam.licenseSubscription.manageHyperDetect = True
                                End If
                                If F_CA.SelectedAddons.manageSandboxAnalyzer = True Then
                                    l_createCompanyParam.licenseSubscription.manageSandboxAnalyzer = True
                                End If
                                If F_CA.SelectedAddons.managePatchManagement = True Then
                                    l_createCompanyParam.licenseSubscription.managePatchManagement = True
                                End If
                                If F_CA.SelectedAddons.manageEventCorrelator = True Then
                                    l_createCompanyParam.licenseSubscription.manageEventCorrelator = True
                                End If
                                If F_CA.SelectedAddons.manageEmailSecurity = True Then
                                    l_createCompanyParam.licenseSubscription.manageEmailSecurity = True
                                End If
                            Case ProductTypes.EDR
                                l_createCompanyParam.licenseSubscription.manageHyperDetect = True
                                l_createCompanyParam.licenseSubscription.manageSandboxAnalyzer = True
                                l_createCompanyParam.licenseSubscription.manageEventCorrelator = True
                        End Select


                        ' The wait-form caption is set only after the create call has already
                        ' returned.
                        Dim l_createCompanyResponse As BridaTix_API_Response_createCompany = BridaTix_API.createCompany(_ACCESSURL, _APIKEY, l_createCompanyParam)
                        SSM.SetWaitFormDescription("Creating company " + l_createCompanyParam.name)
                        If Not l_createCompanyResponse.error Is Nothing Then
                            ' A duplicate-name error gets exactly one retry with an underscore and
                            ' a six-character random suffix, so "Acme" becomes "Acme_" plus six
                            ' characters. If the retry also fails, the error is shown and Continue
                            ' For skips the row, so no mapping is saved for it.
                            If l_createCompanyResponse.error.data.details.Contains("Name already exist") Then
                                l_createCompanyParam.name = l_createCompanyParam.name & "_" & Functions.GenerateRandomString(6)
                                l_createCompanyResponse = BridaTix_API.createCompany(_ACCESSURL, _APIKEY, l_createCompanyParam)

                                If Not l_createCompanyResponse.error Is Nothing Then
                                    Using New CenteredMessageBoxForm(Me)
                                        MsgBox("Bridatix API returned the following response when creating company " & l_createCompanyParam.name & vbNewLine & vbNewLine & l_createCompanyResponse.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                                    End Using

                                    Continue For
                                End If
                                ' Success
                                l_GZCompanyId = l_createCompanyResponse.result

                                ' On this retry route PackageSettings is always the encrypted
                                ' DeploymentPackageJSON. The first-attempt route below encrypts it
                                ' only when ConfigureTypes is UseCustomPackage.
                                l_qParams = New List(Of LabTech.Interfaces.IQueryParameter) From {
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@ClientID", .Data = CStr(l_cwaID)}),
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@GZCustomerID", .Data = l_GZCompanyId}),
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@CreateGroups", .Data = CStr(l_createGroups)}),
                                                (New LabTech.Interfaces.QueryParameter With {.Name = "@PackageSettings", .Data = Functions.AesEncrypt(objHost, F_CA.DeploymentPackageJSON)})
                                        }
                                ' ON DUPLICATE KEY UPDATE turns the insert into an overwrite when
                                ' a row with the same key already exists. GZCustomerID,
                                ' PackageSettings, createGroups and LastUpdated are then replaced
                                ' with the new values.
                                Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_clientmapping` (`ClientID`, `GZCustomerID`, `createGroups`, `PackageSettings`, `LastUpdated`) VALUES (@ClientID, @GZCustomerID, @CreateGroups, @PackageSettings, NOW()) ON DUPLICATE KEY UPDATE `GZCustomerID` = VALUES(`GZCustomerID`), `PackageSettings` = VALUES(`PackageSettings`), `createGroups` = VALUES(`createGroups`), `LastUpdated` = VALUES(`LastUpdated`)", l_qParams)

                                ' EDR RULES
                                If l_createCompanyParam.licenseSubscription.manageEventCorrelator = True Then
                                    ' EDR rules come from the dialog's detection and exclusion
                                    ' tables and are written only when Event Correlator is enabled
                                    ' on the new company.
                                    _edrRulesService.WriteEdrRules(l_cwaID, F_CA.ucRuleSelect.dtDetectionRules, F_CA.ucRuleSelect.dtExclusionRules, Nothing)
                                End If

                                ' The customer list is reloaded after each created company so the
                                ' new company appears in it.
                                loadBDCustomerList()
                            Else
                                Using New CenteredMessageBoxForm(Me)
                                    MsgBox("Bridatix API returned the following response when creating company " & l_createCompanyParam.name & vbNewLine & vbNewLine & l_createCompanyResponse.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                                End Using
                                Continue For
                            End If
                        Else
                            l_GZCompanyId = l_createCompanyResponse.result

                            ' Encrypt package settings
                            Dim l_packageSettings As String = Nothing
                            ' Only a custom package stores encrypted settings. Otherwise Nothing
                            ' is bound, and because the upsert sets PackageSettings from VALUES,
                            ' any value already stored for the client is overwritten with it.
                            If F_CA.ConfigureTypes = ConfigureTypes.UseCustomPackage Then
                                l_packageSettings = Functions.AesEncrypt(objHost, F_CA.DeploymentPackageJSON)
                            Else
                                l_packageSettings = Nothing
                            End If

                            l_qParams = New List(Of LabTech.Interfaces.IQueryParameter) From {
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@ClientID", .Data = CStr(l_cwaID)}),
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@GZCustomerID", .Data = l_GZCompanyId}),
                                            (New LabTech.Interfaces.QueryParameter With {.Name = "@CreateGroups", .Data = CStr(l_createGroups)}),
                                                (New LabTech.Interfaces.QueryParameter With {.Name = "@PackageSettings", .Data = l_packageSettings})
                                        }
                            Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_clientmapping` (`ClientID`, `GZCustomerID`, `createGroups`, `PackageSettings`, `LastUpdated`) VALUES (@ClientID, @GZCustomerID, @CreateGroups, @PackageSettings, NOW()) ON DUPLICATE KEY UPDATE `GZCustomerID` = VALUES(`GZCustomerID`), `PackageSettings` = VALUES(`PackageSettings`), `createGroups` = VALUES(`createGroups`), `LastUpdated` = VALUES(`LastUpdated`)", l_qParams)


                            ' EDR RULES
                            If l_createCompanyParam.licenseSubscription.manageEventCorrelator = True Then
                                _edrRulesService.WriteEdrRules(l_cwaID, F_CA.ucRuleSelect.dtDetectionRules, F_CA.ucRuleSelect.dtExclusionRules, Nothing)
                            End If

                            loadBDCustomerList()
                        End If
                    End If
                    ' At this point l_GZCompanyId is either the ID read from the grid or a newly
                    ' created company ID. IDs "-1" and "-3" skip all group and package work and go
                    ' straight to the final save.
                    If Not {"-1", "-3"}.Contains(l_GZCompanyId) Then

                        ' A createGroups value of 1 builds client groups with the auto-deploy
                        ' flags. Any other value instead builds one deployment package from the
                        ' client's stored package JSON.
                        If l_createGroups = 1 Then
                            ' The checkbox states are read only while the dialog is open.
                            ' Otherwise the flags keep their previous values, which are False on
                            ' the first row.
                            If Not IsNothing(F_CA) AndAlso Not F_CA.IsDisposed Then
                                l_AutoDeployWorkstation = F_CA.ucDeploymentSettings.CE_AutoDeployWorkstation.Checked
                                l_AutoDeployServer = F_CA.ucDeploymentSettings.CE_AutoDeployServer.Checked
                                l_AutoDeployMacOS = F_CA.ucDeploymentSettings.CE_AutoDeployMacOS.Checked
                                l_AutoDeployLinux = F_CA.ucDeploymentSettings.CE_AutoDeployLinux.Checked
                            End If
                            SSM.SetWaitFormDescription("Creating Groups And Packages for " & objHost.GetClient(l_cwaID).Name)
                            Functions.CreateClientGroups(objHost, _ACCESSURL, _APIKEY, l_cwaID, l_GZCompanyId, 0, False, l_AutoDeployWorkstation, l_AutoDeployServer, l_AutoDeployMacOS, l_AutoDeployLinux)

                        Else
                            Dim jsonSerialiser As New JavaScriptSerializer()
                            ' The client's stored package JSON is deserialized with
                            ' JavaScriptSerializer, and then company, name and description are
                            ' overwritten. A client named "Acme" gives the package name "CWA
                            ' Deployment Package - Acme".
                            Dim pkg As PackageDetails.Create = jsonSerialiser.Deserialize(Of PackageDetails.Create)(CStr(Functions._getCLIENTPACKAGE(objHost, l_cwaID)))
                            Dim Client As LabTech.Interfaces.ClientInfo = objHost.GetClient(l_cwaID)

                            pkg.companyId = l_GZCompanyId
                            pkg.packageName = "CWA Deployment Package - " + Client.Name
                            pkg.description = Client.Name & " [Generated by CWA]"
                            Dim GZ_PackageAPI_Params_getLicenseInfo = New getLicenseInfo_Params With {
                                        .companyId = pkg.companyId
                                    }

                            ' This lookup is for the target company. Each module stays at 1 only
                            ' when the company license allows it and the stored package asked for
                            ' it. For example, encryption = 1 with manageEncryption False becomes
                            ' Nothing.
                            Dim getLicenseInfoResponse As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, GZ_PackageAPI_Params_getLicenseInfo)

                            If getLicenseInfoResponse.result.manageEncryption AndAlso pkg.modules.encryption = 1 Then
                                pkg.modules.encryption = 1
                            Else
                                pkg.modules.encryption = Nothing
                            End If

                            If getLicenseInfoResponse.result.managePatchManagement AndAlso pkg.modules.patchManagement = 1 Then
                                pkg.modules.patchManagement = 1
                            Else
                                pkg.modules.patchManagement = Nothing
                            End If

                            If getLicenseInfoResponse.result.manageEventCorrelator AndAlso pkg.modules.edrSensor = 1 Then
                                pkg.modules.edrSensor = 1
                            Else
                                pkg.modules.edrSensor = Nothing
                            End If

                            Functions.LogEvent("DEBUG: Creating Deployment Package - " + pkg.packageName, False, Nothing)

                            Dim createPackageResponse As BridaTix_API_Response_createPackage = BridaTix_API.createPackage(_ACCESSURL, _APIKEY, pkg)
                            Dim createPackageSuccess As Boolean = True

                            ' An error is detected by checkPropertyExists finding an "error"
                            ' property on the response. A same-name clash triggers
                            ' delete-and-recreate. Any other error is only logged and leaves
                            ' createPackageSuccess False, so nothing is stored for the package.
                            If Functions.checkPropertyExists(createPackageResponse, "error") Then
                                createPackageSuccess = False
                                If (createPackageResponse.error.data.details.Contains("A package with the same name already exists")) Then
                                    Functions.LogEvent("DEBUG: Existing package found; Removing and trying again.", False, Nothing)
                                    ' Packages are listed 30 per page. The first call only
                                    ' supplies pagesCount, and the loop then fetches that many
                                    ' pages, starting again at page 1 and taking each next page
                                    ' number from the response's page + 1. With pagesCount 2 it
                                    ' fetches page 1 and then page 2.
                                    Dim getPackagesListParams = New getPackagesList_Params With {
                                        .companyId = l_GZCompanyId,
                                        .perPage = 30,
                                        .page = 1
                                    }
                                    Dim getPackagesListResponse = DirectCast(BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, getPackagesListParams), BridaTix_API_Response_getPackagesList)
                                    Dim pageCount As Integer = 0
                                    While pageCount < getPackagesListResponse.result.pagesCount
                                        getPackagesListResponse = DirectCast(BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, getPackagesListParams), BridaTix_API_Response_getPackagesList)
                                        For Each pkgItem In getPackagesListResponse.result.items
                                            ' The match is exact and case-sensitive, so every
                                            ' package in the company whose name equals
                                            ' pkg.packageName is deleted.
                                            If pkgItem.name.Equals(pkg.packageName) Then
                                                Functions.LogEvent($"DEBUG: Deleting Deployment Package - {pkgItem.name} ID: {pkgItem.id}", False, Nothing)
                                                Dim objDeletePackageParams As New deletePackageParams With {
                                                    .packageId = pkgItem.id
                                                }
                                                Dim response As bridaTix_API_Response_deletePackage = DirectCast(BridaTix_API.deletePackage(_ACCESSURL, _APIKEY, objDeletePackageParams), bridaTix_API_Response_deletePackage)
                                            End If
                                        Next
                                        pageCount += 1
                                        getPackagesListParams.page = getPackagesListResponse.result.page + 1
                                    End While

                                    ' Recreate Package
                                    Functions.LogEvent($"DEBUG: Creating Deployment Package - {pkg.packageName}", False, Nothing)
                                    ' Recreation is tried once. If it still fails, the error is
                                    ' logged and createPackageSuccess stays False.
                                    createPackageResponse = BridaTix_API.createPackage(_ACCESSURL, _APIKEY, pkg)
                                    If Functions.checkPropertyExists(createPackageResponse, "error") Then
                                        Functions.LogEvent($"DEBUG: Failed to create Package with error - {createPackageResponse.error.data.details}", False, Nothing)
                                    Else
                                        createPackageSuccess = True
                                    End If
                                Else
                                    Functions.LogEvent($"DEBUG: Failed to create Package with error - {createPackageResponse.error.data.details}", False, Nothing)
                                End If
                            End If

                            If createPackageSuccess Then
                                Dim LocationID As Integer = 0
                                ' The new package ID is the first entry of result.records.
                                ' LocationID 0 is the value bound to the client-level deployment
                                ' row written below.
                                Dim PackageID As String = createPackageResponse.result.records(0)
                                l_qParams = New List(Of LabTech.Interfaces.IQueryParameter) From {
                                    New LabTech.Interfaces.QueryParameter("@packageId", PackageID),
                                    New LabTech.Interfaces.QueryParameter("@companyId", pkg.companyId),
                                    New LabTech.Interfaces.QueryParameter("@name", pkg.packageName)
                                }
                                ' The package row upsert keeps one record per package key,
                                ' refreshing companyId and name when the key already exists.
                                Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_packages` (`packageId`, `companyId`, `name`) VALUES (@packageId, @companyId, @name) ON DUPLICATE KEY UPDATE `companyId` = VALUES(companyId), `name` = VALUES(name)", l_qParams)

                                If Not IsNothing(F_CA) AndAlso Not F_CA.IsDisposed Then
                                    ' Convert.ToInt32 on a Boolean gives 1 for True and 0 for
                                    ' False, which is the form the deployment columns receive.
                                    a_l_AutoDeployWorkstation = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployWorkstation.Checked)
                                    a_l_AutoDeployServer = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployServer.Checked)
                                    a_l_AutoDeployMacOS = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployMacOS.Checked)
                                    a_l_AutoDeployLinux = Convert.ToInt32(F_CA.ucDeploymentSettings.CE_AutoDeployLinux.Checked)
                                End If
                                l_qParams = New List(Of LabTech.Interfaces.IQueryParameter) From {
                                    New LabTech.Interfaces.QueryParameter("@LocationID", CStr(LocationID)),
                                    New LabTech.Interfaces.QueryParameter("@PackageID", PackageID),
                                New LabTech.Interfaces.QueryParameter("@ClientID", CStr(l_cwaID))}
                                ' This row stores the package for the client with LocationID 0. On
                                ' a key collision only PackageID and lastUpdated change, and the
                                ' time comes from UTC_TIMESTAMP().
                                Database.setSQLValue(objHost,
                                        "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `PackageID`, `lastUpdated`) VALUES (@ClientID, @LocationID, @PackageID, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `PackageID` = VALUES(`PackageID`), `lastUpdated` = VALUES(`lastUpdated`)",
                                        l_qParams)

                                ' The user returned by objHost.GetUser(0) decides which locations
                                ' receive deployment settings, through the usersec join below.
                                Dim UserName As String = objHost.GetUser(0).Name

                                Dim l_locQryParams As New List(Of LabTech.Interfaces.IQueryParameter) From {
                            New LabTech.Interfaces.QueryParameter With {.Name = "@UserName", .Data = UserName},
                            New LabTech.Interfaces.QueryParameter With {.Name = "@ClientID", .Data = CStr(l_cwaID)}
                        }

                                ' DISTINCT removes the duplicates that arise when the user has
                                ' several usersec rows for the same client. If no location
                                ' matches, no per-location row is written.
                                Dim l_locQry As New LabTech.Interfaces.ParameterizedQuery With {
                            .Query = "SELECT DISTINCT l.LocationID, l.Name FROM `Locations` l JOIN `usersec` ON (usersec.`clientid` = l.`ClientID`) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND l.clientid = @ClientID",
                            .Parameters = l_locQryParams
                        }
                                For Each tblRow As DataRow In objHost.ParameterizedQuery(l_locQry).Tables(0).Rows
                                    Dim l_LocQconfig As New List(Of LabTech.Interfaces.IQueryParameter) From {
                                        New LabTech.Interfaces.QueryParameter("@LocationID", CStr(tblRow("LocationID"))),
                                        New LabTech.Interfaces.QueryParameter("@Workstations", CStr(a_l_AutoDeployWorkstation)),
                                        New LabTech.Interfaces.QueryParameter("@Servers", CStr(a_l_AutoDeployServer)),
                                        New LabTech.Interfaces.QueryParameter("@MacOS", CStr(a_l_AutoDeployMacOS)),
                                        New LabTech.Interfaces.QueryParameter("@Linux", CStr(a_l_AutoDeployLinux)),
                                        New LabTech.Interfaces.QueryParameter("@ClientID", CStr(l_cwaID))
                                    }

                                    ' Each accessible location gets its own row with the 0/1
                                    ' platform flags. On a collision the flags and lastUpdated are
                                    ' updated and PackageID is left as it was.
                                    Database.setSQLValue(objHost,
                                        "INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `Workstations`, `Servers`, `MacOS`, `Linux`, `lastUpdated`) VALUES (@ClientID, @LocationID, @Workstations, @Servers, @MacOS, @Linux, UTC_TIMESTAMP()) ON DUPLICATE KEY UPDATE `Workstations` = VALUES(`Workstations`), `Servers` = VALUES(`Servers`), `MacOS` = VALUES(`MacOS`), `Linux` = VALUES(`linux`), `lastUpdated` = VALUES(`lastUpdated`)",
                                        l_LocQconfig)
                                Next
                            End If
                        End If
                    End If

                    SSM.SetWaitFormDescription("Saving")
                    ' Any "-2" still present is stored as "-1", and a "-1" mapping always stores
                    ' createGroups as 0, whatever the grid held.
                    If l_GZCompanyId = "-2" Then l_GZCompanyId = "-1"
                    If l_GZCompanyId = "-1" Then l_createGroups = 0
                    ' The old mapping is read before the upsert below, so the audit can compare
                    ' the previous ID with the new one.
                    Dim l_OldGZCompanyId As String = Functions._getGZCompanyIDByCWAClientID(objHost, l_cwaClient.ClientID)
                    l_qParams = New List(Of LabTech.Interfaces.IQueryParameter) From {
                                New LabTech.Interfaces.QueryParameter With {.Name = "@ClientID", .Data = CStr(l_cwaID)},
                                New LabTech.Interfaces.QueryParameter With {.Name = "@GZCustomerID", .Data = l_GZCompanyId},
                                New LabTech.Interfaces.QueryParameter With {.Name = "@CreateGroups", .Data = CStr(l_createGroups)}
                            }

                    Functions.LogEvent($"DEBUG: Saving Client Mapping {l_cwaClient.ClientID} >> {l_GZCompanyId} ", False, Nothing)
                    ' This upsert leaves PackageSettings out, so settings written earlier in the
                    ' same iteration or on previous saves survive.
                    Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_clientmapping` (`ClientID`, `GZCustomerID`, `createGroups`, `LastUpdated`) VALUES (@ClientID, @GZCustomerID, @CreateGroups, NOW()) ON DUPLICATE KEY UPDATE `GZCustomerID` = VALUES(`GZCustomerID`), `createGroups` = VALUES(`createGroups`), `LastUpdated` = VALUES(`LastUpdated`)", l_qParams)
                    ' The audit entry is written only when the company ID actually changed, so
                    ' saving an unchanged row adds no audit record.
                    If Not l_OldGZCompanyId = l_GZCompanyId Then
                        ' AUDIT
                        Call auditFunctions.AuditUpdateClientMapping(objHost, l_cwaClient, l_OldGZCompanyId, l_GZCompanyId)

                    End If
                Next

                ' This runs once after all rows. It removes deployment rows, and in the next
                ' statement EDR rule mappings, for clients now mapped to -1 or with no mapping row
                ' at all.
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_deployment` WHERE `clientId` IN (SELECT `clientId` FROM plugin_ixrotix_gz_clientmapping WHERE `GZCustomerID` IN (-1)) OR `clientId` NOT IN (SELECT `clientId` FROM plugin_ixrotix_gz_clientmapping)", Nothing)
                Database.setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_rules_edr_mappings` WHERE `clientId` IN (SELECT `clientId` FROM plugin_ixrotix_gz_clientmapping WHERE `GZCustomerID` IN (-1)) OR `clientId` NOT IN (SELECT `clientId` FROM plugin_ixrotix_gz_clientmapping)", Nothing)


                ' Clearing changeList before the reload means the refreshed grid starts with no
                ' pending edits. F_CA is disposed only now because every row above reads it.
                changeList.Clear()
                If Not IsNothing(F_CA) Then
                    F_CA.Dispose()
                End If
                GC_ClientMapping.BeginInvoke(New MethodInvoker(AddressOf loadCWAClientList))
                ' Unification registration is checked again here, and alert settings are saved
                ' only when it is not active.
                If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    SaveAlertSettings()
                End If
                loadBDCustomerList()

            End If

        Catch ex As Exception
            ' This handler serves both routes. It tells the user, logs the message and stack
            ' trace, and discards pending edits and the dialog, mirroring the cleanup of a
            ' successful save.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            Functions.LogEvent("DEBUG: Exception in frmDashboard.saveClientMappings", False, Nothing)
            Functions.LogEvent("DEBUG: " & ex.Message & ex.StackTrace, False, Nothing)
            changeList.Clear()
            If Not IsNothing(F_CA) Then F_CA.Dispose()
        End Try
    End Sub

End Class
