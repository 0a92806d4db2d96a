' Event handlers for the dashboard's API settings, package defaults, auto-deployment grid,
' client-mapping grid, package modules and push-alert options. Most of them keep dependent
' controls in step with the control that changed. They also record edits in the shared changeList:
' the API text fields add control names and the grids add row handles. The shared flag
' bLoadSettingsComplete gates the work: while it is False, handlers skip change tracking and
' cascading check states, so loading settings does not rewrite them. API validation and the
' auto-deployment reload are started through BW.RunWorkerAsync with a job string, and only when
' BW.IsBusy is False.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports Newtonsoft.Json
Imports ComboBox = System.Windows.Forms.ComboBox

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "API Actions"

#Region "API Actions - Control Events"

    Private Sub SB_ValidateAPI_Click(sender As Object, e As EventArgs) Handles SB_ValidateAPI.Click

        Try

            Dim numErrors As Integer = 0
            Dim strErrors As New System.Text.StringBuilder

            ' Both fields are checked first, and the counter and builder are read afterwards.
            ' validateData is relied on to add to numErrors and strErrors, so every missing field
            ' is reported in one message rather than one at a time.
            validateData("Access URL", True, TE_API_ACCESSURL, numErrors, strErrors, 0, 0, 0, False)
            validateData("API Key", True, TE_API_KEY, numErrors, strErrors, 0, 0, 0, False)

            If numErrors > 0 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(strErrors.ToString, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
                Exit Sub
            Else
                ' The URL shape is checked only after both fields are non-empty. A failure tints
                ' the field and stops here, so no request is started with a malformed address.
                If Not validateAccessURL(CStr(TE_API_ACCESSURL.EditValue)) Then
                    TE_API_ACCESSURL.BackColor = Color.LavenderBlush
                    Using New CenteredMessageBoxForm(Me)
                        MsgBox("Invalid Access URL" + vbNewLine + "- URL must use HTTPS" + vbNewLine + "- URL must finish with ""/api""", MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    End Using
                    Exit Sub
                Else
                    TE_API_ACCESSURL.ResetBackColor()
                    ' A click while BW.IsBusy is True does nothing, so the user must click again
                    ' once the current job ends.
                    If Not BW.IsBusy Then
                        BW.RunWorkerAsync("validateAPI")
                    End If
                End If

            End If

        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try

    End Sub

    Private Sub SB_DetectUrl_Click(sender As Object, e As EventArgs) Handles SB_DetectUrl.Click
        ' Builds the callback address from GetFQDN(objHost) with a fixed page path appended, and
        ' overwrites whatever the user typed.
        TE_Callback_Url.EditValue = String.Format("{0}{1}", GetFQDN(objHost), "/Labtech/callback.aspx")
    End Sub

    ''' <summary>
    ''' One handler serves both the key and the access URL fields. Any edit to either one
    ''' invalidates the earlier validation and shows the validate button again.
    ''' </summary>
    Private Sub TE_API_KEY_EditValueChanged(sender As Object, e As EventArgs) Handles TE_API_KEY.EditValueChanged, TE_API_ACCESSURL.EditValueChanged
        ' Edits made while settings are loading are ignored, so filling the fields from saved
        ' values is not counted as a user change.
        If Not bLoadSettingsComplete Then Exit Sub
        bValidatedAPI = False
        Me.SB_ValidateAPI.Visible = True

        Dim textEdit As DevExpress.XtraEditors.TextEdit
        textEdit = DirectCast(sender, DevExpress.XtraEditors.TextEdit)
        ' The control name is added once only, so repeated typing in the same field leaves a
        ' single entry.
        If Not changeList.Contains(textEdit.Name.ToString) Then
            changeList.Add(textEdit.Name.ToString)
        End If

        ActivateMenuItems()
    End Sub

    Private Sub TE_Callback_Url_EditValueChanged(sender As Object, e As EventArgs) Handles TE_Callback_Url.EditValueChanged
        ' Clearing the flag makes the callback URL count as unvalidated again after any edit,
        ' including a fill from the detect button.
        bValidatedCallbackURL = False
        TE_Callback_Url.ResetBackColor()

    End Sub

    ''' <summary>
    ''' Runs on TextChanged despite its name. The label stays hidden only when its text is
    ''' "Undefined" and no key is entered; Len of an empty or Nothing value is 0. Any other text
    ''' shows it.
    ''' </summary>
    Private Sub lbl_API_Validation_Click(sender As Object, e As EventArgs) Handles lbl_API_Validation.TextChanged
        If lbl_API_Validation.Text.Equals("Undefined") AndAlso Len(CStr(TE_API_KEY.EditValue)) = 0 Then Exit Sub
        lbl_API_Validation.Visible = True

    End Sub


    Private Sub lbl_URL_Validation_Click(sender As Object, e As EventArgs) Handles lbl_URL_Validation.TextChanged
        If lbl_URL_Validation.Text.Equals("Undefined") AndAlso Len(CStr(TE_Callback_Url.EditValue)) = 0 Then Exit Sub
        lbl_URL_Validation.Visible = True
    End Sub

#End Region

#End Region

#Region "Package Settings"

    Private Sub CE_Package_Settings_UninstallPassword_CheckedChanged(sender As Object, e As EventArgs) Handles CE_Package_Settings_UninstallPassword.CheckedChanged
        ' The checkbox enables or disables every control that SetEnabledState matches by the
        ' "P_S_PASSWORD" key inside the package defaults tab.
        SetEnabledState(XTP_PackageDefaults.Controls, "P_S_PASSWORD", CE_Package_Settings_UninstallPassword.Checked)

        ' Unchecking clears both password fields and their red tint, so a disabled field cannot
        ' keep a stale value or an error mark.
        If CE_Package_Settings_UninstallPassword.CheckState = CheckState.Unchecked Then
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue = Nothing
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue = Nothing
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.ResetBackColor()
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.ResetBackColor()
        End If

    End Sub

    Private Sub TE_Prefix_EditValueChanged(sender As Object, e As EventArgs) Handles TE_Prefix.EditValueChanged
        ' Len of a Nothing EditValue is 0, so an empty or cleared prefix takes the Else branch.
        If Len(TE_Prefix.EditValue) > 0 Then
            RG_UsePrefixForCreationMode.Enabled = True
            CE_UsePrefixForCreation.Enabled = True
            CE_UsePrefixForAssociation.Enabled = True
        Else
            ' The creation mode is reset to its first option before the group is disabled, so a
            ' disabled group never keeps another selection.
            RG_UsePrefixForCreationMode.SelectedIndex = 0
            RG_UsePrefixForCreationMode.Enabled = False
            CE_UsePrefixForCreation.Enabled = False
            CE_UsePrefixForAssociation.Enabled = False
        End If
    End Sub

    Private Sub TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD_EditValueChanged(sender As Object, e As EventArgs) Handles TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValueChanged
        ' The red tint is applied only while the password option is checked. With the option off,
        ' the Else branch resets the tint even for a failing value.
        If Not ValidatePassword(CStr(TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue), 6, 1, 1, 1, 1) AndAlso CE_Package_Settings_UninstallPassword.CheckState = CheckState.Checked Then
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.BackColor = Color.LavenderBlush
        Else
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.ResetBackColor()
            ' When the password passes, the confirm field is re-checked as well, so editing either
            ' field updates the mismatch mark. If the password fails, the confirm field's tint is
            ' left as it was.
            If TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue = TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue Then
                TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.ResetBackColor()
            Else
                TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.BackColor = Color.LavenderBlush
            End If
        End If

    End Sub

    Private Sub TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM_EditValueChanged(sender As Object, e As EventArgs) Handles TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValueChanged
        ' Mirrors the password handler with the same ValidatePassword arguments, so both fields
        ' are held to one rule and the confirm tint reflects whichever field changed last.
        If Not ValidatePassword(CStr(TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue), 6, 1, 1, 1, 1) AndAlso CE_Package_Settings_UninstallPassword.CheckState = CheckState.Checked Then
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.BackColor = Color.LavenderBlush
        Else
            TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.ResetBackColor()
            If TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.EditValue = TE_PACKAGES_SETTINGS_UNINSTALLPASSWORD.EditValue Then
                TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.ResetBackColor()
            Else
                TE_PACKAGES_SETTINGS_UNINSTALLPASSWORDCONFIRM.BackColor = Color.LavenderBlush
            End If
        End If

    End Sub

#End Region

#Region "Auto Deployment"

    Private Sub RepositoryItemButtonEdit1_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles RepositoryItemButtonEdit1.ButtonClick
        Try
            ' Only the button tagged "changePackage" acts; other buttons on this editor fall
            ' through without effect.
            If e.Button.Tag = "changePackage" Then
                ' The dialog form is reused unless it is Nothing or disposed. Because both
                ' branches below dispose it, each click in practice builds a new one with the
                ' current host, URL and key.
                If IsNothing(frmChangePackage) OrElse frmChangePackage.IsDisposed Then frmChangePackage = New frmChangePackage(objHost, _ACCESSURL, _APIKEY)
                frmChangePackage.ClientID = GV_AutoDeployment.GetFocusedRowCellValue("ClientID")
                frmChangePackage.LocationID = GV_AutoDeployment.GetFocusedRowCellValue("LocationID")
                ' The company ID is looked up from the focused row's ClientID before the dialog
                ' opens, so the dialog starts with the current mapping.
                frmChangePackage.GZCustomerID = _getGZCompanyIDByCWAClientID(objHost, GV_AutoDeployment.GetFocusedRowCellValue("ClientID"))
                frmChangePackage.ShowDialog()
                ' Only an OK result asks for the auto-deployment tab to reload; cancelling leaves
                ' the grid as it is.
                If frmChangePackage.DialogResult = DialogResult.OK Then
                    If Not BW.IsBusy Then
                        BW.RunWorkerAsync("XTP_AutoDeployment")
                    End If
                    frmChangePackage.Dispose()
                Else
                    frmChangePackage.Dispose()
                End If
            End If
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try

    End Sub

    Private Sub GV_AutoDeployment_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GV_AutoDeployment.CellValueChanged
        ' Row handles are stored once each, so later code can tell which auto-deployment rows were
        ' edited.
        If Not changeList.Contains(e.RowHandle) Then changeList.Add(e.RowHandle)
    End Sub

    Private Sub rep_CE_DeploymentSettings_EditValueChanged(sender As Object, e As EventArgs) Handles rep_CE_DeploymentSettings.EditValueChanged
        ' Posting on every checkbox change commits the value to the row at once, so
        ' CellValueChanged fires without waiting for the focus to leave the cell.
        GV_AutoDeployment.PostEditor()
    End Sub

    Private Sub GV_AutoDeployment_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_AutoDeployment.CustomDrawEmptyForeground
        ' The message is drawn only for an empty view. The StringFormat centres the text both ways
        ' in the view bounds and is disposed straight after the draw.
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim format As New StringFormat With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            e.Graphics.DrawString("No Records Found.", e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
            format.Dispose()
        End If
    End Sub

#End Region

#Region "Client Mapping"

    Private Sub GV_ClientMapping_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GV_ClientMapping.CellValueChanged
        ' A row first edited in another column keeps its existing mapping, so it also goes into
        ' changeList2 and ShowingEditor still asks before that mapping is changed.
        If e.Column.FieldName = "BDCustomerID" Then
            ' Editing the mapping column itself takes the row out of changeList2, so later editor
            ' openings on that row no longer prompt.
            changeList2.Remove(e.RowHandle)
        ElseIf Not changeList.Contains(e.RowHandle) Then
            changeList2.Add(e.RowHandle)
        End If
        ' Every edited row is recorded once, whichever column changed.
        If Not changeList.Contains(e.RowHandle) Then changeList.Add(e.RowHandle)
    End Sub

    Private Sub rep_ce_CreateGroups_EditValueChanged(sender As Object, e As EventArgs) Handles rep_ce_CreateGroups.EditValueChanged, rep_lue_BDCustomers.EditValueChanged
        GV_ClientMapping.PostEditor()
    End Sub

    Private Sub GV_ClientMapping_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GV_ClientMapping.ShowingEditor

        Dim gridView As GridView = DirectCast(sender, GridView)

        ' Only the mapping column can prompt. A focused value of "-1", "-2" or "-3" opens the
        ' editor without asking.
        If gridView.FocusedColumn.FieldName = "BDCustomerID" Then
            Select Case gridView.FocusedValue
                Case Is = "-1", "-2", "-3"
                Case Else
                    ' AndAlso binds tighter than OrElse, so this prompts when the row is not in
                    ' changeList, or when it is also in changeList2. Example: row 4 first edited
                    ' in another column lands in both lists and still prompts. Once its mapping is
                    ' edited it stays only in changeList and opens freely.
                    If Not changeList.Contains(gridView.FocusedRowHandle) OrElse changeList.Contains(gridView.FocusedRowHandle) AndAlso changeList2.Contains(gridView.FocusedRowHandle) Then
                        Dim result As MsgBoxResult
                        Using New CenteredMessageBoxForm(Me)
                            result = MsgBox("Changing an existing Company Mapping will only apply to newly deployed Agents, any agents that have been previously deployed will need to be Uninstalled and then Reinstalled to show under the new Company in the BridaTix console." + vbNewLine + vbNewLine + "Would you like to continue?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Ixrotix BridaTix")
                        End Using
                        If result = MsgBoxResult.Yes Then
                            ' Setting Cancel to True keeps the editor closed, so the existing
                            ' mapping cannot be changed without a Yes.
                            e.Cancel = False
                        Else
                            e.Cancel = True
                        End If
                    End If
            End Select
        End If

    End Sub

#End Region

#Region "Package Add"

    Private Sub CE_Package_Module_NetworkAttackDefense_CheckedChanged(sender As Object, e As EventArgs) Handles CE_Package_Module_ContentControl.CheckedChanged, CE_Package_Module_NetworkAttackDefense.CheckedChanged
        Try
            ' The flag is cleared while NetworkProtection is set, so that box's own handler skips
            ' its cascade. Example: checking ContentControl alone checks NetworkProtection, and
            ' without the flag the other handler would then also check NetworkAttackDefense.
            bLoadSettingsComplete = False
            ' NetworkProtection ends up checked while either of the two sub-options is checked,
            ' and unchecked only when both are clear.
            If CE_Package_Module_ContentControl.Checked = True Or CE_Package_Module_NetworkAttackDefense.Checked = True Then
                CE_Package_Module_NetworkProtection.CheckState = CheckState.Checked
            Else
                CE_Package_Module_NetworkProtection.CheckState = CheckState.Unchecked
            End If
            bLoadSettingsComplete = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CE_Package_Module_NetworkProtection_CheckedChanged(sender As Object, e As EventArgs) Handles CE_Package_Module_NetworkProtection.CheckedChanged
        ' Only a user change to NetworkProtection, made while the flag is True, pushes its state
        ' down to both sub-options. Changes made from the handler above are skipped.
        If bLoadSettingsComplete Then
            If TryCast(sender, DevExpress.XtraEditors.CheckEdit).Checked Then
                CE_Package_Module_ContentControl.CheckState = CheckState.Checked
                CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Checked
            Else
                CE_Package_Module_ContentControl.CheckState = CheckState.Unchecked
                CE_Package_Module_NetworkAttackDefense.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

#End Region

#Region "Push Alerts"

#Region "Push Alerts - Control Events"

    Private Sub Alerts_EventType_CheckedChanged(sender As Object, e As EventArgs) Handles CE_PUSH_MODULE_AV.CheckedChanged, CE_PUSH_MODULE_UC.CheckedChanged, CE_PUSH_MODULE_NAD.CheckedChanged, CE_PUSH_MODULE_RW.CheckedChanged, CE_PUSH_MODULE_AE.CheckedChanged, CE_PUSH_MODULE_APH.CheckedChanged, CE_PUSH_MODULE_ATC.CheckedChanged, CE_ALERTS_AV_BLOCKED.CheckedChanged, CE_ALERTS_RW_CURRENT.CheckedChanged, CE_ALERTS_RW_BLOCKED.CheckedChanged, CE_ALERTS_NAD_CURRENT.CheckedChanged, CE_ALERTS_NAD_BLOCKED.CheckedChanged, CE_ALERTS_AE_CURRENT.CheckedChanged, CE_ALERTS_AE_BLOCKED.CheckedChanged, CE_ALERTS_UC_CURRENT.CheckedChanged, CE_ALERTS_UC_BLOCKED.CheckedChanged, CE_ALERTS_APH_CURRENT.CheckedChanged, CE_ALERTS_APH_BLOCKED.CheckedChanged, CE_ALERTS_ATC_CURRENT.CheckedChanged, CE_ALERTS_ATC_BLOCKED.CheckedChanged, CE_ALERTS_AV_CURRENT.CheckedChanged, CE_ALERTS_HD_CURRENT.CheckedChanged, CE_ALERTS_HD_BLOCKED.CheckedChanged, CE_PUSH_MODULE_HD.CheckedChanged, CE_PUSH_MODULE_SA.CheckedChanged, CE_ALERTS_SA_CURRENT.CheckedChanged, CE_ALERTS_SA_BLOCKED.CheckedChanged, CE_ALERTS_EDR_CURRENT.CheckedChanged, CE_ALERTS_EDR_BLOCKED.CheckedChanged, CE_PUSH_MODULE_EDR.CheckedChanged, CE_ALERTS_FW_CURRENT.CheckedChanged, CE_ALERTS_FW_BLOCKED.CheckedChanged, CE_PUSH_MODULE_FW.CheckedChanged

        ' One handler serves every module box and every child box. The Select below tells them
        ' apart by control name, so a new alert box must be added both to Handles and to a Case.
        Dim control As DevExpress.XtraEditors.CheckEdit = TryCast(sender, DevExpress.XtraEditors.CheckEdit)

        Select Case control.Name

            Case CE_PUSH_MODULE_AV.Name

                ' The child boxes' Enabled state follows the module even during loading. Their
                ' check states are copied only after loading, so saved child choices survive.
                CE_ALERTS_AV_CURRENT.Enabled = control.Checked
                CE_ALERTS_AV_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_AV_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_AV_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_ATC.Name

                CE_ALERTS_ATC_CURRENT.Enabled = control.Checked
                CE_ALERTS_ATC_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_ATC_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_ATC_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_APH.Name

                ' For this module only the blocked box is enabled or disabled here, although the
                ' child case below watches both of its boxes.
                CE_ALERTS_APH_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_APH_BLOCKED.CheckState = control.CheckState

            Case CE_PUSH_MODULE_EDR.Name

                ' This module changes no Enabled state; it only copies its check state to both
                ' child boxes once loading is complete.
                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_EDR_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_EDR_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_FW.Name

                ' Compares against Unchecked rather than reading Checked, so an Indeterminate
                ' module state also enables the blocked box.
                CE_ALERTS_FW_BLOCKED.Enabled = control.CheckState <> CheckState.Unchecked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_FW_BLOCKED.CheckState = control.CheckState

            Case CE_PUSH_MODULE_HD.Name

                CE_ALERTS_HD_BLOCKED.Enabled = control.Checked
                CE_ALERTS_HD_CURRENT.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_HD_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_HD_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_SA.Name

                CE_ALERTS_SA_BLOCKED.Enabled = control.Checked
                CE_ALERTS_SA_CURRENT.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_SA_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_SA_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_UC.Name

                CE_ALERTS_UC_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_UC_BLOCKED.CheckState = control.CheckState

            Case CE_PUSH_MODULE_AE.Name

                CE_ALERTS_AE_CURRENT.Enabled = control.Checked
                CE_ALERTS_AE_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_AE_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_AE_CURRENT.CheckState = control.CheckState

            Case CE_PUSH_MODULE_NAD.Name

                CE_ALERTS_NAD_CURRENT.Enabled = control.Checked
                CE_ALERTS_NAD_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_NAD_BLOCKED.CheckState = control.CheckState
                CE_ALERTS_NAD_CURRENT.CheckState = control.CheckState


            Case CE_PUSH_MODULE_RW.Name

                CE_ALERTS_RW_BLOCKED.Enabled = control.Checked

                If Not bLoadSettingsComplete Then Exit Sub
                CE_ALERTS_RW_BLOCKED.CheckState = control.CheckState

            ' Unchecking the last checked child box turns its module off. Example: with ATC
            ' current already unchecked, unchecking ATC blocked sets the module to Unchecked.
            ' Checking a child box never turns its module on.
            Case CE_ALERTS_ATC_BLOCKED.Name, CE_ALERTS_ATC_CURRENT.Name
                If CE_ALERTS_ATC_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_ATC_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_ATC.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_AE_BLOCKED.Name, CE_ALERTS_AE_CURRENT.Name
                If CE_ALERTS_AE_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_AE_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_AE.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_AV_BLOCKED.Name, CE_ALERTS_AV_CURRENT.Name
                If CE_ALERTS_AV_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_AV_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_AV.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_APH_BLOCKED.Name, CE_ALERTS_APH_CURRENT.Name
                If CE_ALERTS_APH_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_APH_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_APH.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_EDR_BLOCKED.Name, CE_ALERTS_EDR_CURRENT.Name
                If CE_ALERTS_EDR_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_EDR_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_EDR.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_FW_BLOCKED.Name, CE_ALERTS_FW_CURRENT.Name
                If CE_ALERTS_FW_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_FW_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_FW.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_HD_BLOCKED.Name, CE_ALERTS_HD_CURRENT.Name
                If CE_ALERTS_HD_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_HD_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_HD.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_SA_BLOCKED.Name, CE_ALERTS_SA_CURRENT.Name
                If CE_ALERTS_SA_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_SA_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_SA.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_NAD_BLOCKED.Name, CE_ALERTS_NAD_CURRENT.Name
                If CE_ALERTS_NAD_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_NAD_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_NAD.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_RW_BLOCKED.Name, CE_ALERTS_RW_CURRENT.Name
                If CE_ALERTS_RW_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_RW_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_RW.CheckState = CheckState.Unchecked
                    End If
                End If
            Case CE_ALERTS_UC_BLOCKED.Name, CE_ALERTS_UC_CURRENT.Name
                If CE_ALERTS_UC_BLOCKED.CheckState = CheckState.Unchecked AndAlso CE_ALERTS_UC_CURRENT.CheckState = CheckState.Unchecked Then
                    If bLoadSettingsComplete Then
                        CE_PUSH_MODULE_UC.CheckState = CheckState.Unchecked
                    End If
                End If

        End Select
    End Sub

    Private Sub PB_PUSH_MODULE_EDR_INFO_Click(sender As Object, e As EventArgs) Handles PB_PUSH_MODULE_EDR_INFO.Click
        ' Opens a fixed help page with the system's default handler for web addresses.
        Process.Start("https://www.vendor.example/business/support/en/edr-incidents-integration.html")
    End Sub

    Private Sub spinEdit1_ValueChanged(sender As Object, e As EventArgs) Handles se_highThreshold.ValueChanged, se_mediumThreshold.ValueChanged
        ' The medium spin value becomes the range's lower end and the high value its upper end;
        ' for example, 40 and 70 give a range of 40 to 70. Convert.ToInt32 rounds Decimal halves
        ' to even, so 40.5 becomes 40.
        Me.rtb_severityThresholds.Value = New TrackBarRange(Convert.ToInt32(Me.se_mediumThreshold.Value), Convert.ToInt32(Me.se_highThreshold.Value))
    End Sub


#End Region

#End Region


End Class
