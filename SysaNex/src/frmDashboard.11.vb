' Runs the dashboard's long operations off the UI thread and then updates the UI once they finish.
' The DoWork handler receives an action string naming a tab to load or an operation to run, and
' shows the shared wait form. It then either does the work on the worker thread or queues loader
' methods onto the UI thread with BeginInvoke on a grid or panel. The same string is passed on as
' the result, so the completion handler can close the wait form and apply action-specific updates.
' Fields such as validateApiKeyResponse and bValidatedURL carry results between the two handlers.
' The subscriptions grid handlers track edited rows, link dependent columns, blank the selector
' header and keep selection to one row.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports Newtonsoft.Json
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports System.Net.Http
Imports Interfaces.Ixrotix.Query
Imports SysaNex.Dashboard
Imports SysaNex.My.Resources

Partial Public Class frmDashboard
    Inherits XtraForm

    ''' <summary>
    ''' The action string is copied into e.Result before the Try. Because exceptions are caught
    ''' here, RunWorkerCompleted always receives the action and can branch on it, even after a
    ''' failure.
    ''' </summary>
    Private Sub BW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim Action As String = e.Argument
        e.Result = Action
        Try
            ' The EDR rules tab covers its own grid with an overlay instead of using the shared
            ' wait form. Checking IsSplashFormVisible keeps a second wait form from being opened
            ' while one is already showing.
            If Not Action = "XTP_Rules_EDR" Then
                If Not SSM.IsSplashFormVisible Then
                    SSM.ShowWaitForm()
                End If
            End If

            Select Case Action
                Case "XTP_AutoDeployment"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading client list")
                    ' BeginInvoke queues the loader on the grid's UI thread and returns at once.
                    ' The worker does not wait for the client list to finish loading.
                    GC_AutoDeployment.BeginInvoke(New MethodInvoker(AddressOf loadCWADeploymentClientList))
                Case "XTP_ClientAddons"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Subscription Data")
                    GC_ClientSubscriptions.BeginInvoke(New MethodInvoker(AddressOf LoadClientSubscriptions))
                Case "XTP_ClientMapping"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Companies from BridaTix")
                    ' The BridaTix company list loads synchronously on the worker, so it is
                    ' complete before the ConnectWise Automate client list is queued.
                    loadBDCustomerList()
                    ' The description changes after the synchronous BridaTix load returns, so the
                    ' wait form shows which of the two loads is current.
                    SSM.SetWaitFormDescription("Loading Client List from ConnectWise Automate")
                    GC_ClientMapping.BeginInvoke(New MethodInvoker(AddressOf loadCWAClientList))
                Case "XTP_Rules_EDR"

                    Dim overlayOptions As New OverlayWindowOptions(True, True, Color.White, Nothing, 100 / 255, Nothing, Nothing, "Basic", Nothing, Nothing, Nothing, WaitAnimationType.Line)

                    ' The overlay covers only the rules grid. The Finally closes it even when
                    ' LoadRules throws, and that exception still reaches the outer Catch.
                    Dim overlayHandle As IOverlaySplashScreenHandle = SplashScreenManager.ShowOverlayForm(UC_RULES_EDR.GC_Rules_EDR, overlayOptions)

                    Try
                        UC_RULES_EDR.LoadRules()
                    Finally
                        overlayHandle.Close()
                    End Try

                    ' LoadRules runs directly on the worker thread, so this pause comes after the
                    ' rules have loaded.
                    System.Threading.Thread.Sleep(250)
                Case "XTP_ClientEvents"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading client events")
                    ' The log entry marks when the loader is queued, not when it runs on the UI
                    ' thread.
                    Functions.LogEvent("DEBUG: START loadClientEvents", False, Nothing)
                    GC_ClientEvents.BeginInvoke(New MethodInvoker(AddressOf loadClientEvents))
                Case "XTP_ManageSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading PSA settings")
                    PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf loadManageSettings))
                Case "XTP_ManageMappings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading PSA mappings")
                    PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf loadManageMappings))
                Case "XTP_ComputerEvents"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Computer Events")
                    Functions.LogEvent("DEBUG: START LoadComputerEvents", False, Nothing)
                    ' The one-second pause comes before the loader is queued, so the wait form
                    ' stays up at least that long before computer events start loading.
                    System.Threading.Thread.Sleep(1000)
                    GC_ComputerEvents.BeginInvoke(New MethodInvoker(AddressOf LoadComputerEvents))
                    System.Threading.Thread.Sleep(250)
                Case "XTP_Deployment"
                    ' The three loaders are queued in this order on the form's UI thread. No
                    ' caption or description is set for this action.
                    UC_MD.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf UC_MD.loadDeployComputerList))
                    UC_MD.BeginInvoke(New MethodInvoker(AddressOf UC_MD.loadClientList))
                    UC_MD.BeginInvoke(New MethodInvoker(AddressOf UC_MD.loadSearchFolderList))
                Case "XTP_DeploymentExclusions"
                    UC_DE.GC_DeploymentExclusions.BeginInvoke(New MethodInvoker(AddressOf UC_DE.LoadExcludeComputerList))
                    UC_DE.BeginInvoke(New MethodInvoker(AddressOf UC_DE.loadClientList))
                    UC_DE.BeginInvoke(New MethodInvoker(AddressOf UC_DE.loadSearchFolderList))
                Case "XTP_DeploymentHistory"

                    UC_DH.GC_DeploymentHistory.BeginInvoke(New MethodInvoker(AddressOf UC_DH.loadDeploymentHistory))

                Case "XTP_PluginStatus"

                    ' Unlike the queued loaders, CheckStatus runs directly on the worker thread.
                    UC_PS.CheckStatus()

                Case "XTP_AlertSettings"
                    ' Push event settings load directly on the worker thread, and the wait form
                    ' keeps whatever text it already had.
                    loadPushEventSettings()
                Case "productChange"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Removing Deployment Packages from BridaTix")
                    ' SaveProductChange finishes on the worker before the subscriptions reload is
                    ' queued, so the reload reads data after the change.
                    SaveProductChange()
                    GC_ClientSubscriptions.BeginInvoke(New MethodInvoker(AddressOf LoadClientSubscriptions))
                    System.Threading.Thread.Sleep(250)
                Case "saveSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    ' This is the only save that is marshalled to the UI thread, through NBC,
                    ' rather than run on the worker.
                    NBC.BeginInvoke(New MethodInvoker(AddressOf saveSettings))
                    System.Threading.Thread.Sleep(250)
                Case "saveAlertSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    SaveAlertSettings()
                    System.Threading.Thread.Sleep(250)
                Case "savePackageDefaults"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    SavePackageDefaults()
                    System.Threading.Thread.Sleep(250)
                Case "saveClientMappings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    SaveClientMappings()
                    System.Threading.Thread.Sleep(250)
                Case "saveClientSubscriptions"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Updating Subscriptions")
                    SaveClientSubscriptions()
                    System.Threading.Thread.Sleep(250)
                Case "saveAutoDeployment"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    saveAutoDeploymentSettings()
                    System.Threading.Thread.Sleep(250)
                Case "saveManageSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    ' There are three outcomes: invalid input, a failed save, or a successful save
                    ' followed by a settings reload and menu activation. Each message or reload is
                    ' queued on the panel's UI thread.
                    If areManageSettingsValid() Then
                        If saveManageSettings() Then
                            SSM.SetWaitFormDescription("Loading PSA settings")

                            PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf loadManageSettings))
                            ActivateMenuItems()
                        Else
                            PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf showSaveManageSettingsError))
                        End If
                    Else
                        PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf showInvalidSettingsError))
                    End If
                    System.Threading.Thread.Sleep(250)
                Case "refreshPackageCache"
                    ' The service receives the wait form manager itself, so no caption is set
                    ' here. The deployment client list reloads only after the refresh returns.
                    _packagesService.RefreshPackageMappings(SSM)
                    GC_AutoDeployment.BeginInvoke(New MethodInvoker(AddressOf loadCWADeploymentClientList))
                    System.Threading.Thread.Sleep(250)
                Case "deleteEDRCustomRule"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Deleting EDR Rule")
                    DeleteEDRCustomRule()
                    ' After a delete, the rules reload directly on the worker thread, without the
                    ' overlay the rules tab uses.
                    UC_RULES_EDR.LoadRules()
                    System.Threading.Thread.Sleep(250)
                Case "validateAPI"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Validating API Details")

                    ' The DTO is built from the current editor values for the key and the access
                    ' URL.
                    Dim dto = New ApiKeyValidateDto() With {
                        .ApiKey = TE_API_KEY.EditValue,
                        .ServerAddress = TE_API_ACCESSURL.EditValue
                    }

                    ' OldApiKey is set only when a key is already stored and differs from the one
                    ' entered. A first-time key or an unchanged key leaves it unset.
                    Dim oldApiKey = Functions._getAPIKEY(objHost)

                    If oldApiKey IsNot Nothing AndAlso Not oldApiKey = TE_API_KEY.EditValue Then
                        dto.OldApiKey = CStr(oldApiKey)
                    End If

                    ' The response is kept in a form field so the completion handler can show its
                    ' result. On any non-success result, bValidatedURL keeps its previous value.
                    validateApiKeyResponse = _apiKeyService.ValidateApiKey(dto)
                    If validateApiKeyResponse.ApiKeyValidationResultType = ApiKeyValidationResultType.SUCCESS Then
                        bValidatedURL = True
                    End If

                    System.Threading.Thread.Sleep(250)
                Case "validateManageAPI"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Validating Manage API Details")

                    Functions.LogEvent("DEBUG: CheckCredentials", False, Nothing)
                    ' The four Manage editor values go straight to the credential check. The
                    ' success or failure update is then queued on the settings panel.
                    Dim response = _cwManageService.CheckCredentials(teManageApiUrl.EditValue, teConnectWiseCompanyId.EditValue, tePublicKey.EditValue, tePrivateKey.EditValue)
                    If response.IsSuccessful Then
                        PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf UpdateManageCredentialsValidationOk))
                    Else
                        PA_ManageSettings.BeginInvoke(New MethodInvoker(AddressOf UpdateManageCredentialsValidationFailed))
                    End If

                    System.Threading.Thread.Sleep(250)
                Case "UpdateAllManageMapping"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Updating mapping")
                    UpdateAllManageMapping()
                    ' Each mapping update runs to completion on the worker before the mappings
                    ' grid reload is queued.
                    GC_ManageMappings.BeginInvoke(New MethodInvoker(AddressOf loadManageMappings))
                    System.Threading.Thread.Sleep(250)
                Case "UpdateSelectedManageMapping"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Updating mapping")
                    UpdateSelectedManageMapping()
                    GC_ManageMappings.BeginInvoke(New MethodInvoker(AddressOf loadManageMappings))
                    System.Threading.Thread.Sleep(250)
                Case "UpdateUnsyncedManageMapping"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Updating mapping")
                    UpdateUnsyncedManageMapping()
                    GC_ManageMappings.BeginInvoke(New MethodInvoker(AddressOf loadManageMappings))
                    System.Threading.Thread.Sleep(250)
                Case "loadClientEvents"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Events")
                    ' This is the same as the client events tab load, except for a one-second
                    ' pause before the loader is queued.
                    System.Threading.Thread.Sleep(1000)
                    GC_ClientEvents.BeginInvoke(New MethodInvoker(AddressOf loadClientEvents))
                    System.Threading.Thread.Sleep(250)
                Case "LoadComputerEvents"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Events")
                    Functions.LogEvent("DEBUG: START LoadComputerEvents", False, Nothing)
                    System.Threading.Thread.Sleep(1000)
                    GC_ComputerEvents.BeginInvoke(New MethodInvoker(AddressOf LoadComputerEvents))
                    System.Threading.Thread.Sleep(250)
                Case "XTP_Deployment_Settings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Deployment Settings")
                    Functions.LogEvent("Debug: Start Load DeploymentSettings", False, Nothing)
                    ' The deployment settings loader is queued with no trailing pause.
                    XTP_Deployment_Settings.BeginInvoke(New MethodInvoker(AddressOf LoadDeploymentSettings))
                Case "saveDeploymentSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    SaveDeploymentSettings()
                    System.Threading.Thread.Sleep(250)
            End Select
        Catch ex As Exception
            ' An exception during validation only clears bValidatedURL and returns, with no log
            ' entry and no message box. The completion handler then runs its validateAPI branch
            ' with whatever validateApiKeyResponse holds at that point.
            If (Action = "validateAPI") Then
                bValidatedURL = False
                Return
            End If

            ' Any other failure is logged with its stack trace. The wait form is closed before the
            ' message box is shown.
            Functions.LogEvent("DEBUG-ALL: " & ex.Message & ex.StackTrace, False, Nothing)
            SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Runs after DoWork returns, with e.Result holding the action string set at the start of
    ''' DoWork. The wait form is closed if DoWork left it open.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim Action As String = e.Result
            If SSM.IsSplashFormVisible Then
                SSM.CloseWaitForm()
            End If
            Select Case Action
                Case "XTP_ClientMapping"
                    ' Column widths are fitted only for the client mapping tab.
                    GV_ClientMapping.BestFitColumns()
                Case "validateAPI"
                    ' Nothing here means no response has been stored. The user is told to contact
                    ' support rather than given a validation reason.
                    If validateApiKeyResponse Is Nothing Then
                        lbl_API_Validation.ForeColor = Color.Red
                        lbl_API_Validation.Text = "Error validating API Key, please contact support."
                    Else
                        ' Only these five result types change the label. Any other value leaves
                        ' the label and the editor colours as they were.
                        Select Case validateApiKeyResponse.ApiKeyValidationResultType
                            Case ApiKeyValidationResultType.SUCCESS
                                ' bValidatedAPI is set only here on success. Hiding the validate
                                ' button leaves saving as the next step, as the label text says.
                                bValidatedAPI = True
                                SB_ValidateAPI.Visible = False
                                lbl_API_Validation.Text = "The API details have been validated. Save the settings before continuing."
                                lbl_API_Validation.ForeColor = Color.Green
                                ' Both editors get the same light green background on success,
                                ' while failure cases tint only the key editor.
                                TE_API_KEY.BackColor = Color.FromArgb(192, 255, 192)
                                TE_API_ACCESSURL.BackColor = Color.FromArgb(192, 255, 192)
                            Case ApiKeyValidationResultType.WRONG_CREDENTIALS
                                TE_API_KEY.BackColor = Color.LavenderBlush
                                lbl_API_Validation.ForeColor = Color.Red
                                lbl_API_Validation.Text = "The API key is invalid. Please check the details and try again."
                            Case ApiKeyValidationResultType.MISSING_API_SCOPE
                                TE_API_KEY.BackColor = Color.LavenderBlush
                                lbl_API_Validation.ForeColor = Color.Red
                                ' Each missing module name has its first letter upper-cased and
                                ' the names are joined with ", ". For example, "network" and
                                ' "reports" become "Network, Reports".
                                lbl_API_Validation.Text = $"The API key is missing the following modules: {String.Join(", ", validateApiKeyResponse.MissingEnabledApis.Select(Function(m) m(0).ToString().ToUpperInvariant() & m.Substring(1)))}."
                            Case ApiKeyValidationResultType.NOT_PARTNER_ACCOUNT
                                TE_API_KEY.BackColor = Color.LavenderBlush
                                lbl_API_Validation.ForeColor = Color.Red
                                lbl_API_Validation.Text = "The API key does not belong to a Partner account."
                            Case ApiKeyValidationResultType.TRIAL_DATE_EXPIRED
                                TE_API_KEY.BackColor = Color.LavenderBlush
                                lbl_API_Validation.ForeColor = Color.Red
                                lbl_API_Validation.Text = "The API key belongs to a different Partner account."
                        End Select
                    End If
            End Select
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Each edited row handle is recorded once, because the Contains check skips duplicates.
    ''' Setting the Event Correlator cell to 1 sets HyperDetect and Sandbox Analyzer to 1, and
    ''' setting it to 0 sets both to 0. The two SetRowCellValue calls raise this event again for the
    ''' other columns. Those calls only re-check a row already in changeList, so they do not
    ''' cascade.
    ''' </summary>
    Private Sub GV_ClientSubscriptions_CellValueChanged(Sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GV_ClientSubscriptions.CellValueChanged
        Try
            If Not changeList.Contains(e.RowHandle) Then changeList.Add(e.RowHandle)
            ' Equals(1) compares against a boxed Integer, so only an Integer value of 1 or 0
            ' matches. A Boolean or another numeric type does not trigger the linked columns.
            If e.Column.Equals(GCO_CA_EventCorrelator) AndAlso e.Value.Equals(1) Then
                GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, GCO_CA_HyperDetect, 1)
                GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, GCO_CA_SandboxAnalyzer, 1)
            End If
            If e.Column.Equals(GCO_CA_EventCorrelator) AndAlso e.Value.Equals(0) Then
                GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, GCO_CA_HyperDetect, 0)
                GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, GCO_CA_SandboxAnalyzer, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the caption of the grid's built-in checkbox selector column header. Handled is not
    ''' set, so the header is still drawn by the default painter, just without text.
    ''' </summary>
    Private Sub GV_ClientSubscriptions_CustomDrawColumnHeader(sender As Object, e As ColumnHeaderCustomDrawEventArgs) Handles GV_ClientSubscriptions.CustomDrawColumnHeader
        If e.Column IsNot Nothing Then
            If e.Column.Name = "DX$CheckboxSelectorColumn" Then
                Dim ch As DevExpress.Utils.Drawing.HeaderObjectInfoArgs
                ch = e.Info
                ch.Caption = ""

            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the selection to a single row. When an add leaves more than one row selected, such as
    ''' after select-all or a range click, the selection is reset to e.ControllerRow. The SelectRow
    ''' call raises this event again with one row selected, so the check fails and it does not loop.
    ''' </summary>
    Private Sub GV_ClientSubscriptions_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GV_ClientSubscriptions.SelectionChanged
        Dim view As GridView = TryCast(sender, GridView)
        ' avoid the Ctrl+A cases
        If e.Action = ComponentModel.CollectionChangeAction.Add AndAlso view.GetSelectedRows().Length > 1 Then
            view.ClearSelection()
            view.SelectRow(view.GetRowHandle(e.ControllerRow))
        End If
    End Sub


End Class
