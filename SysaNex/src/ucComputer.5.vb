' Drives the per-computer tab control's ribbon buttons and status labels. When a tab is selected,
' every ribbon button this handler manages is hidden, and then only the ones that page uses are
' shown again. Each history or quarantine page builds its child user control the first time it is
' shown, or again after that control was disposed, and docks it into the page. It then asks the
' shared background worker BW to load data, passing the page's name as the work argument. BW runs
' one job at a time, so a tab switch during a running job starts no new load. Status labels
' recolor themselves green or red from their text, and module labels keep a matching "State"
' label's visibility in step with their own.
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon.Handler
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports LabTech.Interfaces
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class ucComputer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Hiding all nine buttons first means each Case only has to turn on what its page needs. For
    ''' example, leaving Quarantined Items for Malware History hides Remove and Restore, and the
    ''' malware case shows Refresh again. A page with no Case keeps all nine hidden.
    ''' </summary>
    Private Sub XTC_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles XTC.SelectedPageChanged
        BBI_SaveSettings.Visibility = BarItemVisibility.Never
        BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Never
        BBI_UninstallGZ.Visibility = BarItemVisibility.Never
        BBI_InstallGZ.Visibility = BarItemVisibility.Never
        BBI_Refresh.Visibility = BarItemVisibility.Never
        BBI_RemoveQuarantinedItems.Visibility = BarItemVisibility.Never
        BBI_RestoreQuarantinedItems.Visibility = BarItemVisibility.Never
        BBI_UpdateDetails.Visibility = BarItemVisibility.Never
        BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never

        Select Case e.Page.Name
            Case XTP_Overview.Name
                ' Registration is checked again on each visit to the overview, so the mapping
                ' button follows the current state. That button is shown only while registration
                ' is not active.
                Dim isEndpointManagementActive As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)
                DisplayChangeComputerMappingButton(isEndpointManagementActive)
                BBI_SaveSettings.Visibility = BarItemVisibility.Always
                BBI_Refresh.Visibility = BarItemVisibility.Always
                ' RunWorkerAsync throws if the worker is already running, so the call is guarded.
                ' While a job runs, this load request is dropped rather than queued.
                If BW.IsBusy <> True Then
                    ' start aynchronous
                    BW.RunWorkerAsync("loadSettings")
                End If
            Case XTP_History_Malware.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    ' The child control is reused while it is alive, so its grid and state survive
                    ' switching tabs. It is rebuilt only when it was never created or has been
                    ' disposed.
                    If IsNothing(UC_MH) OrElse UC_MH.IsDisposed Then
                        ' The host, URL and key are handed to the child, along with the same
                        ' literal 3 that every sibling history control in this handler receives.
                        UC_MH = New ucHistoryMalware(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        ' The control is added to the page only after Dock and ComputerID are set,
                        ' so it appears already filled and bound to this computer.
                        XTP_History_Malware.Controls.Add(UC_MH)
                    End If
                    If BW.IsBusy <> True Then
                        ' The worker receives this page's name as its argument. That string is the
                        ' same text as the tab's Name.
                        BW.RunWorkerAsync("XTP_History_Malware")
                    End If
                Catch ex As Exception
                    ' An error while building the control or starting the worker shows a critical
                    ' message box. The tab stays selected, and its buttons remain as set above.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' This is the EDR history page, with the same reuse-or-rebuild and guarded-load steps
            ' as the malware page.
            Case XTP_History_EDR.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_EDR) OrElse UC_EDR.IsDisposed Then
                        ' A rebuilt control is bound to the current ComputerID at creation time. A
                        ' reused control keeps the ComputerID it was given then.
                        UC_EDR = New ucHistoryEDR(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_EDR.Controls.Add(UC_EDR)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_EDR")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The threat-control history page uses the same pattern: build or reuse the control,
            ' then request a load only if BW is idle.
            Case XTP_History_ThreatControl.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_ATC) OrElse UC_ATC.IsDisposed Then
                        UC_ATC = New ucHistoryATC(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_ThreatControl.Controls.Add(UC_ATC)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_ThreatControl")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The antiphishing history page follows the same steps. Its worker argument again
            ' equals its page name.
            Case XTP_History_Antiphishing.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_APH) OrElse UC_APH.IsDisposed Then
                        UC_APH = New ucHistoryAph(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_Antiphishing.Controls.Add(UC_APH)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_Antiphishing")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The HyperDetect history page follows the same steps as the pages above.
            Case XTP_History_HyperDetect.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_HD) OrElse UC_HD.IsDisposed Then
                        UC_HD = New ucHistoryHD(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_HyperDetect.Controls.Add(UC_HD)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_HyperDetect")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The firewall history page follows the same steps as the pages above.
            Case XTP_History_FW.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_FW) OrElse UC_FW.IsDisposed Then
                        UC_FW = New ucHistoryFW(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_FW.Controls.Add(UC_FW)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_FW")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The sandbox analyzer history page follows the same steps as the pages above.
            Case XTP_History_SandboxAnalyzer.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_SA) OrElse UC_SA.IsDisposed Then
                        UC_SA = New ucHistorySA(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_SandboxAnalyzer.Controls.Add(UC_SA)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_SandboxAnalyzer")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The ransomware history page follows the same steps as the pages above.
            Case XTP_History_Ransomware.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_RW) OrElse UC_RW.IsDisposed Then
                        UC_RW = New ucHistoryRW(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_Ransomware.Controls.Add(UC_RW)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_Ransomware")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The user-control history page follows the same steps as the pages above.
            Case XTP_History_UserControl.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_UC) OrElse UC_UC.IsDisposed Then
                        UC_UC = New ucHistoryUC(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_UserControl.Controls.Add(UC_UC)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_UserControl")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The network attack defense history page follows the same steps as the pages above.
            Case XTP_History_NetworkAttackDefense.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_NAD) OrElse UC_NAD.IsDisposed Then
                        UC_NAD = New ucHistoryNAD(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_NetworkAttackDefense.Controls.Add(UC_NAD)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_NetworkAttackDefense")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' The antiexploit history page follows the same steps as the pages above.
            Case XTP_History_Antiexploit.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_AE) OrElse UC_AE.IsDisposed Then
                        UC_AE = New ucHistoryAE(objHost, _ACCESSURL, _APIKEY, 3) With {
                            .Dock = DockStyle.Fill,
                            .BorderStyle = BorderStyle.None,
                            .ComputerID = Me.ComputerID}
                        XTP_History_Antiexploit.Controls.Add(UC_AE)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_History_Antiexploit")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            ' Quarantined Items is the only page here that shows the Remove and Restore buttons
            ' alongside Refresh.
            Case XTP_QuarantinedItems.Name
                BBI_Refresh.Visibility = BarItemVisibility.Always
                BBI_RemoveQuarantinedItems.Visibility = BarItemVisibility.Always
                BBI_RestoreQuarantinedItems.Visibility = BarItemVisibility.Always
                Try
                    If IsNothing(UC_QI) OrElse UC_QI.IsDisposed Then
                        UC_QI = New ucQuarantinedItems(objHost, _ACCESSURL, _APIKEY, 3)
                        UC_QI.Dock = DockStyle.Fill
                        UC_QI.BorderStyle = BorderStyle.None
                        UC_QI.ComputerID = Me.ComputerID
                        ' Of all the child controls built in this handler, only the quarantine
                        ' control is also given the ClientID.
                        UC_QI.ClientID = Me.ClientID
                        XTP_QuarantinedItems.Controls.Add(UC_QI)
                    End If
                    If BW.IsBusy <> True Then
                        BW.RunWorkerAsync("XTP_QuarantinedItems")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Although named as a click handler, this is wired to TextChanged. The label turns green only
    ''' when its text is exactly "Current"; any other text, including empty, turns it red.
    ''' </summary>
    Private Sub lbl_signatureCurrent_Click(sender As Object, e As EventArgs) Handles lbl_signatureCurrent.TextChanged
        Dim lbl As DevExpress.XtraEditors.LabelControl = CType(sender, DevExpress.XtraEditors.LabelControl)
        If lbl.Text = "Current" Then
            lbl.ForeColor = Color.Green
        Else
            lbl.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' The label is green only for the exact text "No Detections" and red for anything else. The
    ''' click handler below depends on the red text being "Malware Detected".
    ''' </summary>
    Private Sub lbl_malwareDetected_TextChanged(sender As Object, e As EventArgs) Handles lbl_malwareDetected.TextChanged
        Dim lbl As DevExpress.XtraEditors.LabelControl = CType(sender, DevExpress.XtraEditors.LabelControl)
        If lbl.Text = "No Detections" Then
            lbl.ForeColor = Color.Green
        Else
            lbl.ForeColor = Color.Red
        End If
    End Sub


    ''' <summary>
    ''' This follows the same rule as the detection label: green only for the exact text "No
    ''' Infections", red otherwise.
    ''' </summary>
    Private Sub lbl_malwareInfected_TextChanged(sender As Object, e As EventArgs) Handles lbl_malwareInfected.TextChanged
        Dim lbl As DevExpress.XtraEditors.LabelControl = CType(sender, DevExpress.XtraEditors.LabelControl)
        If lbl.Text = "No Infections" Then
            lbl.ForeColor = Color.Green
        Else
            lbl.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' The click navigates only when the label reads "Malware Detected". For other texts, such as
    ''' "No Detections", it does nothing.
    ''' </summary>
    Private Sub lbl_malwareDetected_Click(sender As Object, e As EventArgs) Handles lbl_malwareDetected.Click
        If lbl_malwareDetected.Text = "Malware Detected" Then
            ' Focus is moved to this control before ShowTab switches to the "Antimalware" tab.
            Me.Focus()
            ShowTab("Antimalware")
        End If

    End Sub

    ''' <summary>
    ''' The partner label is found by naming convention: lblModule3 pairs with lblModule3State. The
    ''' search is recursive through all child controls, and the partner's visibility is copied from
    ''' the module label.
    ''' </summary>
    Private Sub lblModule_VisibleChanged(sender As Object, e As EventArgs) Handles lblModule1.VisibleChanged, lblModule2.VisibleChanged, lblModule3.VisibleChanged, lblModule4.VisibleChanged, lblModule5.VisibleChanged, lblModule6.VisibleChanged, lblModule7.VisibleChanged, lblModule8.VisibleChanged, lblModule9.VisibleChanged
        Try
            Dim lblModule As DevExpress.XtraEditors.LabelControl = CType(sender, DevExpress.XtraEditors.LabelControl)
            Dim lblState As Control() = Me.Controls.Find(lblModule.Name & "State", True)
            ' Visibility is changed only when exactly one match is found. Zero or duplicate
            ' matches leave the state label as it is, and any exception is ignored.
            If lblState.Count = 1 Then
                lblState(0).Visible = lblModule.Visible
            End If
        Catch ex As Exception
            'DO NOTHING
        End Try
    End Sub

    Private Sub lbl_LoadMessage_Click(sender As Object, e As EventArgs) Handles lbl_LoadMessage.Click

    End Sub

    ''' <summary>
    ''' Values whose text is longer than five characters display as "Additional Details". Null
    ''' values and shorter values keep their default text. For example, "abc" (3 characters) shows
    ''' as is, while a 40-character link shows the fixed caption.
    ''' </summary>
    Private Sub RepositoryItemHyperLinkEdit1_CustomDisplayText(sender As Object, e As CustomDisplayTextEventArgs) Handles RepositoryItemHyperLinkEdit1.CustomDisplayText
        If e.Value IsNot Nothing AndAlso e.Value.ToString.Length > 5 Then
            ' Only DisplayText changes here; e.Value is left as it was.
            e.DisplayText = "Additional Details"
        End If


    End Sub

    ''' <summary>
    ''' The user must answer Yes before anything runs. After Yes, the sync is queued on BW only if
    ''' it is idle; otherwise the request is dropped without any message.
    ''' </summary>
    Private Sub BBI_SyncFeaturesGZ_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_SyncFeaturesGZ.ItemClick
        Try
            If MsgBox("This action synchronizes the Ixrotix features on the selected computers based on the mapping of clients to BridaTix companies. Continue? ", vbYesNo, "Ixrotix BridaTix") = MsgBoxResult.Yes Then
                If BW.IsBusy <> True Then
                    ' start aynchronous
                    BW.RunWorkerAsync("syncFeatures")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' The caption depends on registration state: "Sync" when active, "Install" when not. The
    ''' button is made visible in both cases.
    ''' </summary>
    Private Sub DisplayBBIInstallButton()
        Dim endpointManagementRegistrationActive As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)
        If endpointManagementRegistrationActive Then
            BBI_InstallGZ.Caption = "Sync BridaTix"
        Else
            BBI_InstallGZ.Caption = "Install BridaTix"
        End If
        BBI_InstallGZ.Visibility = BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' This toggle is the reverse of registration state: the mapping button is hidden while
    ''' registration is active and shown when it is not.
    ''' </summary>
    Private Sub DisplayChangeComputerMappingButton(isEndpointManagementActive As Boolean)
        If isEndpointManagementActive Then
            BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Never
        Else
            BBI_ChangeComputerMapping.Visibility = BarItemVisibility.Always
        End If
    End Sub

End Class
