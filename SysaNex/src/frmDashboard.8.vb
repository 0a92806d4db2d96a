' Loads settings into the dashboard form's controls and saves the deployment settings back. The
' settings cover push-event subscriptions with their per-event-type alert flags, default
' install-package options, the client and computer event grids, and deployment options. The load
' methods take their data from a remote API response, from stored rows read through getSQLValue,
' and from injected services. They copy those values into DevExpress checkboxes, lookups, spin
' edits, track bars and grids. SaveDeploymentSettings goes the other way: it reads radio groups
' into a DTO and sends it as a PATCH request. Each method catches and logs its own exceptions, so
' a failure leaves the form partly filled instead of reaching the caller.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Net
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports SysaNex.BridaTix_API
Imports SysaNex.BridaTix_API_ExpandedJSON
Imports SysaNex.Integration.Controllers.Companies.Containers
Imports SysaNex.Integration.Models.Configurations
Imports SysaNex.Integration.Models.Companies
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports SysaNex.Integration.Models.AlertsConfiguration
Imports SysaNex.Integration.Models.TicketCategory
Imports SysaNex.Integration.Models.CoreConfiguration
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraGrid.Columns
Imports System.Dynamic

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the push-subscription checkboxes from the API, then the alert checkboxes from stored
    ''' per-type flags, then the severity thresholds from the alerts configuration service. The
    ''' threshold step also runs when the API reports that settings are unset or that access is
    ''' denied. It is skipped only when the method exits early on an unrecognised error or an
    ''' exception is thrown.
    ''' </summary>
    Sub loadPushEventSettings()
        Try
            Functions.LogEvent("DEBUG-ALL: START loadPushEventSettings", False)
            ' The flag is set to True before the API call and is not changed again here, so it
            ' stays True even when the response carries an error.
            bGZAPIAccessPUSH = True

            ' Uses the shared access URL and API key. The response carries either an error with
            ' details text or a result; the code below checks error first and reads result only
            ' when error is Nothing.
            Dim response_getPushEventSettings As BridaTix_API_Response_getPushEventSettings = getPushEventSettings(_ACCESSURL, _APIKEY)

            If Not response_getPushEventSettings.error Is Nothing Then
                ' Errors are told apart only by substring matches on the details text, so a change
                ' in the server's wording sends the case to the final Else branch.
                If response_getPushEventSettings.error.data.details.Contains("Settings for event push service were not set") Then
                    'pushEventSettings have not been set
                    'nothing more to do here
                ElseIf response_getPushEventSettings.error.data.details.Contains("API Key is not allowed to access the selected API") Then
                    ' When the key may not use this API, both settings panels are hidden and the
                    ' error label is shown. No checkboxes are touched, and control still falls
                    ' through to the threshold loading below.
                    pnlPushSettings.Visible = False
                    pnlAlertSettings.Visible = False
                    lbl_API_PushAccessError.Visible = True
                Else
                    ' Any other API error is logged as a visible event, and Exit Sub skips the
                    ' threshold loading. The Finally block still writes the FINISH log line.
                    Functions.LogEvent("Bridatix API returned the following response when getting Push Settings " & vbNewLine & vbNewLine &
                                       response_getPushEventSettings.error.data.details, True, "Ixrotix BridaTix")
                    Exit Sub
                End If
            End If

            'assign response to locally stored settings

            If response_getPushEventSettings.error Is Nothing Then
                ' Subscriptions are copied only when status equals 1. For any other status the
                ' checkboxes keep their previous state.
                If response_getPushEventSettings.result.status = 1 Then

                    ' Each push checkbox mirrors one subscribeToEventTypes flag. The response
                    ' names do not all match the control suffixes: avc maps to ATC, newIncident to
                    ' EDR, networkSandboxing to SA, antiexploit to AE, networkMonitor to NAD and
                    ' ransomwareMitigation to RW.
                    If response_getPushEventSettings.result.subscribeToEventTypes.av = True Then
                        CE_PUSH_MODULE_AV.Checked = True
                    Else
                        CE_PUSH_MODULE_AV.Checked = False
                    End If

                    ' avc drives the ATC checkbox; the stored alert row for this type is read with
                    ' eventtype 'ATC' further down.
                    If response_getPushEventSettings.result.subscribeToEventTypes.avc = True Then
                        CE_PUSH_MODULE_ATC.Checked = True
                    Else
                        CE_PUSH_MODULE_ATC.Checked = False
                    End If

                    If response_getPushEventSettings.result.subscribeToEventTypes.aph = True Then
                        CE_PUSH_MODULE_APH.Checked = True
                    Else
                        CE_PUSH_MODULE_APH.Checked = False
                    End If

                    ' newIncident drives the EDR checkbox, and the matching alert row uses
                    ' eventtype 'EDR'.
                    If response_getPushEventSettings.result.subscribeToEventTypes.newIncident = True Then
                        CE_PUSH_MODULE_EDR.Checked = True
                    Else
                        CE_PUSH_MODULE_EDR.Checked = False
                    End If

                    If response_getPushEventSettings.result.subscribeToEventTypes.fw = True Then
                        CE_PUSH_MODULE_FW.Checked = True
                    Else
                        CE_PUSH_MODULE_FW.Checked = False
                    End If

                    If response_getPushEventSettings.result.subscribeToEventTypes.hd = True Then
                        CE_PUSH_MODULE_HD.Checked = True
                    Else
                        CE_PUSH_MODULE_HD.Checked = False
                    End If

                    ' networkSandboxing drives the SA checkbox, and the matching alert row uses
                    ' eventtype 'SA'.
                    If response_getPushEventSettings.result.subscribeToEventTypes.networkSandboxing = True Then
                        CE_PUSH_MODULE_SA.Checked = True
                    Else
                        CE_PUSH_MODULE_SA.Checked = False
                    End If

                    If response_getPushEventSettings.result.subscribeToEventTypes.uc = True Then
                        CE_PUSH_MODULE_UC.Checked = True
                    Else
                        CE_PUSH_MODULE_UC.Checked = False
                    End If

                    ' antiexploit maps to AE and its alert row key 'AE'.
                    If response_getPushEventSettings.result.subscribeToEventTypes.antiexploit = True Then
                        CE_PUSH_MODULE_AE.Checked = True
                    Else
                        CE_PUSH_MODULE_AE.Checked = False
                    End If

                    ' networkMonitor maps to NAD and its alert row key 'NAD'.
                    If response_getPushEventSettings.result.subscribeToEventTypes.networkMonitor = True Then
                        CE_PUSH_MODULE_NAD.Checked = True
                    Else
                        CE_PUSH_MODULE_NAD.Checked = False
                    End If

                    ' ransomwareMitigation maps to RW and its alert row key 'RW'.
                    If response_getPushEventSettings.result.subscribeToEventTypes.ransomwareMitigation = True Then
                        CE_PUSH_MODULE_RW.Checked = True
                    Else
                        CE_PUSH_MODULE_RW.Checked = False
                    End If

                    '---
                    Dim _AV As New Globals.EventTypeAlerts
                    ' One flags value per event type. Each is replaced by the stored value read
                    ' just below, so the initial instances only declare the type.
                    Dim _ATC As New Globals.EventTypeAlerts
                    Dim _APH As New Globals.EventTypeAlerts
                    Dim _EDR As New Globals.EventTypeAlerts
                    Dim _FW As New Globals.EventTypeAlerts
                    Dim _UC As New Globals.EventTypeAlerts
                    Dim _AE As New Globals.EventTypeAlerts
                    Dim _NAD As New Globals.EventTypeAlerts
                    Dim _RW As New Globals.EventTypeAlerts
                    Dim _HD As New Globals.EventTypeAlerts
                    Dim _SA As New Globals.EventTypeAlerts

                    ' Each query returns the stored flags for one event type. UNION ALL (SELECT 0)
                    ' supplies 0 when the table has no row for that type, so a missing row reads
                    ' as no alerts selected. The eventtype strings must match the keys stored in
                    ' plugin_ixrotix_gz_alerts.
                    _AV = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'AV' UNION ALL (SELECT 0) LIMIT 1")
                    ' The ATC query must use the same 'ATC' key that is used when the alert flags
                    ' are stored, or this type always reads the fallback 0.
                    _ATC = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'ATC' UNION ALL (SELECT 0) LIMIT 1")
                    _APH = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'APH' UNION ALL (SELECT 0) LIMIT 1")
                    _EDR = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'EDR' UNION ALL (SELECT 0) LIMIT 1")
                    _FW = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'FW' UNION ALL (SELECT 0) LIMIT 1")
                    _UC = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'UC' UNION ALL (SELECT 0) LIMIT 1")
                    _AE = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'AE' UNION ALL (SELECT 0) LIMIT 1")
                    _NAD = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'NAD' UNION ALL (SELECT 0) LIMIT 1")
                    _RW = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'RW' UNION ALL (SELECT 0) LIMIT 1")
                    _HD = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'HD' UNION ALL (SELECT 0) LIMIT 1")
                    _SA = getSQLValue(objHost, "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'SA' UNION ALL (SELECT 0) LIMIT 1")

                    ' Alert checkboxes are updated only for event types the account is subscribed
                    ' to. For an unsubscribed type, both alert boxes keep whatever state they
                    ' already had, so this block has to run after the subscription checks above.
                    With response_getPushEventSettings.result.subscribeToEventTypes
                        If .av = True Then
                            ' Blocked and Current are tested as separate flags, so a stored value
                            ' can check either box, both boxes or neither.
                            If _AV.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_AV_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_AV_BLOCKED.Checked = False
                            End If

                            If _AV.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_AV_CURRENT.Checked = True
                            Else
                                CE_ALERTS_AV_CURRENT.Checked = False
                            End If
                        End If

                        ' The ATC alert boxes follow the avc subscription flag, the same pairing
                        ' used for the push checkbox.
                        If .avc = True Then
                            If _ATC.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_ATC_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_ATC_BLOCKED.Checked = False
                            End If

                            If _ATC.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_ATC_CURRENT.Checked = True
                            Else
                                CE_ALERTS_ATC_CURRENT.Checked = False
                            End If
                        End If

                        If .aph = True Then
                            If _APH.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_APH_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_APH_BLOCKED.Checked = False
                            End If

                            If _APH.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_APH_CURRENT.Checked = True
                            Else
                                CE_ALERTS_APH_CURRENT.Checked = False
                            End If
                        End If

                        ' The EDR alert boxes depend on newIncident, not on a field named edr.
                        If .newIncident = True Then
                            If _EDR.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_EDR_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_EDR_BLOCKED.Checked = False
                            End If

                            If _EDR.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_EDR_CURRENT.Checked = True
                            Else
                                CE_ALERTS_EDR_CURRENT.Checked = False
                            End If
                        End If

                        If .fw = True Then
                            If _FW.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_FW_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_FW_BLOCKED.Checked = False
                            End If

                            If _FW.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_FW_CURRENT.Checked = True
                            Else
                                CE_ALERTS_FW_CURRENT.Checked = False
                            End If
                        End If

                        ' HD is checked here before UC, although its push checkbox came after FW.
                        ' The order has no effect because each block touches only its own
                        ' controls.
                        If .hd = True Then
                            If _HD.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_HD_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_HD_BLOCKED.Checked = False
                            End If

                            If _HD.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_HD_CURRENT.Checked = True
                            Else
                                CE_ALERTS_HD_CURRENT.Checked = False
                            End If
                        End If

                        If .uc = True Then
                            If _UC.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_UC_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_UC_BLOCKED.Checked = False
                            End If

                            If _UC.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_UC_CURRENT.Checked = True
                            Else
                                CE_ALERTS_UC_CURRENT.Checked = False
                            End If
                        End If

                        If .antiexploit = True Then
                            If _AE.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_AE_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_AE_BLOCKED.Checked = False
                            End If

                            If _AE.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_AE_CURRENT.Checked = True
                            Else
                                CE_ALERTS_AE_CURRENT.Checked = False
                            End If
                        End If

                        ' The NAD alert boxes depend on the networkMonitor subscription flag.
                        If .networkMonitor = True Then
                            If _NAD.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_NAD_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_NAD_BLOCKED.Checked = False
                            End If

                            If _NAD.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_NAD_CURRENT.Checked = True
                            Else
                                CE_ALERTS_NAD_CURRENT.Checked = False
                            End If
                        End If

                        If .ransomwareMitigation = True Then
                            If _RW.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_RW_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_RW_BLOCKED.Checked = False
                            End If

                            If _RW.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_RW_CURRENT.Checked = True
                            Else
                                CE_ALERTS_RW_CURRENT.Checked = False
                            End If
                        End If

                        ' The SA alert boxes depend on networkSandboxing and come last, after RW.
                        If .networkSandboxing = True Then
                            If _SA.HasFlag(Globals.EventTypeAlerts.Blocked) Then
                                CE_ALERTS_SA_BLOCKED.Checked = True
                            Else
                                CE_ALERTS_SA_BLOCKED.Checked = False
                            End If

                            If _SA.HasFlag(Globals.EventTypeAlerts.Current) Then
                                CE_ALERTS_SA_CURRENT.Checked = True
                            Else
                                CE_ALERTS_SA_CURRENT.Checked = False
                            End If
                        End If

                    End With
                End If
            End If

            ' The thresholds come from the configuration service, not from the API response. They
            ' load even when the subscription data above was missing or refused.
            Dim categoryThresholdModel = _alertsConfigurationService.GetCategoryThresholdModel()
            ' The range track bar and both spin edits get the same two values, so the three
            ' controls start out in agreement. For example, medium 40 and high 70 set the range 40
            ' to 70, with 40 and 70 in the spin edits.
            rtb_severityThresholds.Value = New DevExpress.XtraEditors.Repository.TrackBarRange(categoryThresholdModel.MediumThreshold, categoryThresholdModel.HighThreshold)
            se_mediumThreshold.Value = categoryThresholdModel.MediumThreshold
            se_highThreshold.Value = categoryThresholdModel.HighThreshold

        Catch ex As Exception
            ' Only the exception message is logged here, without the stack trace, unlike
            ' loadDefaultPackage.
            LogEvent("DEBUG: " & ex.Message)
        Finally
            ' The Finally block runs on the normal path, after Exit Sub and after a caught
            ' exception, so each START log line gets a matching FINISH line.
            Functions.LogEvent("DEBUG-ALL: FINISH loadPushEventSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the package-defaults section of the form. The language lookup is built first, then the
    ''' defaultPackage field is set from one of three sources, then every module, role and setting
    ''' control is copied from it. Because defaultPackage is a shared field and not a local, other
    ''' code in the form can read whichever package was loaded last.
    ''' </summary>
    Private Sub loadDefaultPackage(Optional packageJSON As String = Nothing)
        Try
            'setup language dropdown
            Dim dt_LU_LANGUAGE As New DataTable
            dt_LU_LANGUAGE.Columns.Add("LanguageID", GetType(String))
            dt_LU_LANGUAGE.Columns.Add("Language", GetType(String))
            dt_LU_LANGUAGE.Rows.Add("cz_CZ", "Czech")
            dt_LU_LANGUAGE.Rows.Add("de_DE", "German")
            dt_LU_LANGUAGE.Rows.Add("en_US", "English")
            dt_LU_LANGUAGE.Rows.Add("es_ES", "Spanish")
            dt_LU_LANGUAGE.Rows.Add("fr_FR", "French")
            dt_LU_LANGUAGE.Rows.Add("it_IT", "Italian")
            dt_LU_LANGUAGE.Rows.Add("pl_PL", "Polish")
            dt_LU_LANGUAGE.Rows.Add("pt_BR", "Brazilian")
            dt_LU_LANGUAGE.Rows.Add("ro_RO", "Romanian")
            dt_LU_LANGUAGE.Rows.Add("ru_RU", "Russian")

            lue_Packages_Language.Properties.DataSource = dt_LU_LANGUAGE
            lue_Packages_Language.Properties.DisplayMember = "Language"
            lue_Packages_Language.Properties.ValueMember = "LanguageID"
            ' Shows up to 10 rows without scrolling. With the 10 languages listed, 10 is not less
            ' than 10, so the Else branch sets DropDownRows to 10; with 7 languages it would be 7.
            If dt_LU_LANGUAGE.Rows.Count < 10 Then lue_Packages_Language.Properties.DropDownRows = dt_LU_LANGUAGE.Rows.Count Else lue_Packages_Language.Properties.DropDownRows = 10

            'setup package settings
            LogEvent("DEBUG-ALL: START loadDefaultPackage", False)
            ' Source precedence: an active RMM unification registration uses the service defaults
            ' and ignores packageJSON entirely. Without one, a Nothing or empty string builds a
            ' fresh template, and any other string is deserialized.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                defaultPackage = CType(_packageDefaultsService.GetPackageDefaults(), PackageDetails.Create)
            ElseIf packageJSON Is Nothing OrElse packageJSON = "" Then
                LogEvent("DEBUG: Creating Default Package", False)
                ' The template sets only name, description and language. Every other field keeps
                ' whatever the PackageDetails.Create constructor gives it.
                defaultPackage = New PackageDetails.Create
                With defaultPackage
                    .packageName = "New Package Template"
                    .description = "Template for new Packages"
                    .language = "en_US"
                End With
                LogEvent("DEBUG: Created Default Package", False)
            Else
                LogEvent("DEBUG: Loading Default Package from JSON", False)
                Dim js As New JavaScriptSerializer()
                ' JavaScriptSerializer throws on malformed JSON. The Catch block then logs the
                ' input with the password masked, and the controls below are left unchanged.
                defaultPackage = js.Deserialize(Of PackageDetails.Create)(packageJSON)
            End If

            'Modules
            With defaultPackage
                ' EditValue takes the language code, which is matched against the LanguageID value
                ' member. For example, "de_DE" shows as German.
                lue_Packages_Language.EditValue = defaultPackage.language
                ' Module flags are integers, and only exactly 1 checks a box. A value of 0, or any
                ' other number such as 2, leaves the box unchecked.
                If .modules.antimalware = 1 Then
                    CE_Package_Module_AM.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_AM.CheckState = CheckState.Unchecked
                End If
                If .modules.atc = 1 Then
                    CE_Package_Module_ATC.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_ATC.CheckState = CheckState.Unchecked
                End If

                If .modules.advancedAntiExploit = 1 Then
                    CE_Package_Module_AdvancedAntiExploit.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_AdvancedAntiExploit.CheckState = CheckState.Unchecked
                End If

                If .modules.firewall = 1 Then
                    CE_Package_Module_Firewall.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_Firewall.CheckState = CheckState.Unchecked
                End If

                If .modules.contentControl = 1 Then
                    CE_Package_Module_ContentControl.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_ContentControl.CheckState = CheckState.Unchecked
                End If

                If .modules.networkAttackDefense = 1 Then
                    CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Unchecked
                End If

                If .modules.deviceControl = 1 Then
                    CE_Package_Module_DeviceControl.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_DeviceControl.CheckState = CheckState.Unchecked
                End If

                If .modules.powerUser = 1 Then
                    CE_Package_Module_PowerUser.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_PowerUser.CheckState = CheckState.Unchecked
                End If

                If .modules.encryption = 1 Then
                    CE_Package_Modul_Encryption.CheckState = CheckState.Checked
                Else
                    CE_Package_Modul_Encryption.CheckState = CheckState.Unchecked
                End If

                If .modules.patchManagement = 1 Then
                    CE_Package_Module_PatchManagement.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_PatchManagement.CheckState = CheckState.Unchecked
                End If

                If .modules.edrSensor = 1 Then
                    CE_Package_Module_EDRSensor.CheckState = CheckState.Checked
                Else
                    CE_Package_Module_EDRSensor.CheckState = CheckState.Unchecked
                End If

                'Roles - only 1 role is available
                If .roles.exchange = 1 Then
                    CE_Package_Role_ExchangeProtection.CheckState = CheckState.Checked
                Else
                    CE_Package_Role_ExchangeProtection.CheckState = CheckState.Unchecked
                End If

                ' License-based hiding is skipped when no license result has been loaded. Each
                ' item is only ever set to Never here, so once hidden it stays hidden across later
                ' calls of this method.
                If Not mspLicenseInfo.result Is Nothing Then
                    If mspLicenseInfo.result.manageEncryption = False Then
                        LCI_PackageDefaults_Encryption.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    End If
                    If mspLicenseInfo.result.managePatchManagement = False Then
                        LCI_PackageDefaults_PatchManagement.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    End If
                    ' The EDR sensor item is tied to the manageEventCorrelator license flag, not
                    ' to a flag named after EDR.
                    If mspLicenseInfo.result.manageEventCorrelator = False Then
                        LCI_PackageDefaults_EDRSensor.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    End If
                    If mspLicenseInfo.result.manageExchange = False Then
                        LCI_PackageDefaults_ExchangeProtection.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    End If
                End If

                'General Settings
                CE_Package_Settings_RemoveCompetitors.EditValue = defaultPackage.settings.removeCompetitors
                ' Nothing and an empty string both mean no password: the checkbox is cleared and
                ' both text boxes are emptied. A non-empty password goes into both the password
                ' and confirm boxes, so the pair starts out matching.
                If .settings.uninstallPassword = Nothing OrElse .settings.uninstallPassword.Length = 0 Then
                    CE_Package_Settings_UninstallPassword.CheckState = CheckState.Unchecked
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue = Nothing
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue = Nothing
                Else
                    CE_Package_Settings_UninstallPassword.CheckState = CheckState.Checked
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue = .settings.uninstallPassword
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue = .settings.uninstallPassword
                End If

            End With

        Catch ex As Exception
            ' The full exception text, including the stack trace, is logged before the raw input.
            LogEvent("DEBUG: " & ex.ToString)
            If packageJSON IsNot Nothing Then
                ' Masks the uninstall password before the JSON is logged. The lazy match runs to
                ' the first non-backslash character that is followed by a quote and then a comma
                ' or closing brace, so escaped quotes inside the password are kept in the match.
                ' For example, {"uninstallPassword":"abc","x":1} is logged as
                ' {"uninstallPassword":"<hidden>","x":1}.
                Dim gzApiJsonNoPassword As String = Regex.Replace(packageJSON, """uninstallPassword"":\s*"".*?[^\\](?="",|""})""", """uninstallPassword"":""<hidden>""")
                LogEvent("DEBUG: " & gzApiJsonNoPassword)
            End If
        Finally
            LogEvent("DEBUG-ALL: FINISH loadDefaultPackage", False)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the service's client events to their grid. Here the FINISH line is logged before the
    ''' grid is bound, so a binding failure shows up after the FINISH entry.
    ''' </summary>
    Private Sub loadClientEvents()
        Try
            Dim clientEvents = _clientEventsService.LoadClientEvents()
            LogEvent("DEBUG: FINISH loadClientEvents", False)
            GC_ClientEvents.DataSource = clientEvents

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for computer events. Here the FINISH line is logged only after binding
    ''' succeeds, so a failure while binding leaves no FINISH entry.
    ''' </summary>
    Private Sub LoadComputerEvents()
        Try
            Dim clientEvents = _computerEventsService.LoadComputerEvents()
            GC_ComputerEvents.DataSource = clientEvents
            LogEvent("DEBUG: FINISH loadComputerEvents", False)

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The registration status is read once and decides the last step. The reboot, download-timeout
    ''' and setup-downloader loaders always run, followed by either the endpoint management settings
    ''' or the retry options, never both.
    ''' </summary>
    Private Sub LoadDeploymentSettings()
        Try
            Dim isEpmDeploymentRegistrationActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)

            ' All the loaders share one Try, so an exception in an earlier loader skips every
            ' loader after it.
            LoadAutomaticReboot()
            LoadDownloadTimeout()
            LoadSetupDownloader()
            If isEpmDeploymentRegistrationActive Then
                LoadEndpointManagementSettings()
            Else
                LoadRetryOptions()
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the advanced settings in both modes, and only with an active endpoint management
    ''' registration also sends the tenant configuration.
    ''' </summary>
    Private Sub SaveDeploymentSettings()
        Try

            ' The status is read again rather than reused from load time, so a registration that
            ' changed since the form loaded decides what is saved.
            Dim isEpmDeploymentRegistrationActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)

            ' The status flag is passed in so SaveAdvancedSettings can act on the same reading as
            ' the PATCH below.
            SaveAdvancedSettings(isEpmDeploymentRegistrationActive)

            If isEpmDeploymentRegistrationActive Then
                ' Each DTO field is the Value of the selected radio item. A SelectedIndex of -1
                ' makes ElementAt throw, and the exception is logged with nothing sent.
                Dim config = New EmTenantConfigForUpdateDto With {
                    .DestinationDeletedAuto = RG_DestinationDeletedAuto.Properties.Items.ElementAt(RG_DestinationDeletedAuto.SelectedIndex).Value,
                    .DestinationMovedAuto = RG_DestinationMovedAuto.Properties.Items.ElementAt(RG_DestinationMovedAuto.SelectedIndex).Value,
                    .RogueEndpointFoundAuto = RG_RogueEndpointFoundAuto.Properties.Items.ElementAt(RG_RogueEndpointFoundAuto.SelectedIndex).Value,
                    .SynchronizeEndpointMode = RG_SynchronizeEndpointMode.Properties.Items.ElementAt(RG_SynchronizeEndpointMode.SelectedIndex).Value
                }

                Functions.LogEvent("DEBUG-ALL: Sending update to endpoint management")
                ' Sends only these four fields as a PATCH to the tenant endpoint. Any request
                ' failure is caught and logged below rather than reported to the user.
                ClientApiHttpClient.PatchRequest(Of EmTenantConfigForUpdateDto)(objHost, "/api/endpoints/tenant", config)
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
        End Try
    End Sub

End Class
