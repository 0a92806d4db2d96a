' Loads the dashboard's deployment and endpoint-management settings into their editors and writes
' them back, plus two small UI handlers. Each load routine reads one named row from the plugin
' settings table through Database.getSQLValue, with the default applied inside the SQL, so a
' missing row still yields a usable value. The retry and timeout lists add the stored value as an
' extra option when it matches no preset, so the editor can always show it. SaveAdvancedSettings
' reads the same editors back and writes them in a single MySQL upsert, using the same setting
' names the loaders query.
Option Explicit On

Imports System.Net.Http
Imports System.Text
Imports SysaNex.ServicesModel
Imports SysaNex.WrapperModels
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports LabTech.Interfaces

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Copies the focused mapping row's old and new names and its issues into a new issues dialog.
    ''' A row with no value in a column passes Nothing for that string.
    ''' </summary>
    Private Sub RepositoryItemButtonEditHasIssues_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEditHasIssues.ButtonClick
        Dim gzCompanyOld = GV_ManageMappings.GetFocusedRowCellValue("BridaTixCompanyOldName")
        Dim manageCompanyOld = GV_ManageMappings.GetFocusedRowCellValue("ManageCompanyOldName")
        Dim gzCompanyNew = GV_ManageMappings.GetFocusedRowCellValue("BridaTixCompanyName")
        Dim manageCompanyNew = GV_ManageMappings.GetFocusedRowCellValue("ManageCompanyName")
        Dim issueObject = GV_ManageMappings.GetFocusedRowCellValue("Issues")
        Dim frmSeeIssues = New frmSeeIssues(CType(gzCompanyOld, String), CType(manageCompanyOld, String), CType(gzCompanyNew, String), CType(manageCompanyNew, String), CType(issueObject, MappingIssueDisplayTypes))
        ' ShowDialog blocks until the user closes the dialog, and a form shown modally is only
        ' hidden on close, so Dispose is needed to release it.
        frmSeeIssues.ShowDialog()
        frmSeeIssues.Dispose()
    End Sub

    ''' <summary>
    ''' The priority editor is usable only while the option is checked, and its label is greyed to
    ''' match.
    ''' </summary>
    Private Sub checkEditPSATicketIfNoAgr_CheckedChanged(sender As Object, e As EventArgs) Handles checkEditPSATicketIfNoAgr.CheckedChanged
        lueTicketPriority.Enabled = checkEditPSATicketIfNoAgr.Checked
        If checkEditPSATicketIfNoAgr.Checked = False Then
            ' The back colour is reset to white only when the option is unchecked; checking it
            ' leaves the current colour as it is.
            lueTicketPriority.BackColor = Color.White
        End If
        ' IIf evaluates both branches and returns Object, so the result must be cast back to
        ' Color.
        lblTicketPriority.ForeColor = CType(IIf(checkEditPSATicketIfNoAgr.Checked, Color.Black, Color.LightGray), Color)
    End Sub

    Private Sub LoadRetryOptions()
        ' MAX over zero matching rows gives NULL, so IFNULL turns a missing setting into 1440
        ' minutes (24 hours). MAX also picks a single value if the name appears more than once.
        Dim CurrentRetry As Integer = CInt(Database.getSQLValue(objHost, "SELECT IFNULL(MAX(`Value`),1440) FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'deployRetry'", Nothing))

        ' Create the table schema
        Dim dtRetryOptions As New DataTable
        dtRetryOptions.Columns.Add("retryMinutes", GetType(System.Int32))
        dtRetryOptions.Columns.Add("description", GetType(System.String))
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = dtRetryOptions.Columns("retryMinutes")
        ' The primary key is what lets Rows.Find look up a minute count. A second row with the
        ' same key would raise a ConstraintException, which is why the extra row is added only
        ' when Find fails.
        dtRetryOptions.PrimaryKey = PrimaryKeyColumns

        dtRetryOptions.Rows.Add(120, "2 Hours")
        dtRetryOptions.Rows.Add(360, "6 Hours")
        dtRetryOptions.Rows.Add(720, "12 Hours")
        dtRetryOptions.Rows.Add(1440, "24 Hours")
        Dim keyToFind(0) As Object
        keyToFind(0) = CurrentRetry
        ' Example: a stored value of 90 finds no preset, so the row (90, "90 Minutes") is added
        ' and the sorted view puts it first.
        Dim foundMinuteCount As DataRow = dtRetryOptions.Rows.Find(keyToFind)

        If foundMinuteCount Is Nothing Then
            dtRetryOptions.Rows.Add(CurrentRetry, String.Format("{0} Minutes", CurrentRetry))
        End If

        ' Sorting the view places an added custom value among the presets instead of at the end.
        ' DropDownRows uses the full count so every option shows without scrolling.
        Dim dtSorted As DataView = dtRetryOptions.DefaultView
        dtSorted.Sort = "retryMinutes ASC"

        lueDeployRetry.Properties.DataSource = dtSorted
        lueDeployRetry.Properties.ValueMember = "retryMinutes"
        lueDeployRetry.Properties.DisplayMember = "description"
        lueDeployRetry.Properties.DropDownRows = dtRetryOptions.Rows.Count
        lueDeployRetry.EditValue = CurrentRetry
    End Sub
    Private Sub LoadSetupDownloader()
        ' When no row exists, the UNION ALL supplies 1, so the downloader defaults to enabled.
        Dim UseSetupDownloader As Integer = CInt(Database.getSQLValue(
            objHost,
            "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'useSetupDownloader' UNION ALL (SELECT 1) LIMIT 1",
            Nothing
        ))

        ' Only a value of exactly 1 checks the switch; any other number unchecks it.
        If UseSetupDownloader.Equals(1) Then
            tsUseSetupDownloader.CheckState = CheckState.Checked
        Else
            tsUseSetupDownloader.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Returns a one-element key array holding the loaded timeout in milliseconds.
    ''' </summary>
    Private Function LoadDownloadTimeout() As Object()
        Dim keyToFind(0) As Object
        ' The default of 1800000 ms is 30 minutes, the first preset.
        Dim CurrentDownloadTimeout As UInt64 =
            CULng(Database.getSQLValue(
            objHost,
            "SELECT IFNULL(MAX(`Value`),1800000) FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'downloadTimeout'",
            Nothing
            ))

        ' Create the table schema
        Dim dtDownloadTimeoutOptions As New DataTable
        dtDownloadTimeoutOptions.Columns.Add("timeoutMS", GetType(System.UInt64))
        dtDownloadTimeoutOptions.Columns.Add("description", GetType(System.String))
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = dtDownloadTimeoutOptions.Columns("timeoutMS")
        dtDownloadTimeoutOptions.PrimaryKey = PrimaryKeyColumns

        dtDownloadTimeoutOptions.Rows.Add(1800000, "30 Minutes")
        dtDownloadTimeoutOptions.Rows.Add(3600000, "60 Minutes")
        dtDownloadTimeoutOptions.Rows.Add(5400000, "90 Minutes")

        ' The key is a UInt64, the same type as the timeoutMS column, so Find compares like with
        ' like.
        keyToFind(0) = CurrentDownloadTimeout
        Dim foundMinuteCount As DataRow = dtDownloadTimeoutOptions.Rows.Find(keyToFind)

        If foundMinuteCount Is Nothing Then
            ' VB's / is floating-point division, so 2700000 gives "45 Minutes" and 100000 gives
            ' "1.66666666666667 Minutes".
            dtDownloadTimeoutOptions.Rows.Add(CurrentDownloadTimeout, String.Format("{0} Minutes", (CurrentDownloadTimeout / 60000)))
        End If

        Dim dtSortedDownloadTimeout As DataView = dtDownloadTimeoutOptions.DefaultView
        dtSortedDownloadTimeout.Sort = "timeoutMS ASC"

        lueDownloadTimeout.Properties.DataSource = dtSortedDownloadTimeout
        lueDownloadTimeout.Properties.ValueMember = "timeoutMS"
        lueDownloadTimeout.Properties.DisplayMember = "description"
        lueDownloadTimeout.Properties.DropDownRows = dtDownloadTimeoutOptions.Rows.Count
        lueDownloadTimeout.EditValue = CurrentDownloadTimeout
        Return keyToFind
    End Function

    Private Sub LoadAutomaticReboot()
        ' A missing row defaults to 0, which leaves automatic reboot unchecked.
        Dim AutomaticReboot As Integer = CInt(Database.getSQLValue(
            objHost,
            "SELECT IFNULL(MAX(`Value`),0) FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'AUTOMATICREBOOT'",
            Nothing
        ))

        If AutomaticReboot.Equals(1) Then
            CE_Deployment_AutomaticReboot.CheckState = CheckState.Checked
        Else
            CE_Deployment_AutomaticReboot.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub LoadEndpointManagementSettings()
        ' Each radio group selects the item whose Value equals the matching tenant setting. Single
        ' throws when no item, or more than one item, matches.
        Dim tenantDto = _deploymentSettingsService.LoadTenantConfiguration()

        ' The setting is converted to Int32 before it is compared with the item values.
        Dim RogueEndpointFoundAutoDefault = RG_RogueEndpointFoundAuto.Properties.Items.Single(Function(c) c.Value = Convert.ToInt32(tenantDto.SynchronizeEndpointSettings.RogueEndpointFoundAuto))
        RG_RogueEndpointFoundAuto.SelectedIndex = RG_RogueEndpointFoundAuto.Properties.Items.IndexOf(RogueEndpointFoundAutoDefault)

        Dim DestinationDeletedAutoDefault = RG_DestinationDeletedAuto.Properties.Items.Single(Function(c) c.Value = Convert.ToInt32(tenantDto.SynchronizeEndpointSettings.DestinationDeletedAuto))
        RG_DestinationDeletedAuto.SelectedIndex = RG_DestinationDeletedAuto.Properties.Items.IndexOf(DestinationDeletedAutoDefault)

        Dim DestinationMovedAutoDefault = RG_DestinationMovedAuto.Properties.Items.Single(Function(c) c.Value = Convert.ToInt32(tenantDto.SynchronizeEndpointSettings.DestinationMovedAuto))
        RG_DestinationMovedAuto.SelectedIndex = RG_DestinationMovedAuto.Properties.Items.IndexOf(DestinationMovedAutoDefault)

        ' The mode is compared without conversion, so its type must equal the item values' type
        ' for a match.
        Dim SynchronizeEndpointModeDefault = RG_SynchronizeEndpointMode.Properties.Items.Single(Function(c) c.Value = tenantDto.SynchronizeEndpointSettings.SynchronizeEndpointMode)
        RG_SynchronizeEndpointMode.SelectedIndex = RG_SynchronizeEndpointMode.Properties.Items.IndexOf(SynchronizeEndpointModeDefault)
    End Sub

    ''' <summary>
    ''' When endpoint management is active, deployRetry is left out of both lists, so its stored
    ''' value is not touched.
    ''' </summary>
    Private Sub SaveAdvancedSettings(isEndpointManagementActive As Boolean)
        Dim ArrayQueryParameters As List(Of IQueryParameter) = New List(Of IQueryParameter)
        Dim SavedQueryColumnsList As New ArrayList
        If isEndpointManagementActive Then
            ' Convert.ToInt32 on the switch state gives 1 or 0, stored as "1" or "0", which the
            ' loaders compare against 1.
            ArrayQueryParameters = New List(Of IQueryParameter) From {
                New QueryParameter("@downloadTimeout", CType(lueDownloadTimeout.EditValue, String)),
                New QueryParameter("@useSetupDownloader", CStr(Convert.ToInt32(tsUseSetupDownloader.Checked))),
                New QueryParameter("@AUTOMATICREBOOT", CStr(Convert.ToInt32(CE_Deployment_AutomaticReboot.EditValue)))
            }
            ' Each tuple names a parameter that must exist in ArrayQueryParameters; the two lists
            ' have to stay in step.
            SavedQueryColumnsList = New ArrayList From {
                "('downloadTimeout', @downloadTimeout)",
                "('useSetupDownloader', @useSetupDownloader)",
                "('AUTOMATICREBOOT', @AUTOMATICREBOOT)"
            }
        Else
            ArrayQueryParameters = New List(Of IQueryParameter) From {
            New QueryParameter("@downloadTimeout", CType(lueDownloadTimeout.EditValue, String)),
            New QueryParameter("@deployRetry", CType(lueDeployRetry.EditValue, String)),
            New QueryParameter("@useSetupDownloader", CStr(Convert.ToInt32(tsUseSetupDownloader.Checked))),
            New QueryParameter("@AUTOMATICREBOOT", CStr(Convert.ToInt32(CE_Deployment_AutomaticReboot.EditValue)))
        }
            SavedQueryColumnsList = New ArrayList From {
            "('downloadTimeout', @downloadTimeout)",
            "('deployRetry', @deployRetry)",
            "('useSetupDownloader', @useSetupDownloader)",
            "('AUTOMATICREBOOT', @AUTOMATICREBOOT)"
        }
        End If

        'Write Advanced Settings values to the database
        Dim strQuery As New StringBuilder("")
        ' ToArray with GetType(String) yields a String() that String.Join can concatenate.
        Dim strValues() As String = CType(SavedQueryColumnsList.ToArray(GetType(String)), String())
        strQuery.Append("INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ")
        strQuery.Append(String.Join(", ", strValues))
        ' In MySQL, a row whose insert hits an existing unique key updates its Value instead. With
        ' endpoint management active, the statement ends as VALUES ('downloadTimeout',
        ' @downloadTimeout), ('useSetupDownloader', @useSetupDownloader), ('AUTOMATICREBOOT',
        ' @AUTOMATICREBOOT) ON DUPLICATE KEY UPDATE.
        strQuery.Append(" ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)")
        Database.setSQLValue(objHost, strQuery.ToString(), ArrayQueryParameters)
    End Sub

End Class
