' Reacts to a tab change on the dashboard by rebuilding the toolbar for the selected page. It
' first shows the status bar and hides every toolbar button it manages. It then matches on the
' page name and shows only the buttons that page uses. Several pages build their user control on
' first visit, or again after it is disposed, and dock it into the page. Each page except
' Configuration and PackageDefaults then passes its name to the shared BackgroundWorker BW, but
' only when BW is idle. Any exception is logged with its stack trace and shown in a critical
' message box.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports LabTech.Interfaces
Imports System.ComponentModel

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The reset at the top covers button Visibility only. Captions, Enabled flags, appearance and
    ''' the ClientAddons layout changes set in the cases below stay as they are on later tab
    ''' changes.
    ''' </summary>
    Private Sub XTC_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles XTC.SelectedPageChanged

        ' This line runs before the Try, so a failure here does not reach the message box in the
        ' Catch block.
        Functions.LogEvent("DEBUG: Selected " + e.Page.Name, False, Nothing)
        Try
            ' Always show bar
            BAR_STATUS.Visible = True

            ' Hide all management buttons
            BBI_UpdateManageAllMappings.Visibility = BarItemVisibility.Never
            BBI_UpdateManageSelectedMappings.Visibility = BarItemVisibility.Never

            ' Hide all settings buttons
            BBI_SaveSettings.Visibility = BarItemVisibility.Never
            BBI_AdvancedSettings.Visibility = BarItemVisibility.Never
            BBI_Refresh.Visibility = BarItemVisibility.Never
            BBI_saveClientMapping.Visibility = BarItemVisibility.Never
            BBI_AutoMap.Visibility = BarItemVisibility.Never
            BBI_FixClientEvent.Visibility = BarItemVisibility.Never
            BBI_FixComputerEvent.Visibility = BarItemVisibility.Never
            BBI_SaveDeploymentSettings.Visibility = BarItemVisibility.Never
            BBI_RefreshPackageCache.Visibility = BarItemVisibility.Never

            ' Hide other buttons
            BBI_InstallGZ.Visibility = BarItemVisibility.Never
            BBI_UninstallGZ.Visibility = BarItemVisibility.Never
            BBI_ExcludeOn.Visibility = BarItemVisibility.Never
            BBI_ExcludeOff.Visibility = BarItemVisibility.Never
            BBI_ChangeProduct.Visibility = BarItemVisibility.Never

            ' The rule buttons and BBI_SyncFeaturesGZ are part of the reset as well. Only the EDR
            ' rules page and the deployment page show them again.
            BBI_RuleAdd.Visibility = BarItemVisibility.Never
            BBI_RuleEdit.Visibility = BarItemVisibility.Never
            BBI_RuleDelete.Visibility = BarItemVisibility.Never
            BBI_RuleSync.Visibility = BarItemVisibility.Never
            BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never

            ' Most cases match string literals. If a page is renamed in the designer, its literal
            ' case stops matching and the page is left with every managed button hidden.
            Select Case e.Page.Name
                Case "XTP_Configuration"
                    ' Save Settings
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always
                    BBI_AdvancedSettings.Visibility = BarItemVisibility.Always
                ' This case compares against the control's own Name, so it keeps matching after a
                ' rename.
                Case XTP_AlertSettings.Name
                    ' hide/show appropriate visibility buttons
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always
                    ' VB evaluates the comparison before Not, so this reads as "BW is not busy".
                    ' RunWorkerAsync throws when the worker is already running. If BW is busy,
                    ' selecting this page starts no load from this handler.
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync(XTP_AlertSettings.Name)
                    End If
                Case "XTP_PackageDefaults"
                    ' hide/show appropriate visibility buttons
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always

                Case "XTP_ClientAddons"
                    ' Show Change Product
                    BBI_ChangeProduct.Visibility = BarItemVisibility.Always
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    ' Alter the layout depending on the available products
                    If checkPropertyExists(mspLicenseInfo.result, "additionalProductTypes") Then
                        ' With a count of 0 or 1, the product header and lookup are hidden and the
                        ' button reads "Reconfigure Client". With a count of 2 or more, the
                        ' selector stays and the button reads "Change Product".
                        If mspLicenseInfo.result.additionalProductTypes.Count <= 1 Then
                            ' Only one product type
                            BBI_ChangeProduct.Caption = "Reconfigure Client"
                            lcProductHeader.Visible = False
                            lueProductType.Visible = False
                            ' Fill docking lets the subscriptions grid take over the space left by
                            ' the hidden header and lookup.
                            GC_ClientSubscriptions.Dock = DockStyle.Fill
                        Else
                            ' More than one so allow changing product
                            BBI_ChangeProduct.Caption = "Change Product"
                        End If
                    Else
                        ' No product mapping, reconfigure only
                        BBI_ChangeProduct.Caption = "Reconfigure Client"
                        lcProductHeader.Visible = False
                        lueProductType.Visible = False
                        GC_ClientSubscriptions.Dock = DockStyle.Fill
                    End If

                    ' The load starts only after the layout for the product count has been settled
                    ' above.
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync(XTP_ClientAddons.Name)
                    End If

                Case "XTP_Rules_EDR"

                    ' Show Refresh
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    ' Show rule buttons
                    BBI_RuleAdd.Visibility = BarItemVisibility.Always
                    BBI_RuleEdit.Visibility = BarItemVisibility.Always
                    BBI_RuleDelete.Visibility = BarItemVisibility.Always
                    BBI_RuleSync.Visibility = BarItemVisibility.Always

                    ' The control is created on the first visit and again only if it has been
                    ' disposed. Later visits reuse the same instance, so whatever it holds carries
                    ' over between visits. changeList is passed in at creation.
                    If (IsNothing(UC_RULES_EDR) OrElse UC_RULES_EDR.IsDisposed) Then
                        UC_RULES_EDR = New ucRulesEDR(objHost, _ACCESSURL, _APIKEY, changeList)
                        UC_RULES_EDR.Dock = DockStyle.Fill
                        UC_RULES_EDR.BorderStyle = BorderStyle.None
                        XTP_Rules_EDR.Controls.Add(UC_RULES_EDR)
                    End If

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_Rules_EDR")
                    End If

                Case "XTP_ClientMapping"
                    ' hide and disable client mapping functionality for later
                    If bValidatedAPI = False Then
                        GC_ClientMapping.Enabled = False
                    Else
                        GC_ClientMapping.Enabled = True
                    End If
                    BBI_saveClientMapping.Visibility = BarItemVisibility.Always
                    BBI_AutoMap.Visibility = BarItemVisibility.Always
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_ClientMapping")
                    End If
                Case "XTP_ClientEvents"
                    ' hide and disable client mapping functionality for later
                    If bValidatedAPI = False Then
                        GC_ClientEvents.Enabled = False
                    Else
                        GC_ClientEvents.Enabled = True
                    End If
                    BBI_FixClientEvent.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_ClientEvents")
                    End If
                Case "XTP_ManageMappings"
                    BBI_UpdateManageAllMappings.Visibility = BarItemVisibility.Always
                    BBI_UpdateManageSelectedMappings.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_ManageMappings")
                    End If
                Case "XTP_ManageSettings"
                    BBI_Refresh.Visibility = BarItemVisibility.Always
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_ManageSettings")
                    End If
                Case "XTP_ComputerEvents"
                    ' hide and disable client mapping functionality for later
                    If bValidatedAPI = False AndAlso Not IntegrationStatusService.IsEndpointManagementRegistrationActive(Me.objHost) Then
                        GC_ComputerEvents.Enabled = False
                    Else
                        GC_ComputerEvents.Enabled = True
                    End If
                    BBI_FixComputerEvent.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_ComputerEvents")
                    End If
                Case "XTP_AutoDeployment"
                    BBI_SaveSettings.Visibility = BarItemVisibility.Always
                    BBI_RefreshPackageCache.Visibility = BarItemVisibility.Always
                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_AutoDeployment")
                    End If
                Case "XTP_Deployment"
                    ' Hide status bar to dispay on service bar
                    BAR_STATUS.Visible = False

                    ' Do not allow the Install to be executed until valid API entered
                    BBI_InstallGZ.Visibility = BarItemVisibility.Always
                    ' The button is shown but disabled and greyed out. Nothing in this handler
                    ' re-enables it; the same button object is passed to ucManualDeployment below.
                    BBI_InstallGZ.Enabled = False
                    BBI_InstallGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                    BBI_InstallGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                    ' Do not allow the Install to be executed until valid API entered
                    BBI_UninstallGZ.Visibility = BarItemVisibility.Always
                    BBI_UninstallGZ.Enabled = False
                    BBI_UninstallGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                    BBI_UninstallGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                    ' The sync button is shown only while RMM unification registration is active.
                    ' Even then it is disabled and greyed a few lines later.
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(Me.objHost) Then
                        BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Always
                    Else
                        BBI_SyncFeaturesGZ.Visibility = BarItemVisibility.Never
                    End If
                    If IntegrationStatusService.IsEndpointManagementRegistrationActive(Me.objHost) Then
                        ' This handler never restores the original caption. Once set, it stays for
                        ' the life of the form, including later visits to this page.
                        BBI_InstallGZ.Caption = "Sync BridaTix"
                    End If

                    ' Do not allow the Install to be executed until valid API entered
                    BBI_SyncFeaturesGZ.Enabled = False
                    BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
                    BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular

                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If (IsNothing(UC_MD) OrElse UC_MD.IsDisposed) Then
                        ' The three toolbar buttons are passed in only when the control is
                        ' created. A reused instance keeps the button objects it was given at that
                        ' time.
                        UC_MD = New ucManualDeployment(objHost, _ACCESSURL, _APIKEY, False, 4, BBI_SyncFeaturesGZ, BBI_InstallGZ, BBI_UninstallGZ)
                        UC_MD.Dock = DockStyle.Fill
                        UC_MD.BorderStyle = BorderStyle.None
                        XTP_Deployment.Controls.Add(UC_MD)
                    End If

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_Deployment")
                    End If

                Case "XTP_DeploymentExclusions"
                    ' Hide status bar to dispay on service bar
                    BAR_STATUS.Visible = False

                    ' Show Exclude buttons
                    BBI_ExcludeOn.Visibility = BarItemVisibility.Always
                    BBI_ExcludeOff.Visibility = BarItemVisibility.Always
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If (IsNothing(UC_DE) OrElse UC_DE.IsDisposed) Then
                        ' This follows the same create-once pattern as the deployment control. The
                        ' exclusions control receives only the host, not the access URL or API
                        ' key.
                        UC_DE = New ucDeploymentExclusions(objHost, False, 4)
                        UC_DE.Dock = DockStyle.Fill
                        UC_DE.BorderStyle = BorderStyle.None
                        XTP_DeploymentExclusions.Controls.Add(UC_DE)
                    End If

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_DeploymentExclusions")
                    End If

                Case "XTP_DeploymentHistory"

                    ' Show Refresh
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If (IsNothing(UC_DH) OrElse UC_DH.IsDisposed) Then
                        ' The history control is created once with the access URL and API key
                        ' current at that moment. On reuse these are not passed again.
                        UC_DH = New ucHistory(objHost, _ACCESSURL, _APIKEY, 4)
                        UC_DH.Dock = DockStyle.Fill
                        UC_DH.BorderStyle = BorderStyle.None
                        XTP_DeploymentHistory.Controls.Add(UC_DH)
                    End If

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_DeploymentHistory")
                    End If

                Case "XTP_PluginStatus"

                    ' Show Refresh
                    BBI_Refresh.Visibility = BarItemVisibility.Always

                    If (IsNothing(UC_PS) OrElse UC_PS.IsDisposed) Then
                        ' Only the value of bIssuesDetectedResult at first creation is passed to
                        ' the control. A reused control is not given the current value by this
                        ' handler.
                        UC_PS = New ucPluginStatus(objHost, bIssuesDetectedResult)
                        UC_PS.Dock = DockStyle.Fill
                        UC_PS.BorderStyle = BorderStyle.None
                        XTP_PluginStatus.Controls.Add(UC_PS)
                    End If

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_PluginStatus")
                    End If

                Case "XTP_Deployment_Settings"

                    ' This page shows its own deployment save button, not BBI_SaveSettings. The
                    ' two save actions are therefore never visible together.
                    BBI_SaveDeploymentSettings.Visibility = BarItemVisibility.Always

                    If Not BW.IsBusy = True Then
                        BW.RunWorkerAsync("XTP_Deployment_Settings")
                    End If

            End Select
        Catch ex As Exception
            LogEvent("DEBUG-ALL: " + ex.Message + ex.StackTrace, False, Nothing)
            ' The Using block wraps the modal MsgBox, so the CenteredMessageBoxForm created for
            ' this form is disposed as soon as the box is closed.
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try

    End Sub

End Class
