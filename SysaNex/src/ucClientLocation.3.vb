' Sets up the toolbar and builds each tab's child view on the client location screen as the user
' moves between tabs. The page-changed handler first hides some toolbar items, then shows the
' items that fit the chosen page. On the first visit to a page, or after its child was disposed,
' it creates that page's child control and hands it the same host, client and location values. It
' then starts the shared BW worker with the page's name. The overview, manual deployment and
' malware history pages are set up instead from their own visibility-changed handlers, which also
' hide their buttons when the page is no longer visible. Exceptions caught in these handlers go to
' a critical message box and are not rethrown.
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports System.Linq
Imports Newtonsoft.Json
Imports LabTech.Interfaces
Partial Public Class ucClientLocation
    Inherits System.Windows.Forms.UserControl

#Region "Page"

    ''' <summary>
    ''' Runs on every tab switch, including a return to a page already built, so a revisit keeps the
    ''' existing child and only starts a new background load.
    ''' </summary>
    Private Sub XTC_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XTC.SelectedPageChanged
        Try
            ' Hide all actions/filters in the toolbar bar.
            BSI_Actions.Visibility = BarItemVisibility.Never
            ' Only these three items are reset. BBI_Refresh and BBI_CreateTask_Scan are shown by
            ' some cases below but are not hidden here, so their state carries over from earlier
            ' pages unless another handler hides them.
            BBI_ExcludeOn.Visibility = BarItemVisibility.Never
            BBI_ExcludeOff.Visibility = BarItemVisibility.Never

            ' Matching on the page's Name means a null e.Page throws here and ends up in the outer
            ' Catch. The existing comment there explains that this case is not reported.
            Select Case e.Page.Name
                ' The Overview, Deployment, Quarantined Items, Malware and Threat Control cases do
                ' nothing in this handler. The Overview, Deployment and Malware pages get their
                ' buttons and children from their VisibleChanged handlers further down.
                Case XTP_Overview.Name


                Case XTP_EndpointActions.Name
                    BSI_Actions.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    BBI_CreateTask_Scan.Visibility = BarItemVisibility.Always


                    ' The child is built only when it was never created or has been disposed, so
                    ' one instance is reused across visits. ClientID and LocationID are copied
                    ' into it only at creation in this code.
                    If IsNothing(UC_ET) OrElse UC_ET.IsDisposed Then
                        ' The True argument and ScreenSource are passed the same way to the
                        ' exclusions and manual deployment children, while the history children
                        ' take the access URL and API key instead.
                        UC_ET = New ucManagedEndpointTasks(objHost, True, ScreenSource)
                        UC_ET.ClientID = ClientID
                        UC_ET.LocationID = LocationID
                        UC_ET.Dock = DockStyle.Fill
                        UC_ET.BorderStyle = BorderStyle.None
                        XTP_EndpointActions.Controls.Add(UC_ET)
                    End If

                    ' RunWorkerAsync throws if the worker is already running, so the IsBusy check
                    ' avoids that. The side effect is that a tab switch made during another load
                    ' starts no load for this page.
                    If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_EndpointActions")

                ' Left empty here because XTP_Deployment_VisibleChanged sets up this page's
                ' buttons and child when it becomes visible.
                Case XTP_Deployment.Name


                ' This is the only page that shows the two exclusion buttons, and the reset at the
                ' top of the handler hides them again on the next switch.
                Case XTP_DeploymentExclusions.Name
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    BBI_ExcludeOn.Visibility = BarItemVisibility.Always
                    BBI_ExcludeOff.Visibility = BarItemVisibility.Always

                    ' Same create-once pattern as the endpoint tasks page: the child is docked to
                    ' fill the tab with no border before it is added to the tab's Controls.
                    If IsNothing(UC_DE) OrElse UC_DE.IsDisposed Then
                        UC_DE = New ucDeploymentExclusions(objHost, True, ScreenSource)
                        UC_DE.ClientID = ClientID
                        UC_DE.LocationID = LocationID
                        UC_DE.Dock = DockStyle.Fill
                        UC_DE.BorderStyle = BorderStyle.None
                        XTP_DeploymentExclusions.Controls.Add(UC_DE)
                    End If

                    If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_DeploymentExclusions")
                ' Unlike the history pages below, this case has no inner Try, so a failure here
                ' reaches the outer Catch.
                Case XTP_DeploymentHistory.Name
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If IsNothing(UC_DH) OrElse UC_DH.IsDisposed Then
                        ' The history-style children take the access URL and API key, where the
                        ' task and exclusion children took a Boolean flag instead.
                        UC_DH = New ucHistory(objHost, _ACCESSURL, _APIKEY, ScreenSource)
                        UC_DH.ClientID = ClientID
                        UC_DH.LocationID = LocationID
                        UC_DH.Dock = DockStyle.Fill
                        UC_DH.BorderStyle = BorderStyle.None
                        XTP_DeploymentHistory.Controls.Add(UC_DH)
                    End If

                    If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_DeploymentHistory")


                ' No toolbar items or child are set up for this page. After the reset at the top,
                ' only items this handler does not hide, such as Refresh, can remain visible.
                Case XTP_QuarantinedItems.Name

                Case XTP_History_Malware.Name


                Case XTP_History_EDR.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    ' This inner Try shows failures to the user. Cases without one (endpoint
                    ' tasks, exclusions, deployment history) fall through to the outer Catch,
                    ' which shows them as well.
                    Try
                        If IsNothing(UC_EDR) OrElse UC_EDR.IsDisposed Then
                            ' The object initializer sets docking, border and both IDs before the
                            ' control is added to the page, matching the order used in the cases
                            ' above.
                            UC_EDR = New ucHistoryEDR(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_EDR.Controls.Add(UC_EDR)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_EDR")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try

                ' Nothing is set up for this page in the shown handlers.
                Case XTP_History_ThreatControl.Name


                Case XTP_History_Antiphishing.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_APH) OrElse UC_APH.IsDisposed Then
                            ' Each history case from here down repeats the same steps: show
                            ' Refresh, create the child if missing or disposed, add it, and queue
                            ' the worker with the page name.
                            UC_APH = New ucHistoryAph(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_Antiphishing.Controls.Add(UC_APH)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_Antiphishing")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try

                Case XTP_History_HyperDetect.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_HD) OrElse UC_HD.IsDisposed Then
                            UC_HD = New ucHistoryHD(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_HyperDetect.Controls.Add(UC_HD)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_HyperDetect")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try


                Case XTP_History_FW.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_FW) OrElse UC_FW.IsDisposed Then
                            UC_FW = New ucHistoryFW(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_FW.Controls.Add(UC_FW)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_FW")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try


                Case XTP_History_Ransomware.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_RW) OrElse UC_RW.IsDisposed Then
                            UC_RW = New ucHistoryRW(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_Ransomware.Controls.Add(UC_RW)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_Ransomware")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try

                Case XTP_History_SandboxAnalyzer.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_SA) OrElse UC_SA.IsDisposed Then
                            UC_SA = New ucHistorySA(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_SandboxAnalyzer.Controls.Add(UC_SA)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_SandboxAnalyzer")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try


                Case XTP_History_UserControl.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_UC) OrElse UC_UC.IsDisposed Then
                            UC_UC = New ucHistoryUC(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_UserControl.Controls.Add(UC_UC)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_UserControl")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try

                Case XTP_History_NetworkAttackDefense.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_NAD) OrElse UC_NAD.IsDisposed Then
                            UC_NAD = New ucHistoryNAD(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_NetworkAttackDefense.Controls.Add(UC_NAD)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_NetworkAttackDefense")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try


                Case XTP_History_Antiexploit.Name
                    ' Show Refresh button
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    Try
                        If IsNothing(UC_AE) OrElse UC_AE.IsDisposed Then
                            UC_AE = New ucHistoryAE(objHost, _ACCESSURL, _APIKEY, ScreenSource) With {
                                .Dock = DockStyle.Fill,
                                .BorderStyle = BorderStyle.None,
                                .LocationID = LocationID,
                                .ClientID = ClientID
                            }
                            XTP_History_Antiexploit.Controls.Add(UC_AE)
                        End If

                        If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_Antiexploit")
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Try

            End Select

        Catch ex As Exception
            ' Hiding the shown page before the next one is shown leaves no page selected for a
            ' moment, and that change (e.Page Nothing) is not an error to show.
            If e.Page IsNot Nothing Then MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    '' XTP OVERVIEW

    Private Sub XTP_Overview_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XTP_Overview.VisibleChanged

        ' Prevent addons from showing up when navigating on the client center of LT
        If Not XTP_Overview.PageVisible Then
            ' Hiding the button when the page loses visibility keeps it from lingering in the
            ' shared toolbar after the user leaves this page.
            BBI_SaveSettings.Visibility = BarItemVisibility.Never
        Else
            ' The button is shown only while the parent is visible and focus is inside this
            ' control. A visibility change while the screen is in the background therefore leaves
            ' the button hidden.
            If Me.Parent.Visible AndAlso Me.ContainsFocus Then
                BBI_SaveSettings.Visibility = BarItemVisibility.Always
            End If
        End If

    End Sub

    '' XTP MANUAL DEPLOYMENT
    Private Sub XTP_Deployment_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XTP_Deployment.VisibleChanged
        ' Unlike the Overview and Malware handlers, this branch does not check focus or parent
        ' visibility, so the buttons appear whenever the page becomes visible.
        Try
            ' Prevent addons from showing up when navigating on the client center of LT
            If Not XTP_Deployment.PageVisible Then
                BBI_InstallGZ.Visibility = BarItemVisibility.Never
                BBI_UninstallGZ.Visibility = BarItemVisibility.Never
                BBI_Refresh.Visibility = BarItemVisibility.Never
                BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
            Else

                ' The caption is changed only in this direction. Nothing here restores the earlier
                ' caption if the registration later becomes inactive.
                If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                    BBI_InstallGZ.Caption = "Sync BridaTix"
                End If
                BBI_InstallGZ.Visibility = BarItemVisibility.Always
                ' The install and uninstall buttons are shown but disabled, and greyed with RGB
                ' 217,217,217 in a regular font. The ucManualDeployment child receives the same
                ' button objects, so it can change their state.
                BBI_InstallGZ.Enabled = False
                BBI_InstallGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                BBI_InstallGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                BBI_UninstallGZ.Visibility = BarItemVisibility.Always
                BBI_UninstallGZ.Enabled = False
                BBI_UninstallGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                BBI_UninstallGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                ' The sync button is visible only while the unification registration is active,
                ' but it is disabled and greyed the same way in both cases.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                Else
                    BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                End If

                BBI_SyncFeaturesGZ.Enabled = False
                BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                BBI_Refresh.Visibility = BarItemVisibility.Always

                ' The three toolbar buttons are passed in at construction. A child created on a
                ' later visit, after disposal, gets the same button instances.
                If IsNothing(UC_MD) OrElse UC_MD.IsDisposed Then
                    UC_MD = New ucManualDeployment(objHost, _ACCESSURL, _APIKEY, True, ScreenSource, BBI_SyncFeaturesGZ, BBI_InstallGZ, BBI_UninstallGZ)
                    UC_MD.ClientID = ClientID
                    UC_MD.LocationID = LocationID
                    UC_MD.Dock = DockStyle.Fill
                    UC_MD.BorderStyle = BorderStyle.None
                    XTP_Deployment.Controls.Add(UC_MD)
                End If
                ' The worker is queued after the child exists, using the same busy check as the
                ' tab handler, so a load started on another page blocks this one.
                If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_Deployment")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try

    End Sub
    '' XTP HISTORY (MALWARE HISTORY)
    Private Sub XTP_History_Malware_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XTP_History_Malware.VisibleChanged
        ' Prevent addons from showing up when navigating on the client center of LT
        If Not XTP_History_Malware.PageVisible Then
            ' Only Refresh is managed here. The other toolbar items are left to the page-changed
            ' handler's reset.
            BBI_Refresh.Visibility = BarItemVisibility.Never
        Else
            ' The same focus and parent-visibility gate as the Overview page applies, so the child
            ' is built and loaded only when the screen is actually in front of the user.
            If Me.Parent.Visible AndAlso Me.ContainsFocus Then
                BBI_Refresh.Visibility = BarItemVisibility.Always
                Try
                    ' The child is created lazily, like the other history pages, with docking,
                    ' border and both IDs set before it is added.
                    If IsNothing(UC_MH) OrElse UC_MH.IsDisposed Then
                        UC_MH = New ucHistoryMalware(objHost, _ACCESSURL, _APIKEY, ScreenSource)
                        UC_MH.Dock = DockStyle.Fill
                        UC_MH.BorderStyle = BorderStyle.None
                        UC_MH.LocationID = LocationID
                        UC_MH.ClientID = ClientID
                        XTP_History_Malware.Controls.Add(UC_MH)
                    End If

                    ' The page name passed to the worker is the same string form as the other
                    ' cases, and the load is skipped if the worker is already busy.
                    If Not BW.IsBusy Then BW.RunWorkerAsync("XTP_History_Malware")
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Try
            End If

        End If
    End Sub

#End Region

End Class
