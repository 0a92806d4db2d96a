' Saves three kinds of dashboard edits: client subscription add-ons, auto-deployment flags for
' each location, and a client's product type change. Each save method asks
' IntegrationStatusService whether a registration is active. If it is, the work goes to a service
' object or a client API request. Otherwise the code calls the remote subscription and package API
' directly and writes the plugin tables through objHost with parameterized SQL. The two grid saves
' read pending row handles from the shared changeList, look up each row's values in their grid
' view and clear the list after saving. The product change reads its choices from the F_CA form
' and disposes that form at the end.
Imports System.Text
Imports SysaNex.apiDTO
Imports SysaNex.Static_Classes
Imports SysaNex.Static_Classes.Customizables
Imports SysaNex.Integrations.CW_Automate
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraNavBar
Imports LabTech.Interfaces

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Sends add-on flags for each row handle in changeList. With unification active, the list, the
    ''' license info and the grid go to _clientSubscriptionsService in one call. Otherwise one
    ''' setMonthlySubscription request is built per row. An exception shows a message box and is
    ''' logged, and it skips the Clear call, so the pending handles stay in changeList.
    ''' </summary>
    Private Sub SaveClientSubscriptions()
        Try
            LogEvent("DEBUG-ALL: START frmDashboard.SaveClientSubscriptions", False, Nothing)
            LogEvent("DEBUG: Saving Client Subscription Settings", False, Nothing)
            ' An empty changeList skips every remote call, but the list is still cleared and the
            ' grid focus still reset below.
            If changeList.Count > 0 Then
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    _clientSubscriptionsService.SaveClientSubscriptions(changeList, mspLicenseInfo, GV_ClientSubscriptions)
                Else
                    For Each xChange In changeList
                        LogEvent(String.Format("DEBUG: Saving changes for {0}", GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_Client)), False, Nothing)
                        ' The grid row holds the client id; _getGZCompanyIDByCWAClientID turns it
                        ' into the company id that the subscription request is keyed by.
                        Dim xsubparams As New setMonthlySubscription_Params With {.companyId = _getGZCompanyIDByCWAClientID(objHost, GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_ClientId))}

                        ' Each add-on is copied from the grid only when the license reports it as
                        ' managed, so unlicensed add-ons keep the parameter object's defaults. For
                        ' a numeric cell, Convert.ToBoolean gives False for 0 and True for any
                        ' other number.
                        If mspLicenseInfo.result.manageExchange = True Then xsubparams.manageExchange = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_Exchange))
                        If mspLicenseInfo.result.manageEncryption = True Then xsubparams.manageEncryption = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_Encryption))

                        If mspLicenseInfo.result.manageRemoteEnginesScanning = True Then xsubparams.manageRemoteEnginesScanning = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_RemoteEnginesScanning))
                        If mspLicenseInfo.result.manageHyperDetect = True Then xsubparams.manageHyperDetect = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_HyperDetect))
                        If mspLicenseInfo.result.manageSandboxAnalyzer = True Then xsubparams.manageSandboxAnalyzer = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_SandboxAnalyzer))
                        If mspLicenseInfo.result.managePatchManagement = True Then xsubparams.managePatchManagement = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_PatchManagement))
                        If mspLicenseInfo.result.manageEventCorrelator = True Then xsubparams.manageEventCorrelator = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_EventCorrelator))
                        If mspLicenseInfo.result.manageEmailSecurity = True Then xsubparams.manageEmailSecurity = Convert.ToBoolean(GV_ClientSubscriptions.GetRowCellValue(xChange, GCO_CA_EmailSecurity))

                        Dim xsubResult As BridaTix_API_Response_setMonthlySubscription = BridaTix_API.setMonthlySubscription(_ACCESSURL, _APIKEY, xsubparams)
                    Next
                End If
            End If
            ' Clearing marks the pending edits as sent, so a later save does not resend the same
            ' rows.
            changeList.Clear()

            GV_ClientSubscriptions.FocusedRowHandle = -1

        Catch ex As Exception
            ' Errors are reported and logged, not rethrown, so the caller continues after a failed
            ' save.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL:END frmDashboard.saveClientSubscriptions", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the Workstations, Servers, MacOS and Linux flags for each changed location row. It
    ''' writes an audit entry for every flag that differs from the stored value, then reloads the
    ''' grid. With endpoint management active, rows become AutoDeploymentTakeoverDto objects sent in
    ''' one batch, and old values come from /api/deploymentinfos. Otherwise one multi-row INSERT is
    ''' built, and old values are read from plugin_ixrotix_gz_deployment.
    ''' </summary>
    Private Sub saveAutoDeploymentSettings()
        Try
            LogEvent("DEBUG-ALL: START - saveAutoDeploymentSettings", False, Nothing)
            LogEvent("DEBUG: Saving Auto Deployment Settings", False, Nothing)
            If changeList.Count > 0 Then
                ' rowCounter gives each row its own parameter suffix. Row 1 uses @ClientID1 and
                ' @LocationID1, row 2 uses @ClientID2, and so on, which keeps every name unique
                ' within the single statement.
                Dim rowCounter = 1
                Dim parameters = New List(Of IQueryParameter)()
                ' One VALUES tuple is appended per row. The trailing comma is stripped before the
                ' upsert clause is added.
                Dim bsql As StringBuilder = New StringBuilder("INSERT INTO `plugin_ixrotix_gz_deployment` (`ClientID`, `LocationID`, `Workstations`, `Servers`, `MacOS`, `Linux`, `lastUpdated`) VALUES ")

                Dim autoDeploymentTakeoverDto = New List(Of AutoDeploymentTakeoverDto)()
                Dim autoDeploymentForScreenDto = New List(Of AutoDeploymentForScreenDto)()
                If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                    ' Stored deployment state is fetched once, before the loop, because it
                    ' supplies the old values that every row is compared against for auditing.
                    autoDeploymentForScreenDto = ClientApiHttpClient.GetRequest(Of List(Of AutoDeploymentForScreenDto))(objHost, "/api/deploymentinfos", Nothing)
                End If
                For Each xChange As Integer In changeList
                    Dim currentRowHandle = xChange
                    ' Cells are read as integers; a flag counts as on when it is non-zero.
                    Dim xSelectedLocationID = Convert.ToInt32(GV_AutoDeployment.GetRowCellValue(currentRowHandle, "LocationID"))
                    Dim xWS = Convert.ToInt32(GV_AutoDeployment.GetRowCellValue(currentRowHandle, "Workstations"))
                    Dim xServer = Convert.ToInt32(GV_AutoDeployment.GetRowCellValue(currentRowHandle, "Servers"))
                    Dim xMac = Convert.ToInt32(GV_AutoDeployment.GetRowCellValue(currentRowHandle, "MacOS"))
                    Dim xLinux = Convert.ToInt32(GV_AutoDeployment.GetRowCellValue(currentRowHandle, "Linux"))
                    ' The ClientID that is written and audited comes from the location record
                    ' fetched through objHost, not from a grid cell.
                    Dim thisCommChange = objHost.GetLocation(xSelectedLocationID)

                    LogEvent(String.Format("DEBUG-ALL: Changes got in for ClientId {0} in row {1}, LocationId {2}, Workstation {3}, Servers {4}, MacOS {5} Linux {6}", thisCommChange.ClientID, currentRowHandle, xSelectedLocationID, xWS, xServer, xMac, xLinux), False, Nothing)

                    ' These start at 0 and are filled from one of the two sources further down.
                    Dim oldWS, oldServer, oldMac, oldLinux As Integer

                    If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                        ' Integers become booleans here. For example, 0 gives False and 2 gives
                        ' True.
                        autoDeploymentTakeoverDto.Add(New AutoDeploymentTakeoverDto With {
                                                   .ClientId = thisCommChange.ClientID,
                                                   .LocationId = xSelectedLocationID,
                                                   .Workstations = xWS <> 0,
                                                   .Servers = xServer <> 0,
                                                   .MacOS = xMac <> 0,
                                                   .Linux = xLinux <> 0,
                                                   .LastUpdated = Now()
                        })
                    Else
                        Dim lid = New QueryParameter With {.Name = "@LocationID" & rowCounter, .Data = xSelectedLocationID}
                        Dim wid = New QueryParameter With {.Name = "@Workstations" & rowCounter, .Data = xWS}
                        Dim sid = New QueryParameter With {.Name = "@Servers" & rowCounter, .Data = xServer}
                        Dim cid = New QueryParameter With {.Name = "@ClientID" & rowCounter, .Data = thisCommChange.ClientID}
                        Dim mid = New QueryParameter With {.Name = "@MacOS" & rowCounter, .Data = xMac}
                        Dim lin = New QueryParameter With {.Name = "@Linux" & rowCounter, .Data = xLinux}
                        parameters.Add(lid)
                        parameters.Add(wid)
                        parameters.Add(sid)
                        parameters.Add(cid)
                        parameters.Add(mid)
                        parameters.Add(lin)
                        ' Placeholders follow the INSERT column order, with ClientID first, while
                        ' the parameter list above is filled in another order; the names tie each
                        ' placeholder to its value.
                        bsql.Append(String.Format("({0}, {1}, {2}, {3}, {4}, {5}, NOW()), ", "@ClientID" & rowCounter, "@LocationID" & rowCounter, "@Workstations" & rowCounter, "@Servers" & rowCounter, "@MacOS" & rowCounter, "@Linux" & rowCounter))
                    End If

                    ' The counter is incremented on both paths, so the suffix always matches the
                    ' row's position even though only the SQL path uses it.
                    rowCounter += 1

                    If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                        ' The stored entry is matched on the location record's LocationID, and its
                        ' flags become the old values.
                        Dim result = autoDeploymentForScreenDto.FirstOrDefault(Function(dto) dto.LocationId = thisCommChange.LocationID)
                        ' Convert.ToInt32 turns True into 1 and False into 0, so old and new flags
                        ' compare as integers.
                        oldWS = Convert.ToInt32(result.Workstations)
                        oldServer = Convert.ToInt32(result.Servers)
                        oldMac = Convert.ToInt32(result.MacOS)
                        oldLinux = Convert.ToInt32(result.Linux)
                    Else
                        Dim dql = New List(Of IQueryParameter) From {
                            New QueryParameter("@locationId", thisCommChange.LocationID)
                        }
                        ' IFNULL(MAX(...),0) yields 0 when the location has no row yet. A first
                        ' save therefore audits every non-zero flag as a change from 0.
                        oldWS = getSQLValue(objHost, "SELECT IFNULL(MAX(Workstations),0) AS Workstations FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", dql)
                        oldServer = getSQLValue(objHost, "SELECT IFNULL(MAX(Servers),0) AS Servers FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", dql)
                        oldMac = getSQLValue(objHost, "SELECT IFNULL(MAX(MacOS),0) AS MacOS FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", dql)
                        oldLinux = getSQLValue(objHost, "SELECT IFNULL(MAX(Linux),0) AS Linux FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", dql)
                    End If

                    ' One audit entry is written per changed OS type. For example, Workstations
                    ' going from 0 to 1 logs a WINWORKSTATION change from 0 to 1, while an
                    ' unchanged Servers value logs nothing. Audits are written inside the loop,
                    ' before the batch save below runs.
                    If oldWS <> xWS Then auditFunctions.AuditUpdateAutoDeployment(objHost, OSType.WINWORKSTATION, thisCommChange, oldWS, xWS)
                    If oldServer <> xServer Then auditFunctions.AuditUpdateAutoDeployment(objHost, OSType.WINSERVER, thisCommChange, oldServer, xServer)
                    If oldMac <> xMac Then auditFunctions.AuditUpdateAutoDeployment(objHost, OSType.MACOS, thisCommChange, oldMac, xMac)
                    If oldLinux <> xLinux Then auditFunctions.AuditUpdateAutoDeployment(objHost, OSType.LINUX, thisCommChange, oldLinux, xLinux)
                Next
                If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                    LogEvent("DEBUG-ALL: Sending changes after save", False, Nothing)
                    _autoDeploymentTakeoverService.SendAutoDeploymentsChanges(autoDeploymentTakeoverDto)
                Else
                    ' Trim removes the trailing space, then Trim(","c) drops the comma after the
                    ' last tuple, so "... NOW()), " becomes "... NOW())".
                    Dim thisRequest As StringBuilder = New StringBuilder(bsql.ToString.Trim.Trim(","c))
                    ' On an existing key the upsert overwrites the four flags and lastUpdated
                    ' instead of failing. ClientID and LocationID are not part of the update list.
                    thisRequest.Append(" ON DUPLICATE KEY UPDATE `Workstations` = VALUES(`Workstations`), `Servers` = VALUES(`Servers`), `MacOS` = VALUES(`MacOS`), `Linux` = VALUES(`Linux`), `lastUpdated` = VALUES(`lastUpdated`)")
                    Dim query = New ParameterizedQuery3() With {
                       .Query = thisRequest.ToString(),
                       .Parameters = New List(Of IQueryParameter)(parameters)
                   }
                    objHost.ParameterizedNonQuery(query)
                End If
                ' Only the edits collected above are cleared, and only after the batch has been
                ' sent.
                changeList.Clear()
                ' BeginInvoke on the grid control queues the reload on the grid's UI thread, so it
                ' runs after this method returns instead of inside it.
                GC_AutoDeployment.BeginInvoke(New MethodInvoker(AddressOf loadCWADeploymentClientList))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL:END - saveAutoDeploymentSettings", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the product type and add-ons chosen in F_CA to the client of the first selected
    ''' subscription row. With unification active, this goes through _productTypeService and
    ''' RefreshEdrRules. Otherwise it deletes the company's remote packages and its local package
    ''' and deployment rows, sends the new subscription, syncs or deletes EDR rule mappings, stores
    ''' the package settings and recreates the deployment packages.
    ''' </summary>
    Private Sub SaveProductChange()
        ' GetSelectedRows()(0) takes the first selected row, so a row must be selected before this
        ' runs.
        Dim BridaTix_ClientID = GV_ClientSubscriptions.GetRowCellValue(GV_ClientSubscriptions.GetSelectedRows()(0), "ClientID")

        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
            SSM.SetWaitFormDescription("Updating Company Product Type")
            Try
                _productTypeService.ChangeProductType(F_CA, BridaTix_ClientID, mspLicenseInfo)
                RefreshEdrRules(BridaTix_ClientID)
            Catch e As Exception
                ' A failure here is reported and execution continues to the Dispose call at the
                ' end.
                MsgBox("Product Type cannot be updated!", MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Try
        Else
            Dim gzcompanyId = _getGZCompanyIDByCWAClientID(objHost, BridaTix_ClientID)

            'Deleting all existing packages
            Dim xresults As BridaTix_API_Response_getPackagesList
            ' The first call supplies pagesCount, which fixes how many delete passes the loop
            ' makes.
            Dim xParams = New getPackagesList_Params With {.companyId = gzcompanyId, .perPage = 30, .page = 1}
            xresults = BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, xParams)
            Dim pageCount As Integer = 0
            Dim pagesToDelete As Integer = xresults.result.pagesCount
            ' The bound is taken from the first response, and page 1 is read on each pass. For
            ' example, 65 packages give pagesCount 3 and three passes.
            While pageCount < pagesToDelete
                xresults = BridaTix_API.getPackagesList(_ACCESSURL, _APIKEY, xParams)
                For Each item In xresults.result.items
                    Dim xPackageDeletionParameter = New deletePackageParams With {.packageId = item.id}
                    Dim xDeletionRest As bridaTix_API_Response_deletePackage = BridaTix_API.deletePackage(_ACCESSURL, _APIKEY, xPackageDeletionParameter)
                Next

                pageCount += 1
            End While
            'Deleting related data from database
            Dim delparas As New List(Of IQueryParameter) From {
                New QueryParameter("@companyId", xParams.companyId),
                New QueryParameter("@clientId", BridaTix_ClientID)
            }
            ' Both deletes share one parameter list, and each statement uses one of its two names.
            ' The remote packages are already gone when these local rows are removed.
            setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_packages` WHERE `companyId`= @companyId", delparas)
            setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_deployment` WHERE `ClientId`= @clientId", delparas)
            SSM.SetWaitFormDescription("Updating Company Product Type")
            ' Add-on fields are set only in the EPP case below, so any other product type sends
            ' just the company id and the type.
            Dim xchangeParameter As New setMonthlySubscription_Params With {.companyId = gzcompanyId,
                                                                            .assignedProductType = F_CA.ProductType}
            Select Case F_CA.ProductType
                Case ProductTypes.EPP
                    ' Each add-on follows the same rule. If it is selected in F_CA, True is sent.
                    ' If it is not selected but licensed, False is sent to turn it off. If
                    ' neither, the field is left unset. For example, Exchange unselected while the
                    ' license reports manageExchange True sends False.
                    If F_CA.SelectedAddons.manageExchange = True Then
                        xchangeParameter.manageExchange = True
                    ElseIf F_CA.GZLicenseInformation.result.manageExchange = True Then
                        xchangeParameter.manageExchange = False
                    End If

                    If F_CA.SelectedAddons.manageEncryption = True Then
                        xchangeParameter.manageEncryption = True
                    ElseIf F_CA.GZLicenseInformation.result.manageEncryption = True Then
                        xchangeParameter.manageEncryption = False
                    End If

                    If F_CA.SelectedAddons.manageRemoteEnginesScanning = True Then
                        xchangeParameter.manageRemoteEnginesScanning = True
                    ElseIf F_CA.GZLicenseInformation.result.manageRemoteEnginesScanning = True Then
                        xchangeParameter.manageRemoteEnginesScanning = False
                    End If

                    If F_CA.SelectedAddons.manageHyperDetect = True Then
                        xchangeParameter.manageHyperDetect = True
                    ElseIf F_CA.GZLicenseInformation.result.manageHyperDetect = True Then
                        xchangeParameter.manageHyperDetect = False
                    End If

                    If F_CA.SelectedAddons.manageSandboxAnalyzer = True Then
                        xchangeParameter.manageSandboxAnalyzer = True
                    ElseIf F_CA.GZLicenseInformation.result.manageSandboxAnalyzer = True Then
                        xchangeParameter.manageSandboxAnalyzer = False
                    End If

                    If F_CA.SelectedAddons.managePatchManagement = True Then
                        xchangeParameter.managePatchManagement = True
                    ElseIf F_CA.GZLicenseInformation.result.managePatchManagement = True Then
                        xchangeParameter.managePatchManagement = False
                    End If

                    If F_CA.SelectedAddons.manageEventCorrelator = True Then
                        xchangeParameter.manageEventCorrelator = True
                    ElseIf F_CA.GZLicenseInformation.result.manageEventCorrelator = True Then
                        xchangeParameter.manageEventCorrelator = False
                    End If

                    If F_CA.SelectedAddons.manageEmailSecurity = True Then
                        xchangeParameter.manageEmailSecurity = True
                    ElseIf F_CA.GZLicenseInformation.result.manageEmailSecurity = True Then
                        xchangeParameter.manageEmailSecurity = False
                    End If
            End Select
            Dim xresult As BridaTix_API_Response_setMonthlySubscription = BridaTix_API.setMonthlySubscription(_ACCESSURL, _APIKEY, xchangeParameter)

            ' Rule mappings are written when Event Correlator was enabled above or the type is
            ' EDR. Otherwise every mapping for the client is deleted.
            If xchangeParameter.manageEventCorrelator = True OrElse F_CA.ProductType = ProductTypes.EDR Then
                SSM.SetWaitFormDescription("Validating EDR Rules")
                ' Each detection rule is upserted with its selected state, so a rule that is
                ' already mapped has its enabled flag updated rather than gaining a second row.
                For Each row As DataRow In F_CA.ucRuleSelect.dtDetectionRules.Rows
                    Dim params As New List(Of IQueryParameter) From {
                        New QueryParameter With {.Name = "@ruleId", .Data = row("id")},
                        New QueryParameter With {.Name = "@clientId", .Data = BridaTix_ClientID},
                        New QueryParameter With {.Name = "@enabled", .Data = row("selected")}
                    }
                    Dim query = New ParameterizedQuery3() With {
                        .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr_mappings` (`ruleId`, `clientId`, `enabled`) VALUES (@ruleId, @clientId, @enabled) ON DUPLICATE KEY UPDATE `enabled` = VALUES(enabled)",
                        .Parameters = params
                    }
                    objHost.ParameterizedQuery(query)
                Next
                ' Exclusion rules go into the same mapping table with the same statement, keyed
                ' the same way.
                For Each row As DataRow In F_CA.ucRuleSelect.dtExclusionRules.Rows
                    Dim params As New List(Of IQueryParameter) From {
                        New QueryParameter With {.Name = "@ruleId", .Data = row("id")},
                        New QueryParameter With {.Name = "@clientId", .Data = BridaTix_ClientID},
                        New QueryParameter With {.Name = "@enabled", .Data = row("selected")}
                    }
                    Dim query = New ParameterizedQuery3() With {
                        .Query = "INSERT INTO `plugin_ixrotix_gz_rules_edr_mappings` (`ruleId`, `clientId`, `enabled`) VALUES (@ruleId, @clientId, @enabled) ON DUPLICATE KEY UPDATE `enabled` = VALUES(enabled)",
                        .Parameters = params
                    }
                    objHost.ParameterizedQuery(query)
                Next
                customRulesCRUD(objHost, _ACCESSURL, _APIKEY, BridaTix_ClientID, 0, Nothing)
            Else
                setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_rules_edr_mappings` WHERE `clientId` = @clientId", New List(Of IQueryParameter) From {
                                New QueryParameter() With {.Name = "@clientId", .Data = BridaTix_ClientID}
                            })
            End If
            SSM.SetWaitFormDescription("Finishing up")
            Dim db_json As String = Nothing
            ' Only a custom package stores its JSON, encrypted with AesEncrypt. Any other type
            ' stores a null PackageSettings, which replaces earlier settings through the upsert
            ' below.
            If F_CA.ConfigureTypes = ConfigureTypes.UseCustomPackage Then
                db_json = AesEncrypt(objHost, F_CA.DeploymentPackageJSON)
            Else
                db_json = Nothing
            End If
            Dim MParams As New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@ClientID", .Data = BridaTix_ClientID},
                New QueryParameter() With {.Name = "@PackageSettings", .Data = db_json}
            }
            ' The upsert keeps one mapping row per ClientID and refreshes LastUpdated on each
            ' save.
            setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_clientmapping` (`ClientID`, `PackageSettings`, `LastUpdated`) VALUES (@ClientID, @PackageSettings, NOW()) ON DUPLICATE KEY UPDATE `PackageSettings` = VALUES(`PackageSettings`), `LastUpdated` = VALUES(`LastUpdated`)", MParams)
            SSM.SetWaitFormDescription("Creating Deployment Package(s)")
            ' This runs last, after the remote packages and local deployment rows for the client
            ' have been removed.
            createMissingDeploymentPackage(objHost, _ACCESSURL, _APIKEY, BridaTix_ClientID, gzcompanyId)
        End If
        ' Dispose runs after either path completes.
        F_CA.Dispose()
    End Sub
End Class
