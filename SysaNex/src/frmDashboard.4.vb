Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports LabTech.Interfaces
Imports SysaNex.PackageDetails
Imports SysaNex.Services

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Saves the alert push settings, history retention and incident thresholds. Every check runs
    ''' first and all errors are shown together, so nothing is saved while any check fails.
    ''' </summary>
    Private Sub SaveAlertSettings()
        Try
            LogEvent("DEBUG-ALL: START frmDashboard.SaveAlertSettings", False, Nothing)
            Dim validationErrors = 0
            Dim sb As New StringBuilder()
            Dim callbackUrl = _callbackService.GetCallbackUrl()
            Dim pushEventsCallbackUrl = $"{callbackUrl}{"?PluginID=76456&PluginData=PushEvent"}"
            If Not bValidatedAPI Then
                validationErrors += 1
                sb.Append("API Details must be validated before continuing.")
            End If

            ' The rule applies only while EDR push is on. Equal values pass, so high 50 with
            ' medium 50 is accepted and high 40 with medium 50 is not.
            If CE_PUSH_MODULE_EDR.Checked AndAlso se_highThreshold.Value < se_mediumThreshold.Value Then
                validationErrors += 1
                sb.Append("EDR Severity ticket high threshold must be greater than the medium threshold.")
            End If

            If validationErrors > 0 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(sb.ToString(), MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
                Return
            End If

            ' Without a callback URL the method saves nothing: no push settings, no retention and
            ' no thresholds. Only the finish log entry is written.
            If Not IsNothing(callbackUrl) Then
                ' The authorization header from this configuration is used both in the request
                ' sent to BridaTix and in the alert configuration stored here, so both places
                ' carry the same value.
                Dim pushEventsConfiguration = _pushSettingsRepository.GetPushEventsConfiguration(_APIKEY, pushEventsCallbackUrl)
                Dim authorizationHeader = pushEventsConfiguration.AuthorizationHeader
                Dim setPushEventSettings_Params As setPushEventSettings_Params = New setPushEventSettings_Params

                ' Status 1 enables push delivery. SetGzPushEvents sends 0 instead when every
                ' module below is unchecked.
                setPushEventSettings_Params.status = 1
                setPushEventSettings_Params.serviceSettings = New PushEventSettings_ServiceSettings
                setPushEventSettings_Params.serviceSettings.authorization = pushEventsConfiguration.AuthorizationHeader
                setPushEventSettings_Params.serviceSettings.requireValidSslCertificate = True
                setPushEventSettings_Params.serviceSettings.url = pushEventsConfiguration.CallbackUrl
                setPushEventSettings_Params.subscribeToEventTypes = New PushEventSettings_SubscribeToEventTypes

                ' Each alert mask starts at the zero value, and each checked box ORs in one flag.
                ' With both boxes ticked the result is Blocked Or Current. With neither ticked it
                ' stays zero.
                Dim _sEventTypesAV = New EventTypeAlerts()
                If CE_ALERTS_AV_BLOCKED.Checked = True Then
                    _sEventTypesAV = _sEventTypesAV Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_AV_CURRENT.Checked = True Then
                    _sEventTypesAV = _sEventTypesAV Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesATC = New EventTypeAlerts()
                If CE_ALERTS_ATC_BLOCKED.Checked = True Then
                    _sEventTypesATC = _sEventTypesATC Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_ATC_CURRENT.Checked = True Then
                    _sEventTypesATC = _sEventTypesATC Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesAPH = New EventTypeAlerts()
                If CE_ALERTS_APH_BLOCKED.Checked = True Then
                    _sEventTypesAPH = _sEventTypesAPH Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_APH_CURRENT.Checked = True Then
                    _sEventTypesAPH = _sEventTypesAPH Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesEDR = New EventTypeAlerts()
                If CE_ALERTS_EDR_BLOCKED.Checked = True Then
                    _sEventTypesEDR = _sEventTypesEDR Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_EDR_CURRENT.Checked = True Then
                    _sEventTypesEDR = _sEventTypesEDR Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesFW = New EventTypeAlerts()
                If CE_ALERTS_FW_BLOCKED.Checked = True Then
                    _sEventTypesFW = _sEventTypesFW Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_FW_CURRENT.Checked = True Then
                    _sEventTypesFW = _sEventTypesFW Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesUC = New EventTypeAlerts()
                If CE_ALERTS_UC_BLOCKED.Checked = True Then
                    _sEventTypesUC = _sEventTypesUC Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_UC_CURRENT.Checked = True Then
                    _sEventTypesUC = _sEventTypesUC Or EventTypeAlerts.Current
                End If

                Dim _sEventTypesAE = New EventTypeAlerts()
                If CE_ALERTS_AE_BLOCKED.Checked = True Then
                    _sEventTypesAE = _sEventTypesAE Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_AE_CURRENT.Checked = True Then
                    _sEventTypesAE = _sEventTypesAE Or EventTypeAlerts.Current
                End If

                Dim EventTypesNAD = New EventTypeAlerts()
                If CE_ALERTS_NAD_BLOCKED.Checked = True Then
                    EventTypesNAD = EventTypesNAD Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_NAD_CURRENT.Checked = True Then
                    EventTypesNAD = EventTypesNAD Or EventTypeAlerts.Current
                End If

                Dim EventTypesRW = New EventTypeAlerts()
                If CE_ALERTS_RW_BLOCKED.Checked = True Then
                    EventTypesRW = EventTypesRW Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_RW_CURRENT.Checked = True Then
                    EventTypesRW = EventTypesRW Or EventTypeAlerts.Current
                End If

                Dim EventTypesHD = New EventTypeAlerts()
                If CE_ALERTS_HD_BLOCKED.Checked = True Then
                    EventTypesHD = EventTypesHD Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_HD_CURRENT.Checked = True Then
                    EventTypesHD = EventTypesHD Or EventTypeAlerts.Current
                End If

                Dim EventTypesSA = New EventTypeAlerts()
                If CE_ALERTS_SA_BLOCKED.Checked = True Then
                    EventTypesSA = EventTypesSA Or EventTypeAlerts.Blocked
                End If
                If CE_ALERTS_SA_CURRENT.Checked = True Then
                    EventTypesSA = EventTypesSA Or EventTypeAlerts.Current
                End If

                ' The module flags set below go only to the BridaTix request. The
                ' Blocked/Current masks above go only to the stored configuration. The two sets
                ' are independent, so a module can be off while its masks are still set.
                If CE_PUSH_MODULE_AV.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.av = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.av = False
                End If

                ' The request field names differ from the checkbox names: ATC maps to avc, EDR to
                ' newIncident, NAD to networkMonitor, SA to networkSandboxing and AE to
                ' antiexploit.
                If CE_PUSH_MODULE_ATC.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.avc = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.avc = False
                End If

                If CE_PUSH_MODULE_APH.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.aph = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.aph = False
                End If

                If CE_PUSH_MODULE_EDR.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.newIncident = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.newIncident = False
                End If

                If CE_PUSH_MODULE_FW.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.fw = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.fw = False
                End If

                If CE_PUSH_MODULE_UC.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.uc = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.uc = False
                End If

                If CE_PUSH_MODULE_AE.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.antiexploit = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.antiexploit = False
                End If

                If CE_PUSH_MODULE_NAD.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.networkMonitor = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.networkMonitor = False
                End If

                If CE_PUSH_MODULE_RW.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.ransomwareMitigation = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.ransomwareMitigation = False
                End If

                If CE_PUSH_MODULE_HD.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.hd = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.hd = False
                End If

                If CE_PUSH_MODULE_SA.Checked = True Then
                    setPushEventSettings_Params.subscribeToEventTypes.networkSandboxing = True
                Else
                    setPushEventSettings_Params.subscribeToEventTypes.networkSandboxing = False
                End If

                ' CType between the two enums keeps the numeric value. EventTypeAlerts and
                ' PushEventSubscriptionType must therefore keep the same values for Blocked and
                ' Current.
                pushEventsConfiguration.EventsSubscriptions = New PushEventsSubscriptionsDto With {
                                                                .EvtAntivirus = CType(_sEventTypesAV, PushEventSubscriptionType),
                                                                .EvtAdvancedThreatControl = CType(_sEventTypesATC, PushEventSubscriptionType),
                                                                .EvtAntiphishing = CType(_sEventTypesAPH, PushEventSubscriptionType),
                                                                .EvtAntiexploit = CType(_sEventTypesAE, PushEventSubscriptionType),
                                                                .EvtFirewall = CType(_sEventTypesFW, PushEventSubscriptionType),
                                                                .EvtNetworkMonitor = CType(EventTypesNAD, PushEventSubscriptionType),
                                                                .EvtRansomwareMitigation = CType(EventTypesRW, PushEventSubscriptionType),
                                                                .EvtNetworkSandboxing = CType(EventTypesSA, PushEventSubscriptionType),
                                                                .EvtHyperDetect = CType(EventTypesHD, PushEventSubscriptionType),
                                                                .EvtNewIncident = CType(_sEventTypesEDR, PushEventSubscriptionType),
                                                                .EvtUserControl = CType(_sEventTypesUC, PushEventSubscriptionType)}


                ' Convert.ToInt32 on a decimal rounds half to even, so 2.5 days becomes 2 and 3.5
                ' becomes 4. A Nothing EditValue becomes 0.
                Dim defaultConfiguration = New AlertsConfigurationDto With {
                    .KeepHistoryDays = Convert.ToInt32(SE_KEEP_HISTORY_DAYS.EditValue),
                    .PushEvents = pushEventsConfiguration
                }

                ' When unification registration is active, no request goes to BridaTix from
                ' here. Only the local configuration and thresholds below are written.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    'Do nothing as new code saves this for us
                Else
                    SetGzPushEvents(pushEventsCallbackUrl, setPushEventSettings_Params)
                End If

                ' This runs after SetGzPushEvents. If that call throws, the catch below skips both
                ' this save and the threshold save.
                _alertsConfigurationService.ConfigureAlerts(defaultConfiguration)
                Dim ticketCategoryThresholds = New TicketCategoryThresholdModel(
                    Convert.ToInt32(se_mediumThreshold.Value),
                                             Convert.ToInt32(se_highThreshold.Value))
                _alertsConfigurationService.SaveScoreCategoryThreshold(ticketCategoryThresholds)
            End If
        Catch ex As Exception
            ' Failures here are only logged and the user sees no message. SavePackageDefaults, by
            ' contrast, shows a dialog.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH frmDashboard.SaveAlertSettings", False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the push endpoint and subscriptions to BridaTix for every mapped company. If every
    ''' module is off, it sends a disabled configuration instead.
    ''' </summary>
    Private Sub SetGzPushEvents(pushEventsCallbackUrl As Object, pushEventSettings As setPushEventSettings_Params)
        'set push event endpoint at GZ, must always be done before setting the subscription events
        Dim companyIds = New List(Of String)
        ' Only customer IDs longer than five characters are included. Shorter values and NULL are
        ' left out, because LENGTH(NULL) is NULL and the filter does not match.
        Dim clientmapping = New ParameterizedQuery3
        clientmapping.Query = "SELECT `GZCustomerID` FROM `plugin_ixrotix_gz_clientmapping` WHERE LENGTH(`GZCustomerID`) > 5"
        Dim results As DataSet = objHost.ParameterizedQuery(clientmapping)
        ' If no rows match, the company list is empty and is sent as is.
        For Each result As DataRow In results.Tables(0).Rows
            companyIds.Add(result(0))
        Next

        ' This writes into the caller's object, so the caller's params now hold the company list
        ' as well.
        pushEventSettings.subscribeToCompanies = companyIds

        'Subscribe to all alerts on all companies.
        If Not pushEventSettings.subscribeToEventTypes.av AndAlso
            Not pushEventSettings.subscribeToEventTypes.avc AndAlso
            Not pushEventSettings.subscribeToEventTypes.aph AndAlso
            Not pushEventSettings.subscribeToEventTypes.uc AndAlso
            Not pushEventSettings.subscribeToEventTypes.antiexploit AndAlso
            Not pushEventSettings.subscribeToEventTypes.networkMonitor AndAlso
            Not pushEventSettings.subscribeToEventTypes.ransomwareMitigation AndAlso
            Not pushEventSettings.subscribeToEventTypes.networkSandboxing AndAlso
            Not pushEventSettings.subscribeToEventTypes.newIncident AndAlso
            Not pushEventSettings.subscribeToEventTypes.hd AndAlso
            Not pushEventSettings.subscribeToEventTypes.fw Then

            ' The disable request is built fresh: status 0, empty event types and no company list.
            ' The caller's params, including the companies just set, are not sent.
            Dim setPushEventSettings_Params As setPushEventSettings_Params = New setPushEventSettings_Params
            setPushEventSettings_Params.status = 0
            setPushEventSettings_Params.serviceSettings = New PushEventSettings_ServiceSettings
            setPushEventSettings_Params.serviceSettings.requireValidSslCertificate = True
            setPushEventSettings_Params.serviceSettings.url = pushEventsCallbackUrl
            setPushEventSettings_Params.serviceSettings.authorization = pushEventSettings.serviceSettings.authorization
            setPushEventSettings_Params.subscribeToEventTypes = New PushEventSettings_SubscribeToEventTypes
            setPushEventSettings_Params.subscribeToCompanies = Nothing

            'if all pushed events are unchecked, disable push event subscription by sending in the status parameter 0 instead of 1.
            Dim pushEventStatus = BridaTix_API.setPushEventSettings(_ACCESSURL, _APIKEY, setPushEventSettings_Params)

        Else
            ' The returned status is not checked. A failure shows up only if the call throws.
            Dim pushEventStatus = BridaTix_API.setPushEventSettings(_ACCESSURL, _APIKEY, pushEventSettings)
        End If
    End Sub

    ''' <summary>
    ''' Validates the uninstall password only while its checkbox is ticked. Both save paths below
    ''' still take the password field's value whether or not the box is ticked.
    ''' </summary>
    Private Sub SavePackageDefaults()
        Try
            Dim validationErrors = 0
            Dim sb As New StringBuilder()
            If CE_Package_Settings_UninstallPassword.CheckState = CheckState.Checked Then
                validateData("Uninstall Password", True, TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD, validationErrors, sb, 0, 0, 0, False)
                validateData("Confirm Uninstall Password", True, TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM, validationErrors, sb, 0, 0, 0, False)
                'Validation Checks
                If TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue <> TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue Then
                    ' The mismatch check comes first, so complexity is reported only when both
                    ' fields match.
                    validationErrors += 1
                    sb.Append("Uninstall Password does not match")
                ElseIf Not ValidatePassword(TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue, 6, 1, 1, 1, 1) Then
                    validationErrors += 1
                    sb.Append("Uninstall Password does not meet the minimum complexity requirements")
                    ' The tint is cleared only when both checks pass. A mismatch leaves whatever
                    ' colour the field already had.
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.BackColor = Color.LavenderBlush
                Else
                    TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.ResetBackColor()
                End If
            End If

            ' On any validation error nothing is saved and the dialog lists every message.
            If validationErrors > 0 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(sb.ToString(), MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
            Else
                ' There are two save paths: the unification service when registration is active,
                ' otherwise a direct write to the plugin settings table.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    ' Convert.ToBoolean turns a Nothing EditValue into False, so an unset box
                    ' saves as off.
                    Dim values As PackageDefaultsDashboardValues = New PackageDefaultsDashboardValues() With {.AdvancedThreatControl = Convert.ToBoolean(CE_Package_Module_ATC.EditValue),
                         .AdvancedAntiExploit = Convert.ToBoolean(CE_Package_Module_AdvancedAntiExploit.EditValue),
                         .ContentControl = Convert.ToBoolean(CE_Package_Module_ContentControl.EditValue),
                         .DeviceControl = Convert.ToBoolean(CE_Package_Module_DeviceControl.EditValue),
                         .EdrSensor = Convert.ToBoolean(CE_Package_Module_EDRSensor.EditValue),
                         .Encryption = Convert.ToBoolean(CE_Package_Modul_Encryption.EditValue),
                         .Firewall = Convert.ToBoolean(CE_Package_Module_Firewall.EditValue),
                         .NetworkAttackDefense = Convert.ToBoolean(CE_Package_Module_NetworkAttackDefense.EditValue),
                         .PatchManagement = Convert.ToBoolean(CE_Package_Module_PatchManagement.EditValue),
                         .PowerUser = Convert.ToBoolean(CE_Package_Module_PowerUser.EditValue),
                         .Exchange = Convert.ToBoolean(CE_Package_Role_ExchangeProtection.EditValue),
                         .RemoveCompetitors = Convert.ToBoolean(CE_Package_Settings_RemoveCompetitors.EditValue),
                         .UninstallPassword = TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue,
                         .Language = lue_Packages_Language.EditValue}

                    ' defaultPackage is replaced with the service's result, so later saves on the
                    ' other path start from it.
                    defaultPackage = _packageDefaultsService.SavePackageDefaultsSettings(mspLicenseInfo, values)
                    auditFunctions.AuditUpdatePluginSettings(objHost, "Updated Package Defaults")
                    ' changeList is cleared only after the save and audit succeed. If either
                    ' throws, the pending changes stay.
                    changeList.Clear()
                Else
                    ' This path edits the loaded defaultPackage in place. It requires
                    ' defaultPackage and its modules, roles and settings to be non-null, and
                    ' mspLicenseInfo to be loaded.
                    defaultPackage.language = lue_Packages_Language.EditValue

                    defaultPackage.modules.antimalware = CE_Package_Module_AM.EditValue
                    defaultPackage.modules.atc = CE_Package_Module_ATC.EditValue
                    defaultPackage.modules.advancedAntiExploit = CE_Package_Module_AdvancedAntiExploit.EditValue
                    defaultPackage.modules.firewall = CE_Package_Module_Firewall.EditValue
                    defaultPackage.modules.contentControl = CE_Package_Module_ContentControl.EditValue
                    defaultPackage.modules.networkAttackDefense = CE_Package_Module_NetworkAttackDefense.EditValue
                    defaultPackage.modules.deviceControl = CE_Package_Module_DeviceControl.EditValue
                    defaultPackage.modules.powerUser = CE_Package_Module_PowerUser.EditValue

                    ' Modules that the license does not manage keep whatever value defaultPackage
                    ' already held. They are neither cleared nor taken from the form.
                    If mspLicenseInfo.result.manageEncryption Then
                        defaultPackage.modules.encryption = CE_Package_Modul_Encryption.EditValue
                    End If

                    If mspLicenseInfo.result.managePatchManagement Then
                        defaultPackage.modules.patchManagement = CE_Package_Module_PatchManagement.EditValue
                    End If


                    If mspLicenseInfo.result.manageEventCorrelator Then
                        defaultPackage.modules.edrSensor = CE_Package_Module_EDRSensor.EditValue
                    End If

                    If mspLicenseInfo.result.manageExchange Then
                        defaultPackage.roles.exchange = CE_Package_Role_ExchangeProtection.EditValue
                    End If

                    defaultPackage.settings.removeCompetitors = CE_Package_Settings_RemoveCompetitors.EditValue
                    defaultPackage.settings.uninstallPassword = TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue
                    Dim js As New JavaScriptSerializer
                    ' The stored JSON is sanitized, cleaned and then AES-encrypted through the
                    ' host, so the password is never written to the table as plain text.
                    Dim json = AesEncrypt(objHost, cleanJson(js.Serialize(BridaTix_API.sanitizeParams(defaultPackage))))

                    ' The log line serializes the package again rather than reusing the encrypted
                    ' value, and masks the password with a regex. The pattern needs at least one
                    ' character in the value and stops only at a quote that is not preceded by a
                    ' backslash, so escaped quotes stay inside the mask.
                    LogEvent(Regex.Replace(cleanJson(js.Serialize(BridaTix_API.sanitizeParams(defaultPackage))), """uninstallPassword"":\s*"".*?[^\\](?="",|""})""", """uninstallPassword"":""<hidden>"""), False, Nothing)
                    'Replace actual password in json with "hidden"

                    Dim query_ = New ParameterizedQuery3()
                    Dim paramList = New List(Of IQueryParameter) From {
                        New QueryParameter() With {
                            .Name = "@defaultPackage",
                            .Data = json
                        }
                    }
                    ' This is an upsert keyed on name, so repeated saves overwrite the single
                    ' defaultPackage row.
                    query_.Query = "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('defaultPackage', @defaultPackage) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)"
                    query_.Parameters = paramList
                    objHost.ParameterizedNonQuery(query_)
                    auditFunctions.AuditUpdatePluginSettings(objHost, "Updated Package Defaults")
                    changeList.Clear()
                End If
            End If
        Catch ex As Exception
            ' Any exception shows its message. Steps that finished before it, such as the database
            ' write, are not undone.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub
End Class
