' Event handlers of the dashboard form for its ribbon buttons, grids and lookups, covering client
' subscriptions, client mapping, EDR rules, event fixes, product changes and settings saves. Most
' handlers don't do the work themselves. They pass a job name to the shared BackgroundWorker BW,
' either as a literal or as the selected tab page's control name. Any such request is dropped
' without notice while BW is already busy. Other handlers open a modal dialog held in a form field
' (F_CA, F_RW_EDR, F_FCE, F_FEE) and, once it closes, queue a save or reload job depending on its
' DialogResult. The install, uninstall, feature-sync and exclusion buttons only forward their
' sender and event arguments to the UC_MD and UC_DE controls.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.XtraMessageBox
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LabTech.Interfaces

Partial Public Class frmDashboard
    Inherits XtraForm

    '///////////////////////////////////////////////////////////////////////////////////////
    '   EVENTS FOR: Client Subscriptions
    '///////////////////////////////////////////////////////////////////////////////////////
    Private Sub riCheckbox_EditValueChanging(sender As Object, e As ChangingEventArgs) _
        Handles riCheckbox.EditValueChanging

        ' Runs before a checkbox edit in the subscriptions grid is accepted; setting e.Cancel to
        ' True rejects the edit and the checkbox keeps its old value.
        Dim CurrentView As ColumnView = GV_ClientSubscriptions
        Dim col As GridColumn = CurrentView.FocusedColumn

        ' Only rows whose SubscriptionType is 3 may be edited; the message calls that type Monthly
        ' Subscription. The check reads the focused row, which is the row being edited.
        If CInt(CurrentView.GetRowCellValue(CurrentView.FocusedRowHandle, "SubscriptionType")) <> 3 Then
            Using New CenteredMessageBoxForm(Me)
                MsgBox("Invalid license type. You can change the subscriptions only for companies with Monthly Subscription.", vbExclamation, "Ixrotix BridaTix")
            End Using
            e.Cancel = True
        End If

        ' Unchecking HyperDetect or Sandbox Analyzer is blocked while the EventCorrelator cell of
        ' the same row is on, so that the EDR column is never left on without both of them.
        If (col.Equals(GCO_CA_HyperDetect) Or col.Equals(GCO_CA_SandboxAnalyzer)) Then
            ' Object.Equals with the boxed Integer 1 is True only when the cell holds an Int32 of
            ' 1; a 1 stored as Byte, Int64 or Decimal does not match.
            If CurrentView.GetRowCellValue(CurrentView.FocusedRowHandle, GCO_CA_EventCorrelator).Equals(1) Then
                ' The checkbox reports its values as numbers, so 0 here means the box is being
                ' cleared.
                If e.NewValue = 0 Then
                    MsgBox("Endpoint Detection and Response (EDR) requires HyperDetect and Sandbox Analyzer to be enabled.", vbInformation, "Ixrotix BridaTix")
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub riCheckbox_EditValueChanged(Sender As Object, e As EventArgs) _
    Handles riCheckbox.EditValueChanged
        ' PostEditor writes the new checkbox value to the row at once instead of waiting for the
        ' cell to lose focus, so later checks on the same row read the committed values.
        Dim currentView As ColumnView = TryCast(GV_ClientSubscriptions, ColumnView)
        currentView.PostEditor()
    End Sub

    Private Sub lueProductType_EditValueChanged(sender As Object, e As EventArgs) _
        Handles lueProductType.EditValueChanged
        ' Changes made before bLoadSettingsComplete is set start no reload; after that, the
        ' selected tab's name is passed to BW so that the tab loads its data again.
        If bLoadSettingsComplete Then
            If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTC.SelectedTabPage, Control).Name)
        End If
    End Sub

    Private Sub GV_ClientEvents_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) _
        Handles GV_ClientEvents.SelectionChanged
        Dim gridView As GridView = TryCast(sender, GridView)
        ' Keeps the client events grid at one selected row: when an addition leaves more than one
        ' row selected, the selection is cleared and only the row just added (e.ControllerRow) is
        ' selected again. BBI_FixClientEvent_ItemClick relies on this because it reads only the
        ' first selected row.
        If e.Action = CollectionChangeAction.Add AndAlso gridView.GetSelectedRows().Length > 1 Then
            gridView.ClearSelection()
            gridView.SelectRow(e.ControllerRow)
        End If
    End Sub

    Private Sub BBI_SaveSettings_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_SaveSettings.ItemClick
        ' The save job is chosen by the active tab. Some cases compare against literal page names
        ' and others against the control's Name, but both resolve to the same kind of string.
        Dim sTab As String = CType(XTC.SelectedTabPage, Control).Name.ToString
        Select Case sTab
            Case "XTP_Configuration" 'Settings
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveSettings")
            Case CType(XTP_AlertSettings, Control).Name 'Event Notifications
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveAlertSettings")
            Case "XTP_PackageDefaults" 'Package Defaults
                If Not BW.IsBusy Then BW.RunWorkerAsync("savePackageDefaults")
            Case "XTP_AutoDeployment" 'Automatic Deployment
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveAutoDeployment")
            Case CType(XTP_ClientAddons, Control).Name 'Client Subscriptions
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveClientSubscriptions")
            Case CType(XTP_ManageSettings, Control).Name 'Manage Settings
                ' Only this tab logs before queuing its save job.
                Functions.LogEvent("DEBUG: Saving manage settings", False, Nothing)
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveManageSettings")
        End Select
    End Sub

    Private Sub BBI_saveClientMapping_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) _
        Handles BBI_saveClientMapping.ItemClick
        Try
            ' changeList holds the row handles of client mapping rows edited since the last save;
            ' with none, a notice is shown and no save job is queued.
            If changeList.Count < 1 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox("No changes to apply", vbInformation, "Ixrotix BridaTix")
                End Using

            Else
                ' The loop stops at the first changed row whose BDCustomerID is "-2", the marker
                ' BBI_AutoMap_ItemClick sets for companies to be created. For example, with
                ' changeList {4, 7}, where row 4 is "-1" and row 7 is "-2", row 7 opens the dialog
                ' once and the loop ends.
                For Each changeID As Integer In changeList
                    Dim newCompanies As List(Of String) = New List(Of String)
                    If GV_ClientMapping.GetRowCellValue(changeID, "BDCustomerID") = "-2" Then
                        ' Names are collected from every row of the underlying table whose
                        ' BDCustomerID is "-2", not only from changed rows, so a single dialog
                        ' creates all pending companies.
                        Dim dataTable As DataTable = TryCast(GV_ClientMapping.DataSource.Table, DataTable)
                        If dataTable IsNot Nothing Then
                            For Each row In dataTable.Rows
                                If row("BDCustomerID") = "-2" Then newCompanies.Add(row("Name"))
                            Next
                        End If
                        ' Any earlier company dialog still alive is disposed before F_CA is
                        ' replaced, so the field only ever refers to one open dialog.
                        If F_CA IsNot Nothing AndAlso Not F_CA.IsDisposed Then F_CA.Dispose()
                        F_CA = New FrmCompanySync(objHost, _ACCESSURL, _APIKEY, FrmCompanySync.SyncTypes.CreateCompany) With {.CompaniesToCreate = newCompanies}
                        F_CA.ShowDialog()
                        ' Cancel in the creation dialog aborts the whole save: the method exits
                        ' before saveClientMappings is queued.
                        If F_CA.DialogResult = DialogResult.Cancel Then
                            XtraMessageBox.Show(LF, "Action canceled", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            F_CA.Dispose()
                            Exit Sub
                        End If
                        Exit For
                    End If

                Next
                ' Runs whether or not a creation dialog was shown and accepted; the mapping rows
                ' themselves are saved by the background job.
                If Not BW.IsBusy Then BW.RunWorkerAsync("saveClientMappings")
            End If
        Catch ex As Exception
            ' Failures here are only logged, with no message to the user.
            Functions.LogEvent("DEBUG: Exception in frmDashboard.BBI_SaveClientMappings_ItemClick", False, Nothing)
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub

    Private Sub BBI_AutoMap_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BBI_AutoMap.ItemClick
        Dim retVal As MsgBoxResult
        Using New CenteredMessageBoxForm(Me)
            retVal = MsgBox("Would you like to create companies in Ixrotix BridaTix that cannot be matched based on name?", vbQuestion + vbYesNo, "Ixrotix BridaTix")
        End Using
        Dim createGroups As MsgBoxResult
        Using New CenteredMessageBoxForm(Me)
            createGroups = MsgBox("Would you like to to create location based groups in Ixrotix BridaTix", vbQuestion + vbYesNo, "Ixrotix BridaTix")
        End Using
        ' Walks the visible rows by index and converts each index with GetRowHandle, so grouping
        ' and sorting in the grid don't change which row is addressed.
        For i As Integer = 0 To GV_ClientMapping.RowCount - 1 Step 1
            Dim LTClientName As String = GV_ClientMapping.GetRowCellValue(GV_ClientMapping.GetRowHandle(i), "Name")
            ' Only rows still at "-1", which are not yet mapped, are touched; rows already mapped
            ' or marked "-2" keep their value.
            If GV_ClientMapping.GetRowCellValue(GV_ClientMapping.GetRowHandle(i), "BDCustomerID") = "-1" Then
                ' Matching is by exact display text in the customer lookup; a client whose name
                ' matches a lookup entry receives that entry's key, otherwise the lookup returns
                ' Nothing.
                Dim BDCustomerID As String = rep_lue_BDCustomers.GetKeyValueByDisplayText(LTClientName)
                If BDCustomerID IsNot Nothing Then
                    GV_ClientMapping.SetRowCellValue(GV_ClientMapping.GetRowHandle(i), "BDCustomerID", BDCustomerID)
                    ' MsgBoxResult value 6 is Yes. The createGroups flag is set to "1" both for
                    ' matched rows and for rows marked for creation.
                    If createGroups = 6 Then GV_ClientMapping.SetRowCellValue(GV_ClientMapping.GetRowHandle(i), "createGroups", "1")
                Else
                    ' Unmatched rows are marked "-2" only if the user answered Yes to the first
                    ' question; otherwise they stay "-1".
                    If retVal = 6 Then
                        GV_ClientMapping.SetRowCellValue(GV_ClientMapping.GetRowHandle(i), "BDCustomerID", "-2")
                        If createGroups = 6 Then GV_ClientMapping.SetRowCellValue(GV_ClientMapping.GetRowHandle(i), "createGroups", "1")
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub BBI_SyncFeaturesGZ_ItemClick(Sender As Object, e As ItemClickEventArgs) Handles BBI_SyncFeaturesGZ.ItemClick
        UC_MD.ACTION_SYNC_FEATURES(sender, e)
    End Sub

    Private Sub BBI_RefreshPackageCache_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) _
        Handles BBI_RefreshPackageCache.ItemClick
        If Not BW.IsBusy Then BW.RunWorkerAsync("refreshPackageCache")
    End Sub

    Private Sub BBI_InstallGZ_ItemClick(Sender As Object, e As ItemClickEventArgs) Handles BBI_InstallGZ.ItemClick
        UC_MD.ACTION_INSTALL(sender, e)
    End Sub

    Private Sub BBI_UninstallGZ_ItemClick(Sender As Object, e As ItemClickEventArgs) Handles BBI_UninstallGZ.ItemClick
        UC_MD.ACTION_UNINSTALL(sender, e)
    End Sub

    Private Sub BBI_ExcludeOn_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_ExcludeOn.ItemClick
        UC_DE.actionEnableExclude(sender, e)
    End Sub

    Private Sub BBI_ExcludeOff_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_ExcludeOff.ItemClick
        UC_DE.ActionDisableExclude(sender, e)
    End Sub

    Private Sub BBI_RuleAdd_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RuleAdd.ItemClick
        Try
            Dim wizardType = FrmRuleEDR.WizardTypes.CreateRule
            F_RW_EDR = New FrmRuleEDR(objHost, _ACCESSURL, _APIKEY, UC_RULES_EDR.RuleType, wizardType, 0)
            F_RW_EDR.ShowDialog()
            ' Both OK and Cancel reload the EDR rules tab, because the wizard may already have
            ' changed rules before it was closed; Cancel also shows a notice.
            If F_RW_EDR.DialogResult = System.Windows.Forms.DialogResult.OK Then
                If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTP_Rules_EDR, Control).Name)
                F_RW_EDR.Dispose()
            ElseIf F_RW_EDR.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTP_Rules_EDR, Control).Name)
                XtraMessageBox.Show(LF, "Action canceled", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                F_RW_EDR.Dispose()
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message)
            End Using
        End Try
    End Sub

    Private Sub BBI_RuleEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RuleEdit.ItemClick
        Try
            If UC_RULES_EDR.GV_Rules_EDR.SelectedRowsCount = 0 Then
                XtraMessageBox.Show(LF, "You have not selected a rule to edit", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Only the ruleId of the first selected row is passed to the wizard.
                Dim rowId As Integer = UC_RULES_EDR.GV_Rules_EDR.GetRowCellValue(UC_RULES_EDR.GV_Rules_EDR.GetSelectedRows()(0), "ruleId")
                ' A new edit wizard is built only when none exists or the last one was disposed;
                ' otherwise the existing F_RW_EDR instance is shown again.
                If IsNothing(F_RW_EDR) OrElse F_RW_EDR.IsDisposed Then
                    Dim wizardType = FrmRuleEDR.WizardTypes.EditRule
                    F_RW_EDR = New FrmRuleEDR(objHost, _ACCESSURL, _APIKEY, UC_RULES_EDR.RuleType, wizardType, rowId)
                End If
                F_RW_EDR.ShowDialog()
                If F_RW_EDR.DialogResult = DialogResult.OK Then
                    If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTP_Rules_EDR, Control).Name)
                    F_RW_EDR.Dispose()
                ElseIf F_RW_EDR.DialogResult = DialogResult.Cancel Then
                    If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTP_Rules_EDR, Control).Name)
                    XtraMessageBox.Show(LF, "Action canceled", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    F_RW_EDR.Dispose()
                End If
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message)
            End Using
        End Try
    End Sub

    Private Sub BBI_RuleDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RuleDelete.ItemClick
        Try
            If UC_RULES_EDR.GV_Rules_EDR.SelectedRowsCount = 0 Then
                XtraMessageBox.Show(LF, "You have not selected a rule to delete", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Exits on No; only Yes queues the delete job, which runs on BW.
                If XtraMessageBox.Show(LF, "You are about to delete an EDR Rule. By clicking <b>Yes</b>, this rule will be removed from both Automate and BridaTix." & vbCrLf & vbCrLf & "Would you like to proceed?", "Confirmation", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                If Not BW.IsBusy Then BW.RunWorkerAsync("deleteEDRCustomRule")
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message)
            End Using
        End Try
    End Sub

    Private Sub BBI_RuleSync_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_RuleSync.ItemClick
        Try
            ' The sync runs on the UI thread, not on BW, with the wait form showing until
            ' customRulesCRUD returns; the form is closed on both the success and the exception
            ' paths.
            If Not SSM.IsSplashFormVisible Then SSM.ShowWaitForm()
            SSM.SetWaitFormDescription("Syncronizing Rules")
            Functions.customRulesCRUD(objHost, _ACCESSURL, _APIKEY, 0, 0, Nothing)
            If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
        Catch ex As Exception
            If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, vbCritical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    '/////////  Fix Events   /////////////////////////////////////////////////////////////////////////

    Private Sub BBI_FixClientEvent_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_FixClientEvent.ItemClick
        If GV_ClientEvents.SelectedRowsCount = 0 Then
            Using New CenteredMessageBoxForm(Me)
                MsgBox("You have not selected any event", vbExclamation, "Ixrotix BridaTix")
            End Using
        Else
            ' The EventId of the single selected row is converted to the BridaTixLicenseType enum
            ' and passed to the fix dialog.
            Dim iExtLicenseType As BridaTixLicenseType = GV_ClientEvents.GetRowCellValue(GV_ClientEvents.GetSelectedRows()(0), "EventId")
            F_FCE = New frmFixCompanyEvent(objHost, _ACCESSURL, _APIKEY, iExtLicenseType)
            F_FCE.ShowDialog()
            If F_FCE.DialogResult = DialogResult.OK Then
                If Not BW.IsBusy Then BW.RunWorkerAsync("loadClientEvents")
                F_FCE.Dispose()
            ElseIf F_FCE.DialogResult = DialogResult.Cancel Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox("Action canceled", vbInformation, "Ixrotix BridaTix")
                End Using
                F_FCE.Dispose()
            End If
        End If

    End Sub

    Private Sub BBI_FixComputerEvent_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles BBI_FixComputerEvent.ItemClick
        If GV_ComputerEvents.SelectedRowsCount = 0 Then
            Using New CenteredMessageBoxForm(Me)
                MsgBox("You have not selected any event", vbExclamation, "Ixrotix BridaTix")
            End Using
        Else
            Dim rows As Integer() = GV_ComputerEvents.GetSelectedRows()
            ' Several events may be fixed at once, but only if they all share one EventType. For
            ' example, selected rows with types 2, 2 and 5 give two distinct values, so the
            ' request is refused.
            If (From ev In rows Select GV_ComputerEvents.GetRowCellValue(ev, "EventType")).Distinct().Count <> 1 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox("You cannot handle events of different event types!", vbExclamation, "Ixrotix BridaTix")
                End Using
            Else
                ' Event ids are converted with Convert.ToInt32 and written to the log before being
                ' handed to the fix dialog.
                Dim listEvent As List(Of Integer) = (From ev In rows Select Convert.ToInt32(GV_ComputerEvents.GetRowCellValue(ev, "EventId"))).ToList
                LogEvent($"DEBUG-ALL: Selected computer event ids = {String.Join(",", listEvent)}", False, Nothing)
                F_FEE = New frmFixComputerEvent(objHost, listEvent)
                F_FEE.ShowDialog()
                If F_FEE.DialogResult = DialogResult.OK Then
                    If Not BW.IsBusy Then BW.RunWorkerAsync("LoadComputerEvents")
                    F_FEE.Dispose()
                ElseIf F_FEE.DialogResult = DialogResult.Cancel Then
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("Action canceled", vbInformation, "Ixrotix BridaTix")
                    End Using
                    F_FEE.Dispose()
                End If
            End If
        End If
    End Sub

    Private Sub BBI_SaveDeploymentSettings_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles BBI_SaveDeploymentSettings.ItemClick
        Try
            ' The Try only guards the call that queues the job; errors raised inside the
            ' background job are not caught here.
            If Not BW.IsBusy Then BW.RunWorkerAsync("saveDeploymentSettings")
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub

    Private Sub BBI_ChangeProduct_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_ChangeProduct.ItemClick
        If GV_ClientSubscriptions.SelectedRowsCount = 0 Then
            XtraMessageBox.Show(LF, "You have not selected a company to modify", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If CInt(GV_ClientSubscriptions.GetRowCellValue(GV_ClientSubscriptions.GetSelectedRows()(0), "SubscriptionType")) <> 3 Then
            XtraMessageBox.Show(LF, "Invalid license type. You can change the product only for companies with Monthly Subscription", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' A new dialog is made on every click, for the selected company. The product type below
        ' is refreshed on every click.
        If F_CA IsNot Nothing AndAlso Not F_CA.IsDisposed Then F_CA.Dispose()
        Dim syncType As FrmCompanySync.SyncTypes = FrmCompanySync.SyncTypes.Undefined
        ' The sync type depends on how many additional product types the license reports: a count
        ' of 0 or 1 gives ReconfigureCompany, and 2 or more gives UpdateCompany.
        If mspLicenseInfo.result.additionalProductTypes.Count <= 1 Then
            syncType = FrmCompanySync.SyncTypes.ReconfigureCompany
        Else
            syncType = FrmCompanySync.SyncTypes.UpdateCompany
        End If
        ' The dialog receives the ClientID of the first selected row and the product type
        ' currently chosen in lueProductType as the existing product.
        F_CA = New FrmCompanySync(objHost, _ACCESSURL, _APIKEY, syncType) With {.clientId = GV_ClientSubscriptions.GetRowCellValue(GV_ClientSubscriptions.GetSelectedRows()(0), "ClientID")}
        F_CA.ExistingProductType = CInt(lueProductType.EditValue)
        F_CA.ShowDialog()
        ' On OK the productChange job is queued and the dialog is left undisposed; it is disposed
        ' on the next click, before a new one is made.
        If F_CA.DialogResult = DialogResult.OK Then
            If Not BW.IsBusy Then BW.RunWorkerAsync("productChange")
        ElseIf F_CA.DialogResult = DialogResult.Cancel Then
            XtraMessageBox.Show(LF, "Action canceled", "Ixrotix BridaTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            F_CA.Dispose()
        End If
    End Sub


    Private Sub BBI_Refresh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BBI_Refresh.ItemClick
        ' Reloads the active tab by passing its control name to BW as the job name.
        If Not BW.IsBusy Then BW.RunWorkerAsync(CType(XTC.SelectedTabPage, Control).Name)
    End Sub


    Private Sub agreementsSelect_EditValChanged(sender As Object, e As EventArgs) _
        Handles lueAgreementType.EditValueChanged
        Try
            ' An empty selection leaves the background colour unchanged; any chosen value resets
            ' it to white.
            If lueAgreementType.EditValue Is Nothing Then Exit Sub
            lueAgreementType.BackColor = Color.White
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub

End Class
