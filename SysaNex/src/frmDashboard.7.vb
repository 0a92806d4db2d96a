' Loads and applies the dashboard's settings and rule data against the host database and the
' remote API. LoadSettings reads encrypted and plain settings rows, fills the form controls and
' flags, and then, when the API is validated, pulls licence data, the default package and push
' event settings. If unified registration is active, it also loads the tenant synchronization
' options through LoadSynchronizationSettings. loadBDCustomerList runs only when that registration
' is inactive and builds the customer lookup from the partner account and its child companies. The
' EDR rule methods keep the mapping and rule tables in step with the remote custom rule calls.
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports LabTech.Interfaces

Partial Public Class frmDashboard

    Inherits DevExpress.XtraEditors.XtraForm

    'Settings

    'Mapping Variables

    Private Sub RefreshEdrRules(clientId As Object)
        ' The inline If makes the condition true for the EDR product type whatever the add-on, and
        ' otherwise defers to the manageEventCorrelator add-on flag. For example, a BEST product
        ' without that add-on takes the Else branch.
        If If(F_CA.ProductType = ProductTypes.EDR, True, F_CA.SelectedAddons.manageEventCorrelator) Then
            SSM.SetWaitFormDescription("Validating EDR Rules")
            ' Passes the detection and exclusion tables currently held by the rule selection
            ' control, so those tables must already reflect the user's choices.
            _edrRulesService.WriteEdrRules(clientId, F_CA.ucRuleSelect.dtDetectionRules, F_CA.ucRuleSelect.dtExclusionRules, Nothing)
        Else
            ' When neither condition holds, every EDR rule mapping row for this client is removed,
            ' whatever rule it refers to.
            setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_rules_edr_mappings` WHERE `clientId` = @clientId",
                        New List(Of IQueryParameter) From {
                            New QueryParameter() With {.Name = "@clientId", .Data = clientId}
                        })
        End If
    End Sub

    Private Sub DeleteEDRCustomRule()
        Try
            ' Only the first selected grid row is used; with no selection the index throws and the
            ' Catch below reports it.
            Dim ruleId = UC_RULES_EDR.GV_Rules_EDR.GetRowCellValue(UC_RULES_EDR.GV_Rules_EDR.GetSelectedRows()(0), "ruleId")

            ' This single-parameter list is reused by the name lookup, the client query and both
            ' final deletes.
            Dim parameter = New List(Of IQueryParameter) From {
                                        New QueryParameter() With {.Name = "@ruleId", .Data = ruleId}
                                    }

            ' The name is read before any row is deleted because the audit entry at the end needs
            ' it.
            Dim ruleName = getSQLValue(objHost, "SELECT `name` FROM `plugin_ixrotix_gz_rules_edr` WHERE ruleId = @ruleId", parameter)

            Dim query As New ParameterizedQuery With {
                    .Query = "SELECT `clientId` FROM `plugin_ixrotix_gz_rules_edr_mappings` WHERE ruleId = @ruleId and `enabled` = 1",
                    .Parameters = parameter
                }
            Dim dt = objHost.ParameterizedQuery(query).Tables(0)

            ' Each client that still has this rule enabled is disabled locally and then passed to
            ' customRulesCRUD, before the rows are removed.
            For Each row As DataRow In dt.Rows
                Dim strClientId = row("clientId")

                Dim parameters = New List(Of IQueryParameter)() From {
                    New QueryParameter() With {.Name = "@ruleId", .Data = ruleId},
                    New QueryParameter() With {.Name = "@clientId", .Data = strClientId}
                }

                Dim strSQL = "UPDATE `plugin_ixrotix_gz_rules_edr_mappings` SET `enabled` = 0 WHERE `ruleId` = @ruleId and `clientId` = @clientId"
                setSQLValue(objHost, strSQL, parameters)
                customRulesCRUD(objHost, _ACCESSURL, _APIKEY, strClientId, ruleId, Nothing)
            Next

            ' Mappings are deleted before the rule row itself, including disabled mappings that
            ' the loop did not visit.
            setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_rules_edr_mappings` WHERE ruleId = @ruleId", parameter)
            setSQLValue(objHost, "DELETE FROM `plugin_ixrotix_gz_rules_edr` WHERE ruleId = @ruleId", parameter)
            AuditDeleteCustomRuleEDR(objHost, ruleName)
        Catch ex As Exception
            ' A failure at any step stops the remaining steps, and statements already run are not
            ' undone here; the message is logged and shown.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' Held False while controls are filled and set True only at the very end, so it stays
            ' False if any step throws.
            bLoadSettingsComplete = False
            Dim sbSettings As New StringBuilder
            ' The IN list names seven settings. The name comparisons below ignore case, so the
            ' stored casing of each name does not matter.
            sbSettings.Append("SELECT `Name`, `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` IN (")
            sbSettings.Append("'APIKEY',")
            sbSettings.Append("'APIACCESSURL',")
            sbSettings.Append("'APIVALIDATED',")
            sbSettings.Append("'DEFAULTPACKAGE',")
            sbSettings.Append("'KEEPEVENTHISTORY',")
            sbSettings.Append("'CallbackUrl',")
            sbSettings.Append("'CallbackUrlValidated'")
            sbSettings.Append(")")

            Dim query As New ParameterizedQuery3 With {
                    .Query = sbSettings.ToString()
                }
            Dim dsSettings As DataSet = objHost.ParameterizedQuery(query)
            For Each drRow As DataRow In dsSettings.Tables(0).Rows
                ' Rows with a NULL value are skipped entirely, leaving the matching control or
                ' flag at its prior value.
                If IsDBNull(drRow("value")) = False Then
                    If String.Compare(drRow("name"), "APIKEY", True) = 0 Then
                        TE_API_KEY.EditValue = AesDecrypt(objHost, drRow("value"))
                    End If
                    If String.Compare(drRow("name"), "APIACCESSURL", True) = 0 Then
                        TE_API_ACCESSURL.EditValue = AesDecrypt(objHost, drRow("Value"))
                    End If
                    If String.Compare(drRow("name"), "APIVALIDATED", True) = 0 Then
                        ' The validated flag is set only when the stored text is longer than one
                        ' character and decrypts to something CBool reads as True. It is never
                        ' cleared here.
                        If drRow("value").length > 1 Then
                            If AesDecrypt(objHost, drRow("value")) IsNot Nothing Then
                                If CBool(AesDecrypt(objHost, drRow("value"))) = True Then
                                    bValidatedAPI = True
                                End If
                            End If
                        End If
                    End If
                    ' Matches the DEFAULTPACKAGE row through the case-insensitive compare; the
                    ' decrypted JSON is kept for loadDefaultPackage below.
                    If String.Compare(drRow("name"), "defaultPackage", True) = 0 Then
                        defaultPackageJSON = AesDecrypt(objHost, drRow("value"))
                    End If
                    If String.Compare(drRow("name"), "KEEPEVENTHISTORY", True) = 0 Then
                        If IsDBNull(drRow("value")) = False Then
                            Me.SE_KEEP_HISTORY_DAYS.EditValue = drRow("value")
                        Else
                            Me.SE_KEEP_HISTORY_DAYS.EditValue = 30
                        End If
                    End If
                    ' The callback settings are stored unencrypted and used as read.
                    If String.Compare(drRow("name"), "CallbackUrl", True) = 0 Then
                        TE_Callback_Url.EditValue = drRow("value")
                    End If
                    If String.Compare(drRow("name"), "CallbackUrlValidated", True) = 0 Then
                        If drRow("value").length > 1 AndAlso drRow("value") IsNot Nothing AndAlso drRow("value") = True Then
                            bValidatedCallbackURL = True
                        End If
                    End If
                End If
            Next

            ' Runs after all rows are read, so the menu state and services see the loaded key, URL
            ' and validation flags.
            ActivateMenuItems()
            InitializeServices()

            If bValidatedAPI Then
                mspLicenseInfo = getLicenseInfo(_ACCESSURL, _APIKEY, Nothing)
                ' On a licence error the validated flag is reset and the menu refreshed to match.
                ' The package, push event and synchronization loading below still run.
                If mspLicenseInfo.error IsNot Nothing Then
                    LogEvent("DEBUG: Error loading licence: " & mspLicenseInfo.error.data.details, False, Nothing)
                    bValidatedAPI = False
                    ActivateMenuItems()
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("Error loading licence: " & mspLicenseInfo.error.data.details)
                    End Using
                End If
                loadDefaultPackage(defaultPackageJSON)
                loadPushEventSettings() 'PUSH EVENTS
                ' Registration status decides whether the inventory sync panel and the client
                ' events item are shown; otherwise LabelControl12 is shown in their place.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    Me.PA_InventorySyncOptions.Visible = True
                    LoadSynchronizationSettings()
                    NBI_ClientEvents.Visible = True
                    LabelControl12.Visible = False
                Else
                    Me.PA_InventorySyncOptions.Visible = False
                    NBI_ClientEvents.Visible = False
                    LabelControl12.Visible = True
                End If
            Else
                Me.PA_InventorySyncOptions.Visible = False
            End If

            ' Cleared after the controls are filled, so changeList starts empty for the session.
            changeList.Clear()
            BBI_SaveSettings.Visibility = BarItemVisibility.Always
            BBI_AdvancedSettings.Visibility = BarItemVisibility.Always

            Dim dtProductType As New DataTable
            dtProductType.Columns.Add("ProductID", GetType(Integer))
            dtProductType.Columns.Add("Product", GetType(String))

            dtProductType.Rows.Add(ProductTypes.BEST, "Endpoint Security")
            dtProductType.Rows.Add(ProductTypes.EDR, "Ixrotix EDR")

            lueProductType.Properties.DataSource = dtProductType
            lueProductType.Properties.DisplayMember = "Product"
            lueProductType.Properties.ValueMember = "ProductID"
            ' Caps the drop-down height at ten rows; with the two products added here it shows
            ' two.
            If dtProductType.Rows.Count < 10 Then
                lueProductType.Properties.DropDownRows = dtProductType.Rows.Count
            Else
                lueProductType.Properties.DropDownRows = 10
            End If
            ' Defaults to the endpoint security product each time settings load.
            lueProductType.EditValue = ProductTypes.BEST

            bLoadSettingsComplete = True
        Catch ex As Exception

            ' Errors are shown but not logged, and bLoadSettingsComplete stays False.
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub LoadSynchronizationSettings()
        LogEvent("DEBUG-ALL: START LoadSynchronizationSettings", False, Nothing)
        ' Repeats the registration check, so the method returns without a request when called
        ' while registration is inactive.
        If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then Return
        Dim tenantConfiguration As TenantDto
        tenantConfiguration = ClientApiHttpClient.GetRequest(Of TenantDto)(objHost, "/api/tenant", Nothing)
        ' The fetched tenant is stored in the form field tenantConfigurationForSettings as well as
        ' used below.
        tenantConfigurationForSettings = tenantConfiguration
        ' A Nothing prefix selects the first creation mode and disables the prefix controls; the
        ' checkbox values are then left as they were.
        If tenantConfiguration.SynchronizeInventorySettings.Prefix Is Nothing Then
            'This tenant has probably not been registered and therefore prefix has not been initialized yet. 
            'In this case we initialize the radio group to the first value of the group features, disable the group feature and mandatory prefix checkbox
            Me.RG_UsePrefixForCreationMode.SelectedIndex = 0
            Me.RG_UsePrefixForCreationMode.Enabled = False
            Me.CE_UsePrefixForCreation.Enabled = False
            Me.CE_UsePrefixForAssociation.Enabled = False
        Else
            Me.RG_UsePrefixForCreationMode.SelectedIndex = tenantConfiguration.SynchronizeInventorySettings.UsePrefixForGenesisMode
            Me.CE_UsePrefixForCreation.Checked = tenantConfiguration.SynchronizeInventorySettings.UsePrefixForGenesis
            Me.CE_UsePrefixForAssociation.Checked = tenantConfiguration.SynchronizeInventorySettings.UsePrefixForTakeover
        End If
        ' Prefix and group creation are assigned in both branches, a Nothing prefix included.
        Me.TE_Prefix.EditValue = tenantConfiguration.SynchronizeInventorySettings.Prefix
        Me.CE_CreateGroups.Checked = tenantConfiguration.SynchronizeInventorySettings.CreateGroups

        Dim selectedRadio As RadioGroupItem

        ' Each radio group is matched by item value, not position: Single finds the one item whose
        ' Value equals the stored integer, and IndexOf turns it into the index. If the items held
        ' 1, 2, 3 in order and the setting were 3, the index would be 2. A value with no matching
        ' item, or with two, makes Single throw.
        selectedRadio = RG_PrefixBasedAssociationMissing.Properties.Items.Single(Function(x) CInt(x.Value) = tenantConfiguration.SynchronizeInventorySettings.PrefixBasedAssociationMissing)
        RG_PrefixBasedAssociationMissing.SelectedIndex = RG_PrefixBasedAssociationMissing.Properties.Items.IndexOf(selectedRadio)

        selectedRadio = RG_AssociationMissing.Properties.Items.Single(Function(x) CInt(x.Value) = tenantConfiguration.SynchronizeInventorySettings.AssociationMissing)
        RG_AssociationMissing.SelectedIndex = RG_AssociationMissing.Properties.Items.IndexOf(selectedRadio)

        selectedRadio = RG_DestinationDeleted.Properties.Items.Single(Function(x) CInt(x.Value) = tenantConfiguration.SynchronizeInventorySettings.DestinationDeleted)
        RG_DestinationDeleted.SelectedIndex = RG_DestinationDeleted.Properties.Items.IndexOf(selectedRadio)

        selectedRadio = RG_DestinationMoved.Properties.Items.Single(Function(x) CInt(x.Value) = tenantConfiguration.SynchronizeInventorySettings.DestinationMoved)
        RG_DestinationMoved.SelectedIndex = RG_DestinationMoved.Properties.Items.IndexOf(selectedRadio)

        selectedRadio = RG_SyncInventoryLevel.Properties.Items.Single(Function(x) CInt(x.Value) = tenantConfiguration.SynchronizeInventorySettings.SyncLevel)
        RG_SyncInventoryLevel.SelectedIndex = RG_SyncInventoryLevel.Properties.Items.IndexOf(selectedRadio)
    End Sub

    Private Sub loadBDCustomerList()
        Try
            ' Runs only when unified registration is inactive, the opposite of
            ' LoadSynchronizationSettings. On this early Return the Finally still logs FINISH
            ' without a START entry.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then Return
            LogEvent("DEBUG-ALL: START loadBDCustomerList", False, Nothing)
            ' folderList is rebuilt on each call and seeded with the partner account id, so that
            ' account's own companies are requested too.
            folderList.Clear()

            Dim account As BridaTix_API_Response_getCompanyDetails = getCompanyDetails(_ACCESSURL, _APIKEY, Nothing)
            folderList.Add(account.result.id)

            Dim dtCustomers As New DataTable
            dtCustomers.Columns.Add("BDCustomerID", GetType(String))
            dtCustomers.Columns.Add("BDCustomerName", GetType(String))
            ' The three negative ids are fixed choices placed ahead of real customers; ids are
            ' strings so they share a column with the API ids.
            dtCustomers.Rows.Add("-1", "Not Selected")
            dtCustomers.Rows.Add("-2", "- Create Customer Record-")
            dtCustomers.Rows.Add("-3", "- Ignore Customer -")
            dtCustomers.Rows.Add(account.result.id, account.result.name & " [Partner Account]")

            getBDFolders(Nothing)

            ' Iterates folderList as it stands after getBDFolders. Each id is used as parentId,
            ' and responses with no result are skipped.
            For Each i In folderList
                Dim param As New getCompaniesList_Params With {.parentId = i}
                Dim response As BridaTix_API_Response_getCompaniesList = getCompaniesList(_ACCESSURL, _APIKEY, param)
                If response.result IsNot Nothing Then
                    For Each Row In response.result
                        dtCustomers.Rows.Add(Row.id, Row.name)
                    Next
                End If
            Next

            ' Binds the table to the repository lookup, showing the name and storing the id.
            rep_lue_BDCustomers.DataSource = dtCustomers
            rep_lue_BDCustomers.DisplayMember = "BDCustomerName"
            rep_lue_BDCustomers.ValueMember = "BDCustomerID"
        Catch ex As Exception
            ' Failures are only logged, so the lookup keeps whatever data source it had before.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH loadBDCustomerList", False, Nothing)
        End Try
    End Sub
End Class
