' Handles the tab-page and toolbar side of the client/location control. When a history or
' quarantine page becomes visible, its child control is created on demand and a shared
' BackgroundWorker is started with the page name as its argument. BW_DoWork shows a wait form and
' branches on that string, mostly posting each child grid's load method to the UI thread with
' BeginInvoke and then pausing briefly; RunWorkerCompleted closes the wait form. Toolbar buttons
' either forward to the child controls or, for quarantine remove and restore, gather selected row
' handles into UC_QI.selectedRows and restore options into restoreExclusion and restorePath before
' starting the worker with an action name. Every start is skipped while the worker is busy, so a
' click during a load is dropped rather than queued.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar.ViewInfo
Imports LabTech.Interfaces
Imports Newtonsoft.Json
Partial Public Class ucClientLocation
    Inherits UserControl

#Region "Tab Methods"

#Region "Control Center"
#Region "Quarantine"
    ''' <summary>
    ''' Refresh is shown only when the threat-history page is visible, the parent is visible and
    ''' this control holds focus. In that case the history control is built if needed, given the
    ''' current client and location, and a load is requested through the worker.
    ''' </summary>
    Private Sub XTP_History_ThreatControl_VisibleChanged(sender As Object, e As EventArgs) Handles XTP_History_ThreatControl.VisibleChanged
        If XTP_History_ThreatControl.PageVisible = False Then
            BBI_Refresh.Visibility = BarItemVisibility.Never
        Else
            If Parent.Visible = True Then
                If ContainsFocus = True Then
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    Try
                        ' A disposed instance is replaced, so a page reopened after its child was
                        ' torn down still gets a working control; a live instance is kept and only
                        ' reloaded.
                        If IsNothing(UC_ATC) OrElse UC_ATC.IsDisposed = True Then
                            UC_ATC = New ucHistoryATC(objHost, _ACCESSURL, _APIKEY, ScreenSource)
                            UC_ATC.Dock = DockStyle.Fill
                            UC_ATC.BorderStyle = BorderStyle.None
                            UC_ATC.LocationID = LocationID
                            UC_ATC.ClientID = ClientID
                            XTP_History_ThreatControl.Controls.Add(UC_ATC)
                        End If
                        ' The string must match a Case label in BW_DoWork. A name with no matching
                        ' Case makes the worker open and close the wait form without loading
                        ' anything.
                        If Not BW.IsBusy = True Then BW.RunWorkerAsync("XTP_History_ThreatControl")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same pattern as the threat-history page. The remove and restore buttons are hidden
    ''' together with Refresh whenever this page is hidden, and they are shown only under the same
    ''' focus conditions.
    ''' </summary>
    Private Sub XTP_QuarantineItems_VisibleChanged(sender As Object, e As EventArgs) Handles XTP_QuarantinedItems.VisibleChanged
        If XTP_QuarantinedItems.PageVisible = False Then
            BBI_RemoveQuarantinedItems.Visibility = BarItemVisibility.Never
            BBI_RestoreQuarantinedItems.Visibility = BarItemVisibility.Never
            BBI_Refresh.Visibility = BarItemVisibility.Never
        Else
            If Parent.Visible = True Then
                If ContainsFocus = True Then
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    BBI_RemoveQuarantinedItems.Visibility = BarItemVisibility.Always
                    BBI_RestoreQuarantinedItems.Visibility = BarItemVisibility.Always
                    Try
                        If IsNothing(UC_QI) OrElse UC_QI.IsDisposed = True Then
                            UC_QI = New ucQuarantinedItems(objHost, _ACCESSURL, _APIKEY, ScreenSource)
                            UC_QI.Dock = DockStyle.Fill
                            UC_QI.BorderStyle = BorderStyle.None
                            UC_QI.ClientID = ClientID
                            UC_QI.LocationID = LocationID
                            XTP_QuarantinedItems.Controls.Add(UC_QI)
                        End If
                        ' BW_DoWork does not load this list itself; it starts the child's own
                        ' BW_LoadData worker.
                        If Not BW.IsBusy = True Then BW.RunWorkerAsync("XTP_QuarantinedItems")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try
                End If
            End If
        End If
    End Sub
#End Region

#End Region

#End Region

#Region "Tab Threading"
    ''' <summary>
    ''' Runs on a background thread. e.Result is set to the argument before anything can throw, so
    ''' RunWorkerCompleted always receives the page or action name. Most branches update the
    ''' wait-form text, post a child's load method with BeginInvoke, which returns at once, and then
    ''' sleep 250 ms, so the worker and its wait form last at least that long. The remove and
    ''' restore branches call the API from this thread.
    ''' </summary>
    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim from As String = e.Argument
        e.Result = from
        ' Opened before the Select and closed in RunWorkerCompleted, or in the Catch below when a
        ' branch fails.
        SSM.ShowWaitForm()
        Try
            Select Case from
#Region "Control Center"
                ' No load is posted for the overview; only the wait-form text changes.
                Case "XTP_Overview"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Overview")
                Case "XTP_Deployment"
                    ' BeginInvoke runs the load on the thread that owns the grid, because WinForms
                    ' controls must not be touched from this worker thread. Both calls are posted
                    ' without waiting, so the worker can finish before the lists are filled.
                    UC_MD.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf UC_MD.loadDeployComputerList))
                    UC_MD.BeginInvoke(New MethodInvoker(AddressOf UC_MD.loadSearchFolderList))

                Case "XTP_EndpointActions"
                    UC_ET.GC_EndpointTasks.BeginInvoke(New MethodInvoker(AddressOf UC_ET.LoadComputerList))
                    UC_ET.BeginInvoke(New MethodInvoker(AddressOf UC_ET.loadSearchFolderList))

                Case "XTP_DeploymentExclusions"
                    UC_DE.GC_DeploymentExclusions.BeginInvoke(New MethodInvoker(AddressOf UC_DE.LoadExcludeComputerList))
                    UC_DE.BeginInvoke(New MethodInvoker(AddressOf UC_DE.loadSearchFolderList))

                Case "XTP_DeploymentHistory"
                    UC_DH.GC_DeploymentHistory.BeginInvoke(New MethodInvoker(AddressOf UC_DH.loadDeploymentHistory))
                Case "XTP_History_Malware"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Malware History")
                    UC_MH.GC_History_Malware.BeginInvoke(New MethodInvoker(AddressOf UC_MH.loadMalwareHistory))
                    ' Each history branch below repeats these three steps: set the wait-form text,
                    ' post the child's load, and sleep 250 ms.
                    Threading.Thread.Sleep(250)

                Case "XTP_History_EDR"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading EDR Incident History")
                    UC_EDR.GC_History_EDR.BeginInvoke(New MethodInvoker(AddressOf UC_EDR.loadEDRHistory))
                    Threading.Thread.Sleep(250)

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

                Case "XTP_History_Ransomware"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Ransomware History")
                    UC_RW.GC_History_Ransomware.BeginInvoke(New MethodInvoker(AddressOf UC_RW.loadRansomwareHistory))
                    Threading.Thread.Sleep(250)

                Case "XTP_History_SandboxAnalyzer"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Sandbox Analyzer History")
                    UC_SA.GC_History_SandboxAnalyzer.BeginInvoke(New MethodInvoker(AddressOf UC_SA.loadSandboxAnalyzerHistory))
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
                    UC_AE.GC_History_Antiexploit.BeginInvoke(New MethodInvoker(AddressOf UC_AE.loadAntiexploitHistory))
                    Threading.Thread.Sleep(250)

                Case "XTP_QuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")
                    ' A command string starts the child's worker, and no new load starts if that
                    ' worker is busy. The outer worker can complete and close the wait form while
                    ' that inner load is still running.
                    If Not UC_QI.BW_LoadData.IsBusy Then UC_QI.BW_LoadData.RunWorkerAsync("LoadQuarantineItemsList")
                    Threading.Thread.Sleep(250)
                Case "removeQuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Deleting selected items from Quarantine")
                    Dim quarantineItems As New List(Of String)
                    ' UC_QI.selectedRows is filled by BBI_RemoveQuarantinedItems_ItemClick before
                    ' this branch runs. Only rows whose CanRemove cell is True are sent; with
                    ' three selected rows where one has CanRemove False, the array holds two item
                    ' IDs.
                    For Each selectedRow In UC_QI.selectedRows
                        If UC_QI.GV_QuarantinedItems.GetRowCellValue(selectedRow, UC_QI.GC_QuarantinedItems_CanRemove) = True Then
                            quarantineItems.Add(UC_QI.GV_QuarantinedItems.GetRowCellValue(selectedRow, UC_QI.GC_QuarantinedItems_ItemID))
                        End If
                    Next
                    Dim data As New createRemoveQuarantineItemTask_Params With {.quarantineItemsIds = quarantineItems.ToArray}
                    ' The delete request is made from the worker thread with the scope
                    ' "computers". The list reload is posted only after the call returns, so the
                    ' grid reflects the request.
                    BridaTix_API.createRemoveQuarantineItemTask(_ACCESSURL, _APIKEY, data, "computers")
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")
                    UC_QI.GC_QuarantinedItems.BeginInvoke(New MethodInvoker(AddressOf UC_QI.loadQaurantineItemsList))
                    Threading.Thread.Sleep(250)
                Case "restoreQuarantinedItems"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Restoring selected items from Quarantine")
                    Dim quarantineItems As New List(Of String)
                    For Each selectedRow In UC_QI.selectedRows
                        ' Uses the same filter as removal, but on the CanRestore column.
                        If UC_QI.GV_QuarantinedItems.GetRowCellValue(selectedRow, UC_QI.GC_QuarantinedItems_CanRestore) = True Then
                            quarantineItems.Add(UC_QI.GV_QuarantinedItems.GetRowCellValue(selectedRow, UC_QI.GC_QuarantinedItems_ItemID))
                        End If
                    Next
                    ' restoreExclusion and restorePath are set from the restore dialog in
                    ' BBI_RestoreQuarantinedItems_ItemClick before the worker starts. restorePath
                    ' is Nothing unless the custom-location option was chosen.
                    Dim data As New createRestoreQuarantineItemTask_Params With {.quarantineItemsIds = quarantineItems.ToArray, .addExclusionInPolicy = restoreExclusion, .locationToRestore = restorePath}
                    BridaTix_API.createRestoreQuarantineItemTask(_ACCESSURL, _APIKEY, data, "computers")
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Loading Quarantined Items from BridaTix")
                    UC_QI.GC_QuarantinedItems.BeginInvoke(New MethodInvoker(AddressOf UC_QI.loadQaurantineItemsList))
                    Threading.Thread.Sleep(250)

                Case "saveSettings"
                    SSM.SetWaitFormCaption("Please Wait")
                    SSM.SetWaitFormDescription("Saving")
                    ' saveSettings is called on the worker thread, not on the UI thread.
                    saveSettings()
                    Threading.Thread.Sleep(250)

#End Region

            End Select
        Catch ex As Exception
            ' On any failure in a branch, the wait form is closed before the message is shown.
            ' RunWorkerCompleted still runs afterwards because the exception does not leave
            ' DoWork.
            SSM.CloseWaitForm()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, including when DoWork caught an exception. It
    ''' closes the wait form that DoWork opened.
    ''' </summary>
    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim from As String = e.Result
            SSM.CloseWaitForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

#End Region

    Private Sub NBC_SelectedLinkChanged(sender As Object, e As NavBarSelectedLinkChangedEventArgs) Handles NBC.SelectedLinkChanged
        ' ShowTab receives the link's caption text, not a page name, so captions must match what
        ' ShowTab expects.
        ShowTab(e.Link.Item.Caption)
    End Sub

#Region "Bar Button Items"

    Private Sub BBI_InstallGZ_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_InstallGZ.ItemClick
        ' Deployment toolbar clicks are forwarded unchanged, with their sender and event args, to
        ' the matching child control.
        UC_MD.ACTION_INSTALL(sender, e)
    End Sub
    Private Sub BBI_UninstallGZ_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_UninstallGZ.ItemClick
        UC_MD.ACTION_UNINSTALL(sender, e)
    End Sub
    Private Sub BBI_ExcludeOn_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ExcludeOn.ItemClick
        UC_DE.actionEnableExclude(sender, e)
    End Sub
    Private Sub BBI_ExcludeOff_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ExcludeOff.ItemClick
        UC_DE.ActionDisableExclude(sender, e)
    End Sub
    ''' <summary>
    ''' The settings dialog is reused while it is still alive and recreated otherwise. It is filled
    ''' with the current client, location and mapped company ID before it is shown modally, and it
    ''' is disposed after either result, so the next click builds a new instance.
    ''' </summary>
    Private Sub BBI_DeploymentSettings_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_DeploymentSettings.ItemClick
        Try
            If IsNothing(F_DS) OrElse F_DS.IsDisposed = True Then
                F_DS = New frmDeploymentSettings(objHost, _ACCESSURL, _APIKEY, ScreenSource)
            End If
            F_DS.ClientID = ClientID
            F_DS.LocationID = LocationID
            ' The BridaTix company ID is looked up again on every open instead of being cached.
            F_DS.GZCustomerID = Functions._getGZCompanyIDByCWAClientID(objHost, ClientID)
            ' Blocks until the dialog closes, so the result check below sees the user's choice.
            F_DS.ShowDialog()
            If F_DS.DialogResult = Windows.Forms.DialogResult.OK Then
                ' After OK the page shown is reloaded, as Refresh does.
                If Not BW.IsBusy = True Then BW.RunWorkerAsync(XTC.SelectedTabPage.Name)
                F_DS.Dispose()
            Else
                F_DS.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BBI_RemoveQuarantinedItems_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_RemoveQuarantinedItems.ItemClick
        Try
            ' Checks the selection before asking for confirmation: 0 selected rows or 100 or more
            ' stops here with a message, while 99 rows proceed.
            If UC_QI.GV_QuarantinedItems.SelectedRowsCount = 0 Then
                MsgBox("Please select which items you would like to Delete", MsgBoxStyle.Information, "Ixrotix BridaTix")
                Exit Sub
            ElseIf UC_QI.GV_QuarantinedItems.SelectedRowsCount >= 100 Then
                MsgBox("Only able to delete 100 items at a time, please select fewer items.", MsgBoxStyle.Information, "Ixrotix BridaTix")
                Exit Sub
            End If
            If MsgBox("Are you sure you want to delete the selected items from Quarantine?", MsgBoxStyle.YesNo, "Ixrotix BridaTix Confirmation") = MsgBoxResult.Yes Then
                For i = 0 To UC_QI.GV_QuarantinedItems.SelectedRowsCount - 1
                    ' In a DevExpress grid, row handles below zero belong to group rows, so only
                    ' data-row handles are passed on to the worker.
                    If UC_QI.GV_QuarantinedItems.GetSelectedRows(i) >= 0 Then
                        UC_QI.selectedRows.Add(UC_QI.GV_QuarantinedItems.GetSelectedRows(i))
                    End If
                Next
                ' The deletion itself runs in BW_DoWork under "removeQuarantinedItems", which
                ' reads the handles gathered above.
                If Not BW.IsBusy = True Then BW.RunWorkerAsync("removeQuarantinedItems")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same selection limits as removal. The restore-options dialog is shown first, and
    ''' only on OK are rows collected and the worker started.
    ''' </summary>
    Private Sub BBI_RestoreQuarantinedItems_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_RestoreQuarantinedItems.ItemClick
        Try
            If UC_QI.GV_QuarantinedItems.SelectedRowsCount = 0 Then
                MsgBox("Please select which items you would like to Restore", MsgBoxStyle.Information, "Ixrotix BridaTix")
                Exit Sub
            ElseIf UC_QI.GV_QuarantinedItems.SelectedRowsCount >= 100 Then
                MsgBox("Only able to restore 100 items at a time, please select fewer items.", MsgBoxStyle.Information, "Ixrotix BridaTix")
                Exit Sub
            End If
            If IsNothing(F_RQI) OrElse F_RQI.IsDisposed = True Then F_RQI = New frmRestoreQuarantineItems(objHost, _ACCESSURL, _APIKEY, 3)
            F_RQI.ShowDialog()
            If F_RQI.DialogResult = Windows.Forms.DialogResult.OK Then
                ' Skips group-row handles, the same way the removal handler does.
                For i = 0 To UC_QI.GV_QuarantinedItems.SelectedRowsCount - 1
                    If UC_QI.GV_QuarantinedItems.GetSelectedRows(i) >= 0 Then
                        UC_QI.selectedRows.Add(UC_QI.GV_QuarantinedItems.GetSelectedRows(i))
                    End If
                Next
                ' The dialog's choices are read here, before it is disposed; a custom path is sent
                ' only for the second restore-location option (index 1).
                restoreExclusion = F_RQI.CE_addExclusionToPolicy.Checked
                restorePath = If(F_RQI.RG_restoreLocation.SelectedIndex = 1, F_RQI.TE_restorePath.EditValue, Nothing)
                If Not BW.IsBusy = True Then BW.RunWorkerAsync("restoreQuarantinedItems")
                F_RQI.Dispose()
            Else
                F_RQI.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub BBI_Refresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Refresh.ItemClick
        ' Reloads whichever page is selected by passing its Name to the worker. Only pages whose
        ' name appears as a Case in BW_DoWork load anything.
        If Not BW.IsBusy = True Then BW.RunWorkerAsync(XTC.SelectedTabPage.Name)
    End Sub
    Private Sub BBI_CreateTask_Scan_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_CreateTask_Scan.ItemClick
        ' The scan-task click is forwarded to the endpoint-tasks control.
        UC_ET.TaskCreateScan(sender, e)
    End Sub
    Private Sub BBI_SyncFeaturesGZ_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_SyncFeaturesGZ.ItemClick
        ' The feature-sync click is forwarded to the deployment control, in the same way as
        ' install and uninstall.
        UC_MD.ACTION_SYNC_FEATURES(sender, e)
    End Sub

#End Region

End Class
