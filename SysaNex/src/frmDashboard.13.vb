' Drives the dashboard's PSA integration panel and its company-mapping grid. loadManageSettings
' fills the connection fields, billing lookups and ticket options from the service's plugin
' configuration. Key edits drop the cached lookup lists, and a successful credential check refills
' them through UpdateManageCredentialsValidationOk. areManageSettingsValid is meant to pass before
' saveManageSettings registers the values. loadManageMappings binds sorted mapping rows; the grid
' then preselects and colours rows with issues, and recomputes a row's issues when its billing
' flag changes. The three Update...ManageMapping methods send all rows, the selected rows or the
' rows with mapping issues back to the service, catching failures and showing an error label.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Timers
Imports System.ComponentModel
Imports SysaNex.UI
Imports Interfaces
Imports SysaNex.Interfaces

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub productsSelect_EditValChanged(sender As Object, e As EventArgs) Handles leProduct.EditValueChanged
        Try
            ' Clearing the value, as setLueTicketPriorityValue and loads do, leaves the highlight
            ' alone; only a real pick resets the colour set by areManageSettingsValid.
            If leProduct.EditValue Is Nothing Then Exit Sub
            leProduct.BackColor = Color.White
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub
    Private Sub prioritiesSelect_EditValChanged(sender As Object, e As EventArgs) Handles lueTicketPriority.EditValueChanged
        Try
            If lueTicketPriority.EditValue Is Nothing Then Exit Sub
            ' Picking a listed priority ends the unknown-id state set by
            ' setLueTicketPriorityValue. It restores the placeholder and hides the fallback label,
            ' and it clears Tag so saveManageSettings sends the new pick instead of the stored id.
            lueTicketPriority.Properties.NullText = "(Select One)"
            lueTicketPriority.BackColor = Color.White
            lblTicketPriorityFailover.Visible = False
            lueTicketPriority.Tag = Nothing
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        End Try
    End Sub
    Private Sub loadManageMappings()
        Try
            lbl_ManageMappingsError.Visible = False

            ' Rows are sorted before binding so rows with issues sit at the top of the grid; the
            ' comparer only splits the two groups and sets no order inside either.
            Dim response = _cwManageService.GetMappingsForDisplay()
            response.DisplayItems.Sort(AddressOf SortManageMappingDisplayItems)

            LogDebugEvent($"Got IsEnabled: {response.IsEnabled}; and {response.DisplayItems.Count} items", False, Nothing)

            ' The service's enabled flag gates both the grid and the two save buttons, which are
            ' also hidden when the flag is off.
            GC_ManageMappings.Enabled = response.IsEnabled

            BBI_UpdateManageAllMappings.Enabled = response.IsEnabled
            BBI_UpdateManageAllMappings.Visibility = IIf(response.IsEnabled, BarItemVisibility.Always, BarItemVisibility.Never)

            BBI_UpdateManageSelectedMappings.Enabled = response.IsEnabled
            BBI_UpdateManageSelectedMappings.Visibility = IIf(response.IsEnabled, BarItemVisibility.Always, BarItemVisibility.Never)

            ' Stored before the rows are bound, so any later recompute in SetHasIssueForRow uses
            ' the issues of this load. Binding raises DataSourceChanged, which preselects the rows
            ' with issues.
            _manageTenantConfigurationIssues = response.ConfigurationIssues
            GC_ManageMappings.DataSource = response.DisplayItems

        Catch ex As Exception
            showManageMappingsScreenError()
            LogDebugEvent(ex.ToString(), False, Nothing)
        End Try
    End Sub
    Private Function SortManageMappingDisplayItems(left As CWManageCompanyMappingDisplayDto, right As CWManageCompanyMappingDisplayDto) As Integer

        ' VB binds And tighter than OrElse, so this reads as "both have issues" OrElse "neither
        ' has issues", and both cases count as equal. Example: left with issues and right with
        ' none gives -1, so left sorts first.
        If left.Issues <> MappingIssueDisplayTypes.None And right.Issues <> MappingIssueDisplayTypes.None OrElse
            left.Issues = MappingIssueDisplayTypes.None And right.Issues = MappingIssueDisplayTypes.None Then
            Return 0
        ElseIf left.Issues <> MappingIssueDisplayTypes.None And right.Issues = MappingIssueDisplayTypes.None Then
            Return -1
        ElseIf left.Issues = MappingIssueDisplayTypes.None And right.Issues <> MappingIssueDisplayTypes.None Then
            Return +1
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Colours every row whose Issues value is not None. HighPriority lets these colours win over
    ''' the grid's other row appearances, such as the selected-row colour, which matters because
    ''' DataSourceChanged selects exactly these rows.
    ''' </summary>
    Private Sub GV_ManageMappings_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GV_ManageMappings.RowStyle
        Dim view = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If view.IsValidRowHandle(e.RowHandle) Then
            Dim issuesCol = CType(view.GetRowCellValue(e.RowHandle, "Issues"), MappingIssueDisplayTypes)
            Dim rowIndex = view.GetDataSourceRowIndex(e.RowHandle)

            If issuesCol <> MappingIssueDisplayTypes.None Then
                e.Appearance.BackColor = Color.FromArgb(&HFFFFB8C0)
                e.Appearance.ForeColor = Color.FromArgb(&HFF7D3B3B)
                e.HighPriority = True
            Else
                e.Appearance.Reset()
            End If

        End If
    End Sub
    ''' <summary>
    ''' For rows without issues, the Issues cell is painted with its background only and marked
    ''' handled, so no value is drawn there.
    ''' </summary>
    Private Sub GV_ManageMappings_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GV_ManageMappings.CustomDrawCell
        If e.Column.FieldName = "Issues" Then
            If CType(e.CellValue, MappingIssueDisplayTypes) = MappingIssueDisplayTypes.None Then
                Dim info = CType(e.Cell, GridCellInfo)
                e.Cache.FillRectangle(info.Appearance.BackColor, info.Bounds)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the UsedForBilling and Issues columns may open an editor, and Issues only on a row that
    ''' has issues.
    ''' </summary>
    Private Sub GV_ManageMappings_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GV_ManageMappings.ShowingEditor
        Dim view = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If view.FocusedColumn.FieldName <> "UsedForBilling" And view.FocusedColumn.FieldName <> "Issues" Then
            e.Cancel = True
        End If

        If view.FocusedColumn.FieldName = "Issues" Then
            Dim issuesCol = CType(view.GetRowCellValue(view.FocusedRowHandle, "Issues"), MappingIssueDisplayTypes)
            If issuesCol = MappingIssueDisplayTypes.None Then
                e.Cancel = True
                Return
            End If

        End If

    End Sub
    ''' <summary>
    ''' Selects the row being edited, so UpdateSelectedManageMapping includes any row the user
    ''' changed.
    ''' </summary>
    Private Sub GV_ManageMappings_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles GV_ManageMappings.CellValueChanging
        Dim view = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If view IsNot Nothing Then
            view.SelectRow(e.RowHandle)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds a row's Issues value from its current cells and from the tenant configuration
    ''' issues of the last load. The value is written back to the Issues column, which drives the
    ''' row colour, the Issues cell drawing and the unsynced filter.
    ''' </summary>
    Private Sub SetHasIssueForRow(rowHandle As Integer)

        Dim bridaTixCompanyOldName As String = GV_ManageMappings.GetRowCellValue(rowHandle, "BridaTixCompanyOldName")
        Dim manageCompanyOldName As String = GV_ManageMappings.GetRowCellValue(rowHandle, "ManageCompanyOldName")
        ' The cell holds a number, which is converted through Integer into the enum types the
        ' helper expects.
        Dim mappingIssues As MappingIssuesDto = CInt(GV_ManageMappings.GetRowCellValue(rowHandle, "MappingIssues"))

        Dim bridaTixCompanyName As String = GV_ManageMappings.GetRowCellValue(rowHandle, "BridaTixCompanyName")
        Dim manageCompanyName As String = GV_ManageMappings.GetRowCellValue(rowHandle, "ManageCompanyName")
        Dim billingIssues As BillingIssuesDto = CInt(GV_ManageMappings.GetRowCellValue(rowHandle, "BillingIssues"))
        Dim usedForBilling As Boolean = GV_ManageMappings.GetRowCellValue(rowHandle, "UsedForBilling")
        Dim bridaTixOldId As String = GV_ManageMappings.GetRowCellValue(rowHandle, "BridaTixOldId")

        Dim issues As MappingIssueDisplayTypes = HasIssueHelper.GetIssues(bridaTixCompanyOldName, bridaTixOldId, manageCompanyOldName, mappingIssues, _manageTenantConfigurationIssues, bridaTixCompanyName, manageCompanyName, billingIssues, usedForBilling)

        GV_ManageMappings.SetRowCellValue(rowHandle, "Issues", issues)

    End Sub
    ''' <summary>
    ''' Only a change to UsedForBilling can change a row's issues here, so only that column triggers
    ''' the recompute.
    ''' </summary>
    Private Sub GV_ManageMappings_CellValueChnaged(sender As Object, e As CellValueChangedEventArgs) Handles GV_ManageMappings.CellValueChanged
        Dim view = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If view IsNot Nothing Then
            If e.Column.FieldName = "UsedForBilling" Then
                SetHasIssueForRow(e.RowHandle)
            End If
        End If
    End Sub
    Private Sub RepItem_GCO_UsedForBilling_EditValueChanged(sender As Object, e As EventArgs) Handles RepItem_GCO_UsedForBilling.EditValueChanged
        ' Commits the checkbox to the row at once, so CellValueChanged and the issue recompute run
        ' on the click instead of when the cell loses focus.
        GV_ManageMappings.PostEditor()
    End Sub
    Private Sub GV_ManageMappings_DataSourceChanged(ByVal sender As Object, e As EventArgs) Handles GV_ManageMappings.DataSourceChanged
        Dim d As Object = GV_ManageMappings.DataSource
        ' The data source is held as Object, so Count, the indexer and Issues are resolved
        ' late-bound. This works for the List bound in loadManageMappings; a missing or empty
        ' source selects nothing.
        If d Is Nothing OrElse d.Count = 0 Then Exit Sub
        ' Selecting inside BeginSelection and EndSelection applies all the selections as one
        ' change. On an error the batch is cancelled and the exception rethrown.
        GV_ManageMappings.BeginSelection()
        Try
            For i = 0 To d.Count - 1 Step 1
                If d(i).Issues <> MappingIssueDisplayTypes.None Then
                    ' Index i is a position in the data source; GetRowHandle maps it to the grid's
                    ' row handle, which can differ once the view is sorted or grouped.
                    Dim rowHandle As Integer = GV_ManageMappings.GetRowHandle(i)
                    GV_ManageMappings.SelectRow(rowHandle)
                End If
            Next
            GV_ManageMappings.EndSelection()
        Catch
            GV_ManageMappings.CancelSelection()
            Throw
        End Try
    End Sub
    Private Sub loadManageSettings()
        Try
            LogEvent("DEBUG: " & "loadManageSettings", False, Nothing)

            lbl_Manage_Validation.Visible = False
            lbl_ManageCredentials_Validation.Visible = False
            SB_ValidateManageAPI.Enabled = False
            ' The button was just disabled, so this always paints it grey; the KeyUp handlers turn
            ' it blue again.
            SB_ValidateManageAPI.ForeColor = IIf(SB_ValidateManageAPI.Enabled, Color.FromArgb(0, 158, 224), Color.LightGray)
            tePublicKey.BackColor = Color.White
            tePrivateKey.BackColor = Color.White

            Dim response As CWManagePluginConfigurationDto

            ' Load from API
            response = _cwManageService.GetPluginConfiguration()

            ' Emptied so the next successful credential check fetches fresh lists; UpdateDropdowns
            ' below fills them again when the plugin is installed.
            _manageAgreementsCache = Nothing
            _manageProductsCache = Nothing
            _manageServicePrioritiesCache = Nothing

            ' The connection fields follow the plugin's enabled flag. The billing and ticket
            ' fields further need the stored credentials to be valid, and the ticket priority also
            ' needs ticket notification on.
            teConnectWiseCompanyId.Enabled = response.PluginStatus.IsEnabled
            teManageApiUrl.Enabled = response.PluginStatus.IsEnabled
            tePublicKey.Enabled = response.PluginStatus.IsEnabled
            tePrivateKey.Enabled = response.PluginStatus.IsEnabled

            Dim areCreentialsValid = response.PluginStatus.IsEnabled And response.AreCredentialsValid
            lueAgreementType.Enabled = areCreentialsValid
            leProduct.Enabled = areCreentialsValid
            checkEditAgrStatusCancelled.Enabled = areCreentialsValid
            checkEditAgrStatusInactive.Enabled = areCreentialsValid
            checkEditAgrStatusExpired.Enabled = areCreentialsValid
            checkEditPSATicketIfNoAgr.Enabled = areCreentialsValid
            lueTicketPriority.Enabled = areCreentialsValid AndAlso response.NotifyMissingActiveAgreementViaTicket
            lblTicketPriority.ForeColor = IIf(areCreentialsValid AndAlso response.NotifyMissingActiveAgreementViaTicket, Color.Black, Color.LightGray)

            LogEvent("DEBUG: Plugin Is Installed " & response.PluginStatus.IsInstalled, False, Nothing)

            ' When the plugin is not installed, only the enabled states are set, and the fields
            ' keep whatever values they already hold.
            If Not response.PluginStatus.IsInstalled Then
                LogEvent("DEBUG: " & "Done loadManageSettings", False, Nothing)
                Exit Sub
            End If

            LogEvent("DEBUG: Plugin ManageUrl " & response.PluginStatus.IsInstalled, False, Nothing)
            LogEvent("DEBUG: Plugin PublicKey " & response.PublicKey, False, Nothing)
            LogEvent("DEBUG: Plugin DefaultAgreementTypeId " & response.DefaultAgreementTypeId, False, Nothing)
            LogEvent("DEBUG: Plugin DefaultProductId " & response.DefaultProductId, False, Nothing)
            LogEvent("DEBUG: AvailableProducts " & (response.AvailableProducts IsNot Nothing), False, Nothing)
            LogEvent("DEBUG: AvailableAgreementTypes " & (response.AvailableAgreementTypes IsNot Nothing), False, Nothing)

            teManageApiUrl.EditValue = response.ManageUrl
            teConnectWiseCompanyId.EditValue = response.ManageCompanyId
            tePublicKey.EditValue = response.PublicKey

            ' No stored public key marks a first configuration. The flag is kept as an anonymous
            ' object in Tag and read late-bound by areManageSettingsValid and the KeyUp handlers.
            Dim IsInitialConfig = String.IsNullOrEmpty(tePublicKey.EditValue)
            tePrivateKey.Tag = New With {IsInitialConfig}

            ' On a first configuration the private key starts empty and is required. Otherwise it
            ' shows a '#' mask through NullText with no value, and a blank private key on save
            ' keeps the stored one.
            If IsInitialConfig Then
                tePrivateKey.EditValue = ""
            Else
                tePrivateKey.Properties.NullText = New String("#"c, response.PublicKey.Length)
                tePrivateKey.EditValue = Nothing
            End If

            ' The lookups get their lists before their ids are set, so each id can resolve to its
            ' name.
            UpdateDropdowns(response.AvailableProducts, response.AvailableAgreementTypes, response.AvailableServicePriorities)
            lueAgreementType.EditValue = response.DefaultAgreementTypeId
            leProduct.EditValue = response.DefaultProductId

            setAgreementStatusCheckboxes(response.AgreementStatuses)
            checkEditPSATicketIfNoAgr.Checked = response.NotifyMissingActiveAgreementViaTicket
            ' Runs after the ticket checkbox is set, because the unknown-id case reads that
            ' checkbox to choose the highlight colour.
            setLueTicketPriorityValue(response.TicketPriorityId, response.AvailableServicePriorities)

            If Not response.AreCredentialsValid Then
                UpdateManageCredentialsValidationFailed()
            End If

            LogEvent("DEBUG: " & "Done loadManageSettings", False, Nothing)
        Catch ex As Exception
            LogEvent("ERROR: " & ex.Message, False, Nothing)
            lbl_Manage_Validation.Text = "There is a problem communicating with Ixrotix services..."
            lbl_Manage_Validation.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Handles three cases: no stored priority, a stored priority found in the list, and a stored
    ''' id missing from the list. Example for the last: stored id 7 is absent and the default
    ''' priority is named Medium. The label then reads "Fallback: Medium", the placeholder reads
    ''' "Unknown (Id: 7)", and Tag holds 7, so a save still sends 7.
    ''' </summary>
    Private Sub setLueTicketPriorityValue(ticketPriorityId As Integer?, availableServicePriorities As List(Of CWManageServicePriorityDto))

        If Not ticketPriorityId.HasValue Then
            lueTicketPriority.EditValue = Nothing
            lueTicketPriority.Properties.NullText = "(Select One)"
            lueTicketPriority.BackColor = Color.White
            lblTicketPriorityFailover.Visible = False
            lueTicketPriority.Tag = Nothing
            Exit Sub
        End If

        If availableServicePriorities.Any(Function(p) p.Id = ticketPriorityId) Then
            lueTicketPriority.EditValue = ticketPriorityId
            lueTicketPriority.Properties.NullText = "(Select One)"
            lueTicketPriority.BackColor = Color.White
            lblTicketPriorityFailover.Visible = False
            lueTicketPriority.Tag = Nothing
            Exit Sub
        End If

        ' The fallback shown is the first priority flagged as default, or "Unknown" when none is
        ' flagged.
        Dim failover = availableServicePriorities.FirstOrDefault(Function(sp) sp.DefaultFlag)
        Dim failoverName = If(failover IsNot Nothing, failover.Name, "Unknown")
        lblTicketPriorityFailover.Text = $"Fallback: {failoverName}"

        lueTicketPriority.EditValue = Nothing
        lueTicketPriority.Tag = ticketPriorityId

        lueTicketPriority.Properties.NullText = $"Unknown (Id: {ticketPriorityId})"
        ' The unknown id is highlighted only while ticket notification is on, since only then does
        ' the priority matter.
        lueTicketPriority.BackColor = IIf(checkEditPSATicketIfNoAgr.Checked, Color.LavenderBlush, Color.White)
        lblTicketPriorityFailover.Visible = True

    End Sub
    Private Sub setAgreementStatusCheckboxes(agreementStatuses As AgreementStatusesDto)

        ' Active agreements always count, so that box stays checked and locked.
        checkEditAgrStatusActive.Checked = True
        checkEditAgrStatusActive.Enabled = False

        ' All optional boxes are cleared first, so a flag missing from agreementStatuses unchecks
        ' a box left over from an earlier load.
        checkEditAgrStatusCancelled.Checked = False
        checkEditAgrStatusExpired.Checked = False
        checkEditAgrStatusInactive.Checked = False

        ' The bitwise And gives a non-zero value, read as True, when the flag is set. Example:
        ' Cancelled Or Expired checks those two boxes and leaves Inactive clear.
        If agreementStatuses And AgreementStatusesDto.Cancelled Then
            checkEditAgrStatusCancelled.Checked = True
        End If

        If agreementStatuses And AgreementStatusesDto.Expired Then
            checkEditAgrStatusExpired.Checked = True
        End If

        If agreementStatuses And AgreementStatusesDto.Inactive Then
            checkEditAgrStatusInactive.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Runs on the worker before saving. Marks each missing value: the keys (a stored private key
    ''' counts), the billing defaults while their editors are enabled (credentials validated) and the
    ''' ticket priority while tickets are on (an unlisted stored id kept in Tag counts).
    ''' </summary>
    Private Function areManageSettingsValid() As Boolean
        Dim missing As New List(Of BaseEdit)
        If String.IsNullOrWhiteSpace(teManageApiUrl.EditValue) Then missing.Add(teManageApiUrl)
        If String.IsNullOrWhiteSpace(teConnectWiseCompanyId.EditValue) Then missing.Add(teConnectWiseCompanyId)
        If String.IsNullOrWhiteSpace(tePublicKey.EditValue) Then missing.Add(tePublicKey)
        ' A blank private key counts as missing only on a first configuration, or when Tag was
        ' never set; otherwise the stored key is kept.
        If String.IsNullOrWhiteSpace(tePrivateKey.EditValue) AndAlso (tePrivateKey.Tag Is Nothing OrElse tePrivateKey.Tag.IsInitialConfig) Then missing.Add(tePrivateKey)
        If lueAgreementType.Enabled AndAlso lueAgreementType.EditValue Is Nothing Then missing.Add(lueAgreementType)
        If leProduct.Enabled AndAlso leProduct.EditValue Is Nothing Then missing.Add(leProduct)
        If checkEditPSATicketIfNoAgr.Checked AndAlso lueTicketPriority.EditValue Is Nothing AndAlso lueTicketPriority.Tag Is Nothing Then missing.Add(lueTicketPriority)
        ' Only the missing fields are coloured here; the KeyUp and EditValueChanged handlers turn
        ' fields white again.
        missing.ForEach(Sub(c) c.BackColor = Color.LavenderBlush)
        Return missing.Count = 0
    End Function
    ''' <summary>
    ''' Registers the panel's settings with the PSA relay, which keeps them and answers with the
    ''' registration id. Active agreements always count; a private key left blank is sent as
    ''' Nothing, so the relay keeps the stored one. False when the relay or the network refuses.
    ''' </summary>
    Private Function saveManageSettings() As Boolean
        Try
            ' Example: with Cancelled and Inactive checked, statuses is Active Or Cancelled Or
            ' Inactive; an unchecked box adds 0.
            Dim statuses = AgreementStatusesDto.Active Or
                If(checkEditAgrStatusCancelled.Checked, AgreementStatusesDto.Cancelled, 0) Or
                If(checkEditAgrStatusExpired.Checked, AgreementStatusesDto.Expired, 0) Or
                If(checkEditAgrStatusInactive.Checked, AgreementStatusesDto.Inactive, 0)
            ' Returns True only when Register completes without throwing; an exception is logged
            ' and gives False.
            _cwManageService.Register(New CWManageRegistrationDto With {
                .IsEnabled = True,
                .Url = teManageApiUrl.EditValue,
                .ManageCompanyId = teConnectWiseCompanyId.EditValue,
                .PublicKey = tePublicKey.EditValue,
                .PrivateKey = If(String.IsNullOrEmpty(tePrivateKey.EditValue), Nothing, tePrivateKey.EditValue),
                .AgreementStatuses = statuses,
                .NotifyMissingActiveAgreementViaTicket = checkEditPSATicketIfNoAgr.Checked,
                .TicketPriorityId = If(lueTicketPriority.EditValue, lueTicketPriority.Tag),
                .DefaultBillingInfo = New CWManageBillingInfoDto With {.DefaultAgreementTypeId = lueAgreementType.EditValue, .DefaultProductId = leProduct.EditValue}
            })
            Return True
        Catch ex As Exception
            LogEvent("ERROR: " & ex.Message, False, Nothing)
            Return False
        End Try
    End Function
    Private Sub showSaveManageSettingsError()
        lbl_Manage_Validation.Text = "An error occurred while saving the settings. Please check the logs."
        lbl_Manage_Validation.Visible = True
    End Sub
    Private Sub showInvalidSettingsError()
        lbl_Manage_Validation.Text = "Please fill in the highlighted fields before saving."
        lbl_Manage_Validation.Visible = True
    End Sub
    ''' <summary>
    ''' Valid credentials unlock the billing and ticket fields. Their lists are fetched for these
    ''' credentials unless the caches still hold them (key edits drop the caches).
    ''' </summary>
    Private Sub UpdateManageCredentialsValidationOk()
        lbl_ManageCredentials_Validation.Text = "Credentials are valid"
        lbl_ManageCredentials_Validation.ForeColor = Color.Green
        lbl_ManageCredentials_Validation.Visible = True
        tePublicKey.BackColor = Color.FromArgb(192, 255, 192)
        tePrivateKey.BackColor = Color.FromArgb(192, 255, 192)

        ' Refetches all three lists when any cache is empty, using the keys currently typed. The
        ' three cache fields are filled again by UpdateDropdowns.
        If _manageProductsCache Is Nothing OrElse _manageAgreementsCache Is Nothing OrElse _manageServicePrioritiesCache Is Nothing Then
            Dim url As String = teManageApiUrl.EditValue, companyId As String = teConnectWiseCompanyId.EditValue
            Dim publicKey As String = tePublicKey.EditValue, privateKey As String = tePrivateKey.EditValue
            UpdateDropdowns(_cwManageService.GetProducts(url, companyId, publicKey, privateKey),
                            _cwManageService.GetAgreements(url, companyId, publicKey, privateKey),
                            _cwManageService.GetServicePriorities(url, companyId, publicKey, privateKey))
        End If

        lueAgreementType.Enabled = True
        leProduct.Enabled = True
        checkEditAgrStatusCancelled.Enabled = True
        checkEditAgrStatusInactive.Enabled = True
        checkEditAgrStatusExpired.Enabled = True
        checkEditPSATicketIfNoAgr.Enabled = True
        ' Ticket priority stays locked while ticket notification is off, matching how
        ' loadManageSettings sets it.
        lueTicketPriority.Enabled = checkEditPSATicketIfNoAgr.Checked
        lblTicketPriority.ForeColor = IIf(checkEditPSATicketIfNoAgr.Checked, Color.Black, Color.LightGray)
    End Sub
    Private Sub UpdateManageCredentialsValidationFailed()
        lbl_ManageCredentials_Validation.Text = "Credentials are not valid"
        lbl_ManageCredentials_Validation.ForeColor = Color.Red
        lbl_ManageCredentials_Validation.Visible = True
        tePublicKey.BackColor = Color.LavenderBlush
        tePrivateKey.BackColor = Color.LavenderBlush
    End Sub
    ''' <summary>
    ''' Binds the PSA lists (Id shown by Name) and keeps them as the caches. A list the relay did not
    ''' give (Nothing) binds as empty.
    ''' </summary>
    Private Sub UpdateDropdowns(products As List(Of CWManageProductDto), agreementTypes As List(Of CWManageAgreementTypeDto), priorities As List(Of CWManageServicePriorityDto))
        ' After this, no cache is Nothing, so later credential checks reuse these lists until a
        ' key edit or a settings load empties them.
        _manageProductsCache = If(products, New List(Of CWManageProductDto))
        _manageAgreementsCache = If(agreementTypes, New List(Of CWManageAgreementTypeDto))
        _manageServicePrioritiesCache = If(priorities, New List(Of CWManageServicePriorityDto))

        leProduct.Properties.DataSource = _manageProductsCache
        lueAgreementType.Properties.DataSource = _manageAgreementsCache
        lueTicketPriority.Properties.DataSource = _manageServicePrioritiesCache
        For Each lookup In {leProduct, lueAgreementType, lueTicketPriority}
            lookup.Properties.ValueMember = "Id"
            lookup.Properties.DisplayMember = "Name"
        Next
    End Sub
    Private Sub tePublicKey_KeyUp(sender As Object, e As EventArgs) Handles tePublicKey.KeyUp

        ' Validation needs a public key, plus either a typed private key or a stored one (Tag not
        ' marked as initial configuration). And and Or here evaluate both sides.
        SB_ValidateManageAPI.Enabled = Not String.IsNullOrWhiteSpace(tePublicKey.EditValue) And (Not String.IsNullOrWhiteSpace(tePrivateKey.EditValue) Or Not tePrivateKey.Tag?.IsInitialConfig)
        SB_ValidateManageAPI.ForeColor = IIf(SB_ValidateManageAPI.Enabled, Color.FromArgb(0, 158, 224), Color.LightGray)
        tePrivateKey.BackColor = Color.White
        tePublicKey.BackColor = Color.White

        ' New keys may reach a different account, so the cached lists are dropped, and the next
        ' successful check fetches them again.
        _manageProductsCache = Nothing
        _manageAgreementsCache = Nothing
        _manageServicePrioritiesCache = Nothing

    End Sub
    Private Sub tePrivateKey_KeyUp(sender As Object, e As EventArgs) Handles tePrivateKey.KeyUp

        SB_ValidateManageAPI.Enabled = Not String.IsNullOrWhiteSpace(tePublicKey.EditValue) And (Not String.IsNullOrWhiteSpace(tePrivateKey.EditValue) Or Not tePrivateKey.Tag?.IsInitialConfig)
        SB_ValidateManageAPI.ForeColor = IIf(SB_ValidateManageAPI.Enabled, Color.FromArgb(0, 158, 224), Color.LightGray)
        tePrivateKey.BackColor = Color.White
        tePublicKey.BackColor = Color.White

        _manageProductsCache = Nothing
        _manageAgreementsCache = Nothing
        _manageServicePrioritiesCache = Nothing

    End Sub
    Private Sub SB_ValidateManageAPI_Click(sender As Object, e As EventArgs) Handles SB_ValidateManageAPI.Click
        ' BW runs one job at a time. The string is passed as the worker's argument to name the
        ' job, and a click while the worker is busy is ignored.
        If Not BW.IsBusy = True Then BW.RunWorkerAsync("validateManageAPI")
    End Sub
    Private Sub SB_UpdateAllManageMapping_Click(sender As Object, e As ItemClickEventArgs) Handles BBI_UpdateManageAllMappings.ItemClick
        If Not BW.IsBusy = True Then BW.RunWorkerAsync("UpdateAllManageMapping")
    End Sub
    Private Sub SB_UpdateSelectedManageMapping_Click(sender As Object, e As ItemClickEventArgs) Handles BBI_UpdateManageSelectedMappings.ItemClick
        If Not BW.IsBusy = True Then BW.RunWorkerAsync("UpdateSelectedManageMapping")
    End Sub
    Public Sub UpdateAllManageMapping()
        Try
            ' Sends every bound row, whether or not it has issues.
            Dim displayItems As List(Of CWManageCompanyMappingDisplayDto) = GC_ManageMappings.DataSource
            ' The log line starts from a "," seed and appends "(company, manage id, id)" for each
            ' row.
            LogDebugEvent($"mapping: Count {displayItems.Count}" & displayItems.Aggregate(Of String)(",", Function(a, m) $"{a}, ({m.ManageCompanyName}, {m.ManageId}, {m.BridaTixId})"), False, Nothing)
            _cwManageService.SaveMappings(displayItems)
        Catch ex As Exception
            showManageMappingsScreenError()
            LogDebugEvent(ex.ToString(), False, Nothing)
        End Try
    End Sub

    Public Sub UpdateSelectedManageMapping()
        Try
            ' Sends only the selected rows (rows with issues are preselected after loading).
            Dim displayItems = GV_ManageMappings.GetSelectedRows().Select(Function(h) GV_ManageMappings.GetRow(h)).OfType(Of CWManageCompanyMappingDisplayDto)().ToList()
            LogDebugEvent($"mapping: Count {displayItems.Count}" & displayItems.Aggregate(Of String)(",", Function(a, m) $"{a}, ({m.ManageCompanyName}, {m.ManageId}, {m.BridaTixId})"), False, Nothing)
            _cwManageService.SaveMappings(displayItems)
        Catch ex As Exception
            showManageMappingsScreenError()
            LogDebugEvent(ex.ToString(), False, Nothing)
        End Try
    End Sub
    Public Sub UpdateUnsyncedManageMapping()
        Try
            ' Sends the rows whose mapping differs from the one the relay holds (mapping issues);
            ' saving does not mend billing issues.
            Dim displayItems As List(Of CWManageCompanyMappingDisplayDto) = GC_ManageMappings.DataSource
            ' Keeps a row when its Issues flags include MappingIssue; a row with only other flags
            ' set is dropped.
            displayItems = displayItems.Where(Function(m) (m.Issues And MappingIssueDisplayTypes.MappingIssue) <> 0).ToList()
            LogDebugEvent($"mapping: Count {displayItems.Count}", False, Nothing)
            _cwManageService.SaveMappings(displayItems)
        Catch ex As Exception
            showManageMappingsScreenError()
            LogDebugEvent(ex.ToString(), False, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The label stays visible until the next loadManageMappings hides it.
    ''' </summary>
    Private Sub showManageMappingsScreenError()
        lbl_ManageMappingsError.Visible = True
    End Sub

End Class
