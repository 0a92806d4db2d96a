' Event handlers in this part of ucComputer turn toolbar clicks into named action strings and run
' them on the single BackgroundWorker BW, whose DoWork branches on that string while a wait form
' is shown. Clicks stage their inputs in shared fields first: quarantine row handles go into
' UC_QI.selectedRows, and the restore options go into restoreExclusion and restorePath. The worker
' then calls the remote API, or hands grid loaders back to the UI thread. RunWorkerCompleted
' closes the wait form and reports install or uninstall results from _taskId and GZInstall_cmdID,
' then clears both. A shared TextChanged handler colours the module state labels.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports System.Net.Http
Imports DevExpress.XtraTab
Imports System.Dynamic
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars.ToolbarForm

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

Partial Public Class ucComputer
    Inherits System.Windows.Forms.UserControl

#Region "Classes"
#End Region

#Region "Properties"
#End Region

#Region "Events"
    ''' <summary>
    ''' Checks the grid selection, asks for confirmation, copies the selected row handles into
    ''' UC_QI.selectedRows and starts the "removeQuarantinedItems" action on the worker.
    ''' </summary>
    Private Sub BBI_RemoveQuarantinedItems_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RemoveQuarantinedItems.ItemClick
        Try
            ' SelectedRowsCount counts rows, not items, so zero means nothing is chosen and the
            ' click ends here with a message.
            If UC_QI.GV_QuarantinedItems.SelectedRowsCount = 0 Then
                MsgBox("Please select which items you would like to Delete", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                Exit Sub
            ElseIf UC_QI.GV_QuarantinedItems.SelectedRowsCount >= 100 Then
                MsgBox("Only able to delete 100 items at a time, please select fewer items.", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                Exit Sub
            End If

            ' Style 4 is MsgBoxStyle.YesNo, so only an explicit Yes goes on to stage the rows.
            If MsgBox("Are you sure you want to delete the selected items from Quarantine?", 4, "Ixrotix BridaTix Confirmation") = vbYes Then
                For i As Integer = 0 To UC_QI.GV_QuarantinedItems.SelectedRowsCount - 1
                    ' DevExpress grids give group rows negative handles. Skipping them leaves only
                    ' data rows, which the worker can read cell values from.
                    If UC_QI.GV_QuarantinedItems.GetSelectedRows(i) >= 0 Then
                        UC_QI.selectedRows.Add(UC_QI.GV_QuarantinedItems.GetSelectedRows(i))
                    End If
                Next

                ' BW runs one action at a time. If it is already busy the click starts nothing,
                ' although the handles have already been added to selectedRows.
                If Not BW.IsBusy = True Then
                    BW.RunWorkerAsync("removeQuarantinedItems")
                End If
            End If
        Catch ex As Exception
            ' 64 is MsgBoxStyle.Information, so even exceptions are shown with the information
            ' icon rather than as errors.
            MsgBox(ex.Message, 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same selection limits as the delete handler, then asks for restore options in a
    ''' modal dialog before staging rows and starting "restoreQuarantinedItems".
    ''' </summary>
    Private Sub BBI_RestoreQuarantinedItems_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RestoreQuarantinedItems.ItemClick
        Try
            If UC_QI.GV_QuarantinedItems.SelectedRowsCount = 0 Then
                MsgBox("Please select which items you would like to Restore", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                Exit Sub
            ElseIf UC_QI.GV_QuarantinedItems.SelectedRowsCount >= 100 Then
                MsgBox("Only able to restore 100 items at a time, please select fewer items.", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                Exit Sub
            End If

            ' The dialog is disposed at the end of every pass, so the IsDisposed test makes each
            ' click build a fresh instance with the current host, URL and key.
            If IsNothing(F_RQI) OrElse F_RQI.IsDisposed Then F_RQI = New frmRestoreQuarantineItems(objHost, _ACCESSURL, _APIKEY, 3)
            F_RQI.ShowDialog()

            ' Cancelling stages no rows and starts no work; the Else branch only disposes the
            ' dialog.
            If F_RQI.DialogResult = DialogResult.OK Then
                For i As Integer = 0 To UC_QI.GV_QuarantinedItems.SelectedRowsCount - 1
                    If UC_QI.GV_QuarantinedItems.GetSelectedRows(i) >= 0 Then
                        UC_QI.selectedRows.Add(UC_QI.GV_QuarantinedItems.GetSelectedRows(i))
                    End If
                Next
                ' Read before the dialog is disposed; a path is sent only for index 1.
                restoreExclusion = F_RQI.CE_addExclusionToPolicy.Checked
                restorePath = If(F_RQI.RG_restoreLocation.SelectedIndex = 1, F_RQI.TE_restorePath.EditValue, Nothing)

                ' restoreExclusion and restorePath are fields, so the worker reads them after this
                ' handler has returned and the dialog is gone.
                If Not BW.IsBusy = True Then
                    BW.RunWorkerAsync("restoreQuarantinedItems")
                End If

                F_RQI.Dispose()
            Else
                F_RQI.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Starts "updateDetails"; the details are redisplayed once the worker finishes, or not at all
    ''' if BW is already busy.
    ''' </summary>
    Private Sub BBI_UpdateDetails_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_UpdateDetails.ItemClick
        If Not BW.IsBusy = True Then
            BW.RunWorkerAsync("updateDetails")
        End If
    End Sub

    ''' <summary>
    ''' The tab page Name is used directly as the action string, so each history tab needs a
    ''' matching Case in BW_DoWork. Overview is the exception and maps to "loadSettings".
    ''' </summary>
    Private Sub BBI_Refresh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_Refresh.ItemClick
        If XTC.SelectedTabPage.Name = XTP_Overview.Name Then
            If Not BW.IsBusy = True Then
                BW.RunWorkerAsync("loadSettings")
            End If
        Else
            If Not BW.IsBusy = True Then
                ' A tab whose Name has no Case still shows and closes the wait form, but loads
                ' nothing.
                BW.RunWorkerAsync(XTC.SelectedTabPage.Name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and dispatches on the action string passed to RunWorkerAsync.
    ''' Grid loaders are marshalled to the UI thread with Invoke or BeginInvoke on a control they
    ''' own.
    ''' </summary>
    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim action As String = DirectCast(e.Argument, String)
        ' Result is set before the Try, so BW_RunWorkerCompleted always receives the action name,
        ' even when the work below throws.
        e.Result = action
        ' Every path opens the wait form here, and BW_RunWorkerCompleted is the only place that
        ' closes it.
        SSM.ShowWaitForm()

        Try
            Select Case action
                Case "saveSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")

                    saveSettings()

                    ' The 250 ms pause keeps the wait form up a moment longer; with BeginInvoke it
                    ' also gives the queued load time to start before the form closes.
                    Threading.Thread.Sleep(250)
                Case "loadSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Details")

                    ' Invoke blocks until loadSettings has finished on the UI thread, so the wait
                    ' form stays up for the whole load.
                    NBC.Invoke(New MethodInvoker(AddressOf loadSettings))

                    Threading.Thread.Sleep(250)
                Case "installGZ"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading installation details from BridaTix")

                    ' Two install paths: an endpoint-management task whose id goes into _taskId,
                    ' or a direct command whose id goes into GZInstall_cmdID.
                    ' BW_RunWorkerCompleted checks whichever one matches the current mode.
                    If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                        _taskId = _endpointManagementService.RunSingleOnDemandSync(ComputerID)
                    Else
                        GZInstall_cmdID = installSysaNex(objHost, _ACCESSURL, _APIKEY, ComputerID, False)

                        ' The audit entry is written only when the direct command returned a
                        ' positive id.
                        If GZInstall_cmdID > 0 Then
                            auditFunctions.AuditInstallIxrotixAgent(objHost, ComputerInfo)
                        End If
                    End If
                Case "uninstallGZ"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Issuing uninstall command(s)")

                    ' This local ComputerInfo hides the member of the same name for the rest of
                    ' this Case, and is fetched fresh from the host.
                    Dim ComputerInfo As ComputerInfo = objHost.GetComputer(ComputerID)
                    Dim cmdId As Integer = 0
                    Dim endpointManagementService As EndpointManagementTasksService
                    If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                        endpointManagementService = New EndpointManagementTasksService(objHost)
                        _taskId = endpointManagementService.RunUninstallOnDemandSync(New List(Of Integer) From {ComputerInfo.ComputerID})
                    Else
                        cmdId = uninstallSysaNex(objHost, _ACCESSURL, _APIKEY, ComputerInfo, OS, Nothing)
                    End If

                    ' cmdId stays 0 on the endpoint-management path, so the Overview tab is shown
                    ' only after a direct uninstall command returns a positive id.
                    If cmdId > 0 Then
                        ShowTab("Overview")
                    End If
                Case "updateDetails"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Retrieving details from BridaTix")

                    ' When endpoint management is active, nothing is pulled from BridaTix here;
                    ' the details are only redisplayed.
                    If Not IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                        ' The last argument looks up this computer's remote id from the local
                        ' ComputerID before the update is requested.
                        UpdateManagedEndpointDetails(objHost, _ACCESSURL, _APIKEY, ComputerInfo.ComputerID, _getGZComputerIDByCWAComputerID(objHost, ComputerID))
                    End If
                    ' BeginInvoke does not wait, so the redisplay may still be running after the
                    ' pause ends and the wait form closes.
                    NBC.BeginInvoke(New MethodInvoker(AddressOf loadSettings))

                    Threading.Thread.Sleep(250)
                Case "createScanTask"
                    Dim TL As New List(Of String)
                    Dim CSTParams As createScanTask_Params

                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Creating Scan Task in BridaTix")

                    ' The scan targets only this computer's BridaTix id, so the task has
                    ' exactly one target.
                    TL.Add(_getGZComputerIDByCWAComputerID(objHost, ComputerID))
                    ' CInt requires scanType to convert to an integer; the conversion throws
                    ' otherwise, and the Catch below handles it.
                    CSTParams = New createScanTask_Params With {
                        .type = CInt(scanType),
                        .targetIds = TL.ToArray
                    }

                    ' An empty task name is sent as Nothing rather than as an empty string.
                    If (scanName.length > 0) Then
                        CSTParams.name = scanName
                    Else
                        CSTParams.name = Nothing
                    End If

                    ' The response is assigned but not examined, and BW_RunWorkerCompleted has no
                    ' Case for this action, so the user gets no confirmation.
                    Dim gzCSTResponse As bridatix_API_Response_createScanTask = BridaTix_API.createScanTask(_ACCESSURL, _APIKEY, CSTParams)

                    Threading.Thread.Sleep(250)

                Case "removeQuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Deleting selected items from Quarantine")

                    Dim TL As New List(Of String)
                    ' Only rows whose CanRemove cell is True contribute an ID. If none qualify,
                    ' the task is still sent with an empty array.
                    For Each rowHandle In UC_QI.selectedRows
                        If UC_QI.GV_QuarantinedItems.GetRowCellValue(rowHandle, UC_QI.GC_QuarantinedItems_CanRemove) = True Then
                            TL.Add(UC_QI.GV_QuarantinedItems.GetRowCellValue(rowHandle, UC_QI.GC_QuarantinedItems_ItemID))
                        End If
                    Next

                    Dim RQIParams As New createRemoveQuarantineItemTask_Params With {
                        .quarantineItemsIds = TL.ToArray
                    }
                    ' The last argument selects the "computers" variant of the remove-task call.
                    BridaTix_API.createRemoveQuarantineItemTask(_ACCESSURL, _APIKEY, RQIParams, "computers")

                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")

                    ' After the task is queued the grid is reloaded on the UI thread, so the list
                    ' shows the server's state rather than the local selection.
                    UC_QI.GC_QuarantinedItems.BeginInvoke(New MethodInvoker(AddressOf UC_QI.loadQaurantineItemsList))

                    Threading.Thread.Sleep(250)
                Case "restoreQuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Restoring selected items from Quarantine")

                    Dim TL As New List(Of String)
                    ' The rows are filtered as in the delete case, but against CanRestore; rows
                    ' that cannot be restored are dropped without a message.
                    For Each rowHandle In UC_QI.selectedRows
                        If UC_QI.GV_QuarantinedItems.GetRowCellValue(rowHandle, UC_QI.GC_QuarantinedItems_CanRestore) = True Then
                            TL.Add(UC_QI.GV_QuarantinedItems.GetRowCellValue(rowHandle, UC_QI.GC_QuarantinedItems_ItemID))
                        End If
                    Next

                    ' locationToRestore is Nothing unless the dialog's custom-location option was
                    ' chosen, as set in the restore click handler.
                    Dim RQIParams As New createRestoreQuarantineItemTask_Params With {
                        .quarantineItemsIds = TL.ToArray,
                        .addExclusionInPolicy = restoreExclusion,
                        .locationToRestore = restorePath
                    }

                    BridaTix_API.createRestoreQuarantineItemTask(_ACCESSURL, _APIKEY, RQIParams, "computers")

                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")

                    UC_QI.GC_QuarantinedItems.BeginInvoke(New MethodInvoker(AddressOf UC_QI.loadQaurantineItemsList))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_Malware"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Malware History")

                    ' Each history tab follows the same pattern: set the description, queue that
                    ' control's loader on its grid, then pause.
                    UC_MH.GC_History_Malware.BeginInvoke(New MethodInvoker(AddressOf UC_MH.loadMalwareHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_EDR"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading EDR Incident History")

                    UC_EDR.GC_History_EDR.BeginInvoke(New MethodInvoker(AddressOf UC_EDR.loadEDRHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_QuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")

                    ' Unlike most tabs, no pause follows, so the wait form may close as soon as
                    ' the load is started.
                    If Not UC_QI.BW_LoadData.IsBusy Then UC_QI.BW_LoadData.RunWorkerAsync("LoadQuarantineItemsList")

                Case "XTP_History_ThreatControl"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Threat History")

                    UC_ATC.GC_History_ThreatControl.BeginInvoke(New MethodInvoker(AddressOf UC_ATC.loadThreatControlHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_Antiphishing"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Antiphishing History")

                    UC_APH.GC_History_Antiphishing.BeginInvoke(New MethodInvoker(AddressOf UC_APH.loadAntiphishingHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_HyperDetect"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Hyper Detect History")

                    UC_HD.GC_History_Hyperdetect.BeginInvoke(New MethodInvoker(AddressOf UC_HD.loadHyperDetectHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_FW"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Firewall History")

                    UC_FW.GC_History_FW.BeginInvoke(New MethodInvoker(AddressOf UC_FW.loadFirewallHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_SandboxAnalyzer"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Sandbox Analyzer History")

                    UC_SA.GC_History_SandboxAnalyzer.BeginInvoke(New MethodInvoker(AddressOf UC_SA.loadSandboxAnalyzerHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_Ransomware"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Ransomware History")

                    UC_RW.GC_History_Ransomware.BeginInvoke(New MethodInvoker(AddressOf UC_RW.loadRansomwareHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_UserControl"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading User Control History")

                    UC_UC.GC_History_UserControl.BeginInvoke(New MethodInvoker(AddressOf UC_UC.loadUserControlHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_NetworkAttackDefense"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Network Attack Defense History")

                    UC_NAD.GC_History_NetworkAttackDefense.BeginInvoke(New MethodInvoker(AddressOf UC_NAD.loadNetworkAttackDefenseHistory))

                    Threading.Thread.Sleep(250)
                Case "XTP_History_Antiexploit"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Antiexloit History")

                    ' There is no pause after this BeginInvoke, so the wait form can close before
                    ' the antiexploit history appears.
                    UC_AE.GC_History_Antiexploit.BeginInvoke(New MethodInvoker(AddressOf UC_AE.loadAntiexploitHistory))

                Case "syncFeatures"
                    SSM.SetWaitFormCaption("Please Wait")
                    ' Only the caption is set here; the description keeps whatever text the
                    ' previous action left on the wait form.
                    _manageFeaturesService.OnDemandSync(objHost, _ACCESSURL, _APIKEY, ComputerInfo)
            End Select
        Catch ex As Exception
            ' Failures are logged and forwarded through ComputerCommandService rather than
            ' rethrown, so e.Error stays empty and the completion handler runs as if the work had
            ' succeeded.
            LogEvent("DEBUG: Exception in Background Worker - " & action, False, Nothing)
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim commandService = New ComputerCommandService(objHost)
            commandService.SendErrorMessageWithoutComputer(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork returns. It closes the wait form, then reports results
    ''' only for the install and uninstall actions.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim action As String = DirectCast(e.Result, String)
            SSM.CloseWaitForm()

            ' The mode is read again here rather than carried over from DoWork, so both handlers
            ' must see the same registration state for the checks to match.
            Dim useEndpointManagement = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)
            Select Case action
                Case "installGZ"
                    ' Success means a task id in endpoint-management mode, or a positive command
                    ' id otherwise. Any other result reports that the command could not be queued.
                    If (useEndpointManagement AndAlso _taskId IsNot Nothing) OrElse (Not useEndpointManagement AndAlso GZInstall_cmdID > 0) Then
                        If OS = Globals.OSType.WINDOWS Then
                            MsgBox("Installation command queued", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                        Else
                            ' Non-Windows targets get an extra warning not to close the control
                            ' center before installation finishes.
                            MsgBox("Installation command queued, closing the control center before the installation has completed will cause the installation to fail.", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                        End If
                    Else
                        MsgBox("Unable to queue command", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    End If
                    ' Both ids are cleared so the next install starts from an empty result.
                    _taskId = Nothing
                    GZInstall_cmdID = Nothing

                Case "uninstallGZ"
                    ' Only the endpoint-management path can report failure. With direct commands,
                    ' "queued" is shown whatever uninstallSysaNex returned.
                    If useEndpointManagement AndAlso _taskId IsNot Nothing Then
                        MsgBox("Uninstallation command queued", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    ElseIf useEndpointManagement AndAlso _taskId Is Nothing Then
                        MsgBox("Unable to queue command", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    Else
                        MsgBox("Uninstallation command queued", 64 + MsgBoxStyle.OkOnly, "Ixrotix BridaTix")
                    End If

                    _taskId = Nothing
            End Select
        Catch ex As Exception
            ' Unlike the click handlers, errors here use the Critical icon.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub
#End Region

#Region "Functions"

#End Region

#Region "Subroutines"

#End Region

#Region "TextChanged"
    ''' <summary>
    ''' One handler serves all nine module state labels. The comparison is exact and case-sensitive,
    ''' so only the text "Enabled" turns green, and any other value, including an empty string,
    ''' turns red.
    ''' </summary>
    Private Sub lbl_module_TextChanged(sender As System.Object, e As EventArgs) Handles lblModule2State.TextChanged, lblModule1State.TextChanged, lblModule9State.TextChanged, lblModule8State.TextChanged, lblModule7State.TextChanged, lblModule6State.TextChanged, lblModule5State.TextChanged, lblModule4State.TextChanged, lblModule3State.TextChanged
        Dim lbl As LabelControl = DirectCast(sender, LabelControl)

        If lbl.Text = "Enabled" Then
            lbl.ForeColor = Color.Green
        Else
            lbl.ForeColor = Color.Red
        End If
    End Sub
#End Region
End Class
