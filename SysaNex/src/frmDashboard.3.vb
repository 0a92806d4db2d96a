' Handles the dashboard form's startup, its tab navigation, and which menu items are enabled, and
' saves the plugin settings. On load, plugin issue detection runs and its result goes into
' bIssuesDetectedResult. That result, together with the bValidatedAPI and bValidatedCallbackURL
' flags, controls what ActivateMenuItems and SetPluginState enable. ShowTab checks changeList
' before switching screens, because that list holds unsaved edits. saveSettings validates the
' callback URL, pushes callback and tenant changes to the remote services, and upserts the
' encrypted settings rows. It then clears changeList and reloads through LoadSettings.
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTab
Imports SysaNex.BridaTix_Schemas
Imports System.Collections.Generic

Partial Public Class frmDashboard
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Issue detection must run before ActivateMenuItems, because that method reads
	''' bIssuesDetectedResult. When issues are found, settings are not loaded and the Plugin Status
	''' link gets focus. Any exception is logged with its stack trace and shown to the user. The
	''' final debug line is written whether or not an exception occurred.
	''' </summary>
	Private Sub frmDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			Icon = My.Resources.favicon
			' With the headers hidden, the user cannot pick tab pages directly, so pages change
			' only through code such as ShowTab.
			XTC.ShowTabHeader = DefaultBoolean.False
			TE_Callback_Url.EditValue = _callbackService.GetCallbackUrl()

			bIssuesDetectedResult = DetectPluginIssues(objHost)

			Dim assemblyVersion As New Version(Reflection.Assembly.GetExecutingAssembly.GetName().Version.ToString())
			BSI_InstalledVersion.Caption = "Ixrotix BridaTix Integration Version " & assemblyVersion.ToString()

			If bIssuesDetectedResult.HasIssues Then
				' Set focus in menu -> Plugin Status
				NBG_Other.SelectedLink = NBI_PluginStatus.Links(0)
				ActivateMenuItems()

			Else
				LoadSettings()
				NBG_Config.SelectedLink = NBI_PluginConfig.Links(0)
			End If
		Catch ex As Exception
			LogEvent("DEBUG: " & ex.Message & ex.StackTrace)
			Using New CenteredMessageBoxForm(Me)
				MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
			End Using
		End Try

		LogEvent("DEBUG-ALL: frmDashboard_Load finished ")
	End Sub

	''' <summary>
	''' The order of construction matters. AutoDeploymentService needs _packagesService, and
	''' ClientMappingsService needs the product type, audit and takeover services, so those must
	''' already exist. _ACCESSURL and _APIKEY should be set before this is called, because several
	''' constructors take them.
	''' </summary>
	Private Sub InitializeServices()
		_packagesService = New PackagesService(objHost, _ACCESSURL, _APIKEY)
		_productTypeService = New ProductTypeService(objHost)
		_auditInfoService = New AuditInfoService(objHost)
		_clientSubscriptionsService = New ClientSubscriptionsService(objHost)
		_clientEventsService = New ClientEventsService(objHost, _ACCESSURL, _APIKEY)
		_autoDeploymentService = New AutoDeploymentService(_packagesService)
		_autoDeploymentTakeoverService = New AutoDeploymentTakeoverService(objHost)
		_clientMappingsService = New ClientMappingsService(objHost, _ACCESSURL, _APIKEY, _productTypeService, _auditInfoService, _autoDeploymentTakeoverService)
		_packageDefaultsService = New PackageDefaultsService(objHost)
		_inventoryService = New InventoryService(objHost)
		_edrRulesService = New EdrRulesService(objHost, _ACCESSURL, _APIKEY)
	End Sub

	''' <summary>
	''' The caption must match both a navigation link caption and a tab page's Tag string. If the
	''' user answers No to the unsaved-changes prompt, nothing changes. If they answer Yes, the
	''' pending changes are discarded. When no link or tab matches, the current selection stays as
	''' it is.
	''' </summary>
	Private Sub ShowTab(caption As String)
		If changeList.Count > 0 Then
			Using New CenteredMessageBoxForm(Me)

				If MsgBox("You have unsaved changes on this screen, if you proceed these changes will be lost" & vbNewLine & vbNewLine & "Would you like to proceed?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ixrotix BridaTix") = MsgBoxResult.No Then
					Exit Sub
				Else
					With changeList
						.Clear()
					End With
				End If


			End Using
		End If

		For Each myNavBarGroup As NavBarGroup In NBC.Groups
			For Each item As NavBarItemLink In myNavBarGroup.ItemLinks
				If item.Caption = caption Then
					myNavBarGroup.SelectedLink = item
				End If
			Next
		Next

		For Each tp As XtraTabPage In XTC.TabPages
			If TypeOf tp Is XtraTabPage Then
				If tp.Tag IsNot Nothing Then
					If tp.Tag.ToString = caption Then
						XTC.SelectedTabPage = tp
					End If
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' The editor values are copied into _APIKEY and _ACCESSURL first, so later calls use what is
	''' on screen. There are four outcomes. With issues present, the menu is disabled. With the API
	''' not validated, the menu is disabled and a red prompt appears. With the API validated but no
	''' callback, the menu and inventory options are disabled. With both validated, everything is
	''' enabled.
	''' </summary>
	Private Sub ActivateMenuItems()
		_APIKEY = TE_API_KEY.EditValue
		_ACCESSURL = TE_API_ACCESSURL.EditValue

		Try
			If bIssuesDetectedResult.HasIssues Then

				SetPluginState(False)

				' Set focus in menu -> Plugin Status
				NBC.SelectedLink = NBI_PluginStatus.Links(0)
			Else
				If bValidatedAPI Then

					SB_ValidateAPI.Visible = False
					lbl_API_Validation.Text = "API details have been validated."
					lbl_API_Validation.ForeColor = Color.Green
					' The light green colour (192, 255, 192) marks validated fields, and
					' ResetBackColor returns a field to the theme default.
					TE_API_KEY.BackColor = Color.FromArgb(192, 255, 192)
					TE_API_ACCESSURL.BackColor = Color.FromArgb(192, 255, 192)
					TE_PUSH_URL.EditValue = _callbackService.GetCallbackUrl()
					TE_Callback_Url.ResetBackColor()
					If bValidatedCallbackURL Then

						SetPluginState(True)
						PA_InventorySyncOptions.Enabled = True
						lbl_URL_Validation.Text = "Callback URL has been validated."
						lbl_URL_Validation.ForeColor = Color.Green
						TE_Callback_Url.BackColor = Color.FromArgb(192, 255, 192)
						' Once the callback URL is validated, the push URL editor is locked.
						TE_PUSH_URL.Enabled = False

					Else

						SetPluginState(False)
						PA_InventorySyncOptions.Enabled = False
						lbl_URL_Validation.Text = "A publicly accessible callback URL that must accept inbound connections is mandatory."
						lbl_API_Validation.Text = "API details have been validated."
						lbl_API_Validation.ForeColor = Color.Green
						SB_ValidateAPI.Visible = False
						lbl_URL_Validation.ForeColor = Color.Red
					End If
				Else

					SetPluginState(False)
					PA_InventorySyncOptions.Enabled = False

					TE_API_KEY.ResetBackColor()
					TE_API_ACCESSURL.ResetBackColor()
					lbl_API_Validation.Text = "API details are required to continue."
					lbl_API_Validation.ForeColor = Color.Red

				End If
			End If

		Catch ex As Exception
			Using New CenteredMessageBoxForm(Me)
				MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
			End Using
		End Try
	End Sub

	''' <summary>
	''' The items listed first simply follow state. The Manage items also require the CWManage
	''' plugin to be both installed and enabled, plus a further registration or integration check.
	''' For example, with state True and the plugin installed but disabled, NBI_ManageSettings ends
	''' up False. The visibility of the panels and of computer events depends only on endpoint
	''' management, not on state.
	''' </summary>
	Private Sub SetPluginState(state As Boolean)
		' Tenant
		NBI_PackageDefaults.Enabled = state
		NBI_Alerting.Enabled = state

		' Clients
		NBI_ClientMapping.Enabled = state
		NBI_ClientEvents.Enabled = state
		NBI_ClientAddons.Enabled = state
		NBI_EDR_Rules.Enabled = state

		' Events
		NBI_AutoDeployments.Enabled = state
		NBI_Deployment_Settings.Enabled = state
		NBI_ComputerEvents.Enabled = state
		' Deployment

		NBI_Deployment.Enabled = state
		NBI_DeploymentHistory.Enabled = state
		NBI_DeploymentExclusions.Enabled = state

		' Manage settings
		Dim cwManagePluginStatus As CWManagePluginStatusDto = _cwManageService.GetPluginStatus()
		Dim isCWMIntegrationInstalledAndEnabled As Boolean = cwManagePluginStatus.IsEnabled AndAlso cwManagePluginStatus.IsInstalled
		' The If expression yields False when either gate fails, and yields state otherwise.
		NBI_ManageSettings.Enabled = If(Not isCWMIntegrationInstalledAndEnabled OrElse Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost), False, state)
		NBI_ManageMappings.Enabled = If(Not isCWMIntegrationInstalledAndEnabled OrElse Not _isManageIntegrationEnabled(objHost), False, state)

		Dim useEndpointManagement As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)

		NBI_ComputerEvents.Visible = useEndpointManagement

		PanelControlAutomaticDeploymentRetry.Visible = Not useEndpointManagement
		PanelControlComputerDeployment.Visible = useEndpointManagement
		' This line only hides the item. Nothing in this method makes it visible again.
		If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then NBI_ClientEvents.Visible = False
	End Sub

	''' <summary>
	''' Walks the folder tree depth first, one API call per folder. Each returned id is appended to
	''' folderList, and the method then recurses using that id as parentId. A first call with no
	''' parameters passes Nothing to the API. folderList is never cleared here, so repeated walks
	''' accumulate ids. An exception is logged and ends only the current level, while the parent
	''' levels continue with their remaining siblings.
	''' </summary>
	Private Sub getBDFolders(Optional ByVal getCompanyFoldersList_Params As getCompanyFoldersList_Params = Nothing)
		Try
			LogEvent("DEBUG-ALL: START getBDFolders")
			Dim res As BridaTix_API_Response_getCompanyFoldersList
			res = BridaTix_API.getCompanyFolderList(_ACCESSURL, _APIKEY, getCompanyFoldersList_Params)
			If res.result IsNot Nothing Then
				If Not res.result.Count = 0 Then
					For Each el As getCompanyFoldersList_Result In res.result
						folderList.Add(el.id)
						getCompanyFoldersList_Params = New getCompanyFoldersList_Params With {.parentId = el.id}
						getBDFolders(getCompanyFoldersList_Params)
					Next
				End If
			End If

		Catch ex As Exception
			LogEvent("DEBUG: " & ex.Message)
		Finally
			LogEvent("DEBUG-ALL: FINISH getBDFolders")
		End Try
	End Sub

	Private Sub saveSettings()
		Try
			If Not bValidatedAPI Then
				Using New CenteredMessageBoxForm(Me)
					MsgBox(String.Format("API Details must be validated before continuing!{0}", Environment.NewLine), MsgBoxStyle.Critical, "Ixrotix BridaTix")
				End Using
				Exit Sub
			End If

			' The auth server URL is read up front because UpdateCallbackUrl needs it later.
			Dim authHost As Object = _getAuthServerUrl(objHost)

			Dim validateCallbackUrlResult = _callbackService.ValidateCallbackUrl(TE_Callback_Url.EditValue)
			' A non-empty error message marks the field and clears the callback flag.
			' ActivateMenuItems then disables the menu, and the method returns before anything is
			' stored.
			If Not String.IsNullOrWhiteSpace(validateCallbackUrlResult.ErrorMessage) Then
				TE_Callback_Url.BackColor = Color.LavenderBlush
				lbl_URL_Validation.Text = validateCallbackUrlResult.ErrorMessage
				lbl_URL_Validation.ForeColor = Color.Red
				bValidatedCallbackURL = False
				ActivateMenuItems()
				Using New CenteredMessageBoxForm(Me)
					MsgBox(validateCallbackUrlResult.ErrorMessage, MsgBoxStyle.Critical, "Ixrotix BridaTix")
				End Using
				Exit Sub
			End If

			bValidatedCallbackURL = validateCallbackUrlResult.IsValid

			' When the stored settings already say the API is validated, the tenant update is sent
			' first. If it fails, the whole save is abandoned.
			If _getAPIValidated(objHost) Then
				Try
					UpdateRMMITenant(TE_API_KEY.EditValue, TE_API_ACCESSURL.EditValue)
				Catch ex As Exception
					LogEvent("DEBUG: Error at saving plugin settings")
					MsgBox("Plugin settings could not be saved!", MsgBoxStyle.Critical, "Ixrotix BridaTix")
					Return
				End Try
			End If

			If validateCallbackUrlResult.HasChanged Then

				If IntegrationStatusService.GetRmmUnificationRegistrationStatus(objHost) <> IntegrationStatus.Uninstalled Then
					' This runs only when registration status is anything other than Uninstalled.
					' The last argument is True only when HasChanged equals
					' UpdatePushEventHost.Dirty.
					_callbackService.UpdateCallbackUrl(validateCallbackUrlResult.CallbackUrlHost, authHost, TE_API_KEY.EditValue, TE_API_ACCESSURL.EditValue, validateCallbackUrlResult.HasChanged = UpdatePushEventHost.Dirty)
					_alertsConfigurationService.ReconfigureCallbackUrl($"{TE_Callback_Url.EditValue}?PluginID=76456&PluginData=PushEvent")
				End If

			End If


			' This runs only when a stored key exists and differs from the edited key. The push
			' event settings are sent using the current _APIKEY, before _APIKEY is replaced with
			' the new value.
			Dim val As Object = _getAPIKEY(objHost)
			If val IsNot Nothing AndAlso Not val = TE_API_KEY.EditValue AndAlso Not val.Equals(Nothing) Then
				If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
					Dim apiUrl = $"{TE_Callback_Url.EditValue}?PluginID=76456&PluginData=PushEvent"
					Dim pushEventSettings = New setPushEventSettings_Params With {
				.status = 0
				}

					Dim serviceSettings = New PushEventSettings_ServiceSettings()
					With serviceSettings
						' Each call generates a fresh random 32-character bearer token, so the
						' authorization value differs on every registration.
						.authorization = $"Bearer {GenerateRandomString(32)}"
						.requireValidSslCertificate = True
						.url = apiUrl
					End With
					With pushEventSettings
						.serviceSettings = serviceSettings
						.subscribeToEventTypes = New PushEventSettings_SubscribeToEventTypes()
					End With

					Dim pushEventsData As BridaTix_API_Response_setPushEventSettings = BridaTix_API.setPushEventSettings(_ACCESSURL, _APIKEY, pushEventSettings)

				End If

				_APIKEY = TE_API_KEY.EditValue

				SaveAlertSettings()

			End If

			' The key and access URL are always encrypted. APIVALIDATED is encrypted only when its
			' value is "True"; otherwise the plain string "False" is stored.
			Dim sKey As String = AesEncrypt(objHost, TE_API_KEY.EditValue)
			Dim sAccessUrl As String = AesEncrypt(objHost, TE_API_ACCESSURL.EditValue)
			Dim sValidated As String = "False"


			If bValidatedAPI Then
				sValidated = "True"
				sValidated = AesEncrypt(objHost, sValidated)
			End If

			Dim queryParameters As New List(Of LabTech.Interfaces.IQueryParameter) From {
				New LabTech.Interfaces.QueryParameter() With {.Name = "@APIKEY", .Data = sKey},
				New LabTech.Interfaces.QueryParameter() With {.Name = "@APIVALIDATED", .Data = sValidated},
				New LabTech.Interfaces.QueryParameter() With {.Name = "@APIACCESSURL", .Data = sAccessUrl},
				New LabTech.Interfaces.QueryParameter() With {.Name = "@CallbackUrl", .Data = CStr(TE_Callback_Url.EditValue)},
				New LabTech.Interfaces.QueryParameter() With {.Name = "@CallbackUrlValidated", .Data = CStr(bValidatedCallbackURL)}
			}

			' The statement is a multi-row upsert. Rows for empty editors are left out, so their
			' previously stored values survive. The two validation rows are always written.
			' Example: with an empty callback URL, four rows are written, and the unused
			' @CallbackUrl parameter is still passed.
			Dim sql As New Text.StringBuilder("INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES")

			Dim sqlArray As New ArrayList()


			If Not TE_API_KEY.EditValue = Nothing Then
				sqlArray.Add(" ('APIKEY', @APIKEY)")
			End If

			If Not TE_API_ACCESSURL.EditValue = Nothing Then
				sqlArray.Add(" ('APIACCESSURL', @APIACCESSURL)")
			End If

			sqlArray.Add(" ('APIVALIDATED', @APIVALIDATED)")

			If Not TE_Callback_Url.EditValue = Nothing Then
				sqlArray.Add(" ('CallbackUrl', @CallbackUrl)")
			End If

			sqlArray.Add(" ('CallbackUrlValidated', @CallbackUrlValidated)")


			' The ArrayList is converted to String() so that String.Join can combine the row
			' fragments.
			Dim strings = DirectCast(sqlArray.ToArray(GetType(String)), String())

			sql.Append(String.Join(",", strings))
			' For rows whose key already exists, the stored value is overwritten with the new
			' value.
			sql.Append(" ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)")

			Dim pquery As New LabTech.Interfaces.ParameterizedQuery3() With {
				.Query = sql.ToString(),
				.Parameters = New List(Of LabTech.Interfaces.IQueryParameter)(queryParameters)
			}

			objHost.ParameterizedNonQuery(pquery)

			' Reset change list
			changeList.Clear()

			auditFunctions.AuditUpdatePluginSettings(objHost, "Updated Plugin Settings")

			' First-time registration happens when the callback URL is valid but RMM unification
			' is not yet active. Failures here are only logged, and the settings already written
			' stay saved.
			If bValidatedCallbackURL AndAlso Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
				Try
					Dim pushConnectWiseDataService As New PushConnectWiseDataService(objHost)
					pushConnectWiseDataService.RegisterTenant(IntegrationStatus.Active)
					Dim queryParameters2 As New List(Of LabTech.Interfaces.IQueryParameter) From {
					New LabTech.Interfaces.QueryParameter("@integrationStatus", Convert.ToInt32(IntegrationStatus.Active))
				}
					SetSQLValue(objHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('RmmUnificationRegistrationStatus', @integrationStatus)", queryParameters2)

					' Check for connectWise inventory updates
					pushConnectWiseDataService.CheckForInventoryUpdates()
				Catch ex As Exception
					LogEvent($"DEBUG: Error on RMMI registration, {ex.Message}")
				End Try
			End If

			' The form is reloaded so it reflects the stored values and the updated validation
			' flags.
			LoadSettings()

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
		End Try

	End Sub

	''' <summary>
	''' Does nothing unless RMM unification registration is active. The prefix is validated only
	''' when it is non-empty; otherwise it is sent as Nothing. If any radio group has no selection,
	''' SelectedIndex is -1 and ElementAt throws. saveSettings catches that exception and aborts.
	''' </summary>
	Private Sub UpdateRMMITenant(gzApiKey As String, gzApiUrl As String)
		If Not IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
			Return
		End If

		Dim prefix = If(Len(TE_Prefix.EditValue) > 0, ValidatePrefix(TE_Prefix.EditValue), Nothing)

		Dim tenant As New TenantForUpdateDto With {
			.GzApiKey = gzApiKey,
			.GzServerAddress = gzApiUrl,
			.SynchronizeInventorySettings = New SynchronizeInventorySettingsDto With {
				.UsePrefixForGenesisMode = CInt(RG_UsePrefixForCreationMode.SelectedIndex),
				.UsePrefixForGenesis = CE_UsePrefixForCreation.Checked,
				.UsePrefixForTakeover = CE_UsePrefixForAssociation.Checked,
				.Prefix = prefix,
				.EligibleForUpgradeAuto = CBool(RG_PrefixBasedAssociationMissing.Properties.Items.ElementAt(RG_PrefixBasedAssociationMissing.SelectedIndex).Value),
				.MissingAssociationFoundAuto = CBool(RG_AssociationMissing.Properties.Items.ElementAt(RG_AssociationMissing.SelectedIndex).Value),
				.DestinationDeletedAuto = CBool(RG_DestinationDeleted.Properties.Items.ElementAt(RG_DestinationDeleted.SelectedIndex).Value),
				.DestinationMovedAuto = CBool(RG_DestinationMoved.Properties.Items.ElementAt(RG_DestinationMoved.SelectedIndex).Value),
				.SynchronizeInventoryMode = CInt(RG_SyncInventoryLevel.Properties.Items.ElementAt(RG_SyncInventoryLevel.SelectedIndex).Value),
				.CreateGroups = CE_CreateGroups.Checked
			}
		}
		LogEvent("DEBUG: Saving plugin settings")
		ClientApiHttpClient.PutRequest(objHost, "/api/tenant", tenant)

		' The audit compares the new inventory settings against tenantConfigurationForSettings. It
		' runs only if the PUT request did not throw.
		auditFunctions.AuditSaveInventorySettings(objHost, tenant.SynchronizeInventorySettings, tenantConfigurationForSettings.SynchronizeInventorySettings)
	End Sub

End Class
