' Shows a grid of quarantined items fetched from a remote API and stops the user from selecting
' items that already have a pending action. The loading routine maps the client and, for the
' computer view, the computer to remote IDs, then pages through the API one item per page and
' fills a DataTable that is bound to the grid. The display mode passed to the constructor chooses
' whether results are filtered to one endpoint and which columns stay visible. The background
' worker only queues the load back onto the UI thread. The grid's event handlers then highlight
' the focused row, draw a message when the grid is empty and trim the selection.
Imports DevExpress
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.HtmlFormatting
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraEditors
Imports LabTech.Interfaces
Imports System.Drawing
Imports SysaNex.GV

Public Class ucQuarantinedItems

    ''' <summary>
    ''' ClientID must be set before loading, since it is mapped to the remote company ID; ComputerID
    ''' is read only when display is 3.
    ''' </summary>
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0
    ''' <summary>
    ''' Display mode: 3 filters by the current computer and hides the location and computer columns,
    ''' 1 and 2 hide only the location column, and 0 or 4 hide none.
    ''' </summary>
    Private display As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String
    Dim objHost As LabTech.Interfaces.IControlCenter6
    ''' <summary>
    ''' Emptied at the start of each load.
    ''' </summary>
    Public selectedRows As ArrayList = New ArrayList

    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ByVal ACCESSURL As String, ByVal APIKEY As String, Optional _display As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        objHost = host

        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY

        display = _display

    End Sub

    Public Sub loadQaurantineItemsList()
        Try
            selectedRows.Clear()
            ' Every request is scoped to this company; the endpoint filter below narrows it
            ' further.
            Dim gzCompanyID As String = Functions._getGZCompanyIDByCWAClientID(objHost, ClientID)
            Dim dt_QuarantinedItems As DataTable = New DataTable
            dt_QuarantinedItems.Columns.Add("ID", GetType(String))
            dt_QuarantinedItems.Columns.Add("quarantinedOn", GetType(DateTime))
            dt_QuarantinedItems.Columns.Add("actionStatus", GetType(String))
            dt_QuarantinedItems.Columns.Add("actionStatusID", GetType(Integer))
            dt_QuarantinedItems.Columns.Add("companyId", GetType(String))
            dt_QuarantinedItems.Columns.Add("endpointId", GetType(String))
            dt_QuarantinedItems.Columns.Add("endpointName", GetType(String))
            dt_QuarantinedItems.Columns.Add("endpointIP", GetType(String))
            dt_QuarantinedItems.Columns.Add("canBeRestored", GetType(Boolean))
            dt_QuarantinedItems.Columns.Add("canBeRemoved", GetType(Boolean))
            dt_QuarantinedItems.Columns.Add("threatName", GetType(String))
            dt_QuarantinedItems.Columns.Add("filePath", GetType(String))

            ' With perPage set to 1, the reported pagesCount equals the item count, so the loop
            ' below makes one request per item.
            Dim api_parameters As getQuarantineItemsList_Params = New getQuarantineItemsList_Params With {
                .companyId = gzCompanyID,
                .perPage = 1,
                .page = 1
            }

            If display = 3 Then
                Dim gzComputerID As String = Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)
                api_parameters.endpointId = gzComputerID
            End If

            ' This first response is used only to check for errors and to read pagesCount; the
            ' loop requests again starting from page 1.
            Dim rest_response As bridatix_API_Response_getQuarantineItemsList = BridaTix_API.getQuarantineItemsList(_ACCESSURL, _APIKEY, api_parameters, "computers")

            If Functions.checkPropertyExists(rest_response, "error") Then
                'verify it's not an access error
                If rest_response.error.data.details.Contains("API Key is not allowed to access the selected API") Then
                    GC_QuarantinedItems.Visible = False
                    lbl_API_QuarantineAccessError.Visible = True
                Else
                    MsgBox(rest_response.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End If

                Exit Sub
            Else
                lbl_API_QuarantineAccessError.Visible = False
                GC_QuarantinedItems.Visible = True
            End If

            Dim z As Integer = 0
            ' Example: with pagesCount 3, the loop requests pages 1, 2 and 3, advancing
            ' api_parameters.page after each one, and then stops when z reaches 3.
            While z < rest_response.result.pagesCount
                rest_response = BridaTix_API.getQuarantineItemsList(_ACCESSURL, _APIKEY, api_parameters, "computers")

                If Functions.checkPropertyExists(rest_response, "error") Then
                    MsgBox(rest_response.error.data.details, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                    Exit Sub
                End If

                If Not rest_response.result.items Is Nothing Then
                    For Each _item In rest_response.result.items
                        ' Codes not listed below keep the text "None", while the raw code is still
                        ' stored in actionStatusID.
                        Dim actionStatusText As String = "None"
                        Select Case _item.actionStatus
                            Case 0
                                actionStatusText = "None"

                            Case 1
                                actionStatusText = "Pending Remove"

                            Case 2
                                actionStatusText = "Pending Restore"

                            ' Codes 1, 2 and 16 are the pending states that patchSelection refuses
                            ' to keep selected.
                            Case 16
                                actionStatusText = "Pending Save"

                            Case 3
                                actionStatusText = "Remove Failed"

                            Case 4
                                actionStatusText = "Restore Failed"

                            Case 17
                                actionStatusText = "Save Failed"
                        End Select

                        ' Values are added in the same order as the columns defined above;
                        ' DateTime.Parse throws on a bad date, and the Catch then aborts the whole
                        ' load.
                        dt_QuarantinedItems.Rows.Add(
                        _item.id,
                        DateTime.Parse(_item.quarantinedOn),
                        actionStatusText,
                        _item.actionStatus,
                        _item.companyId,
                        _item.endpointId,
                        _item.endpointName,
                        _item.endpointIP,
                        _item.canBeRestored,
                        _item.canBeRemoved,
                        StrConv(_item.threatName, VbStrConv.ProperCase),
                        _item.details.filePath
                    )
                    Next
                End If
                z += 1
                api_parameters.page += 1
            End While

            ' Binding happens only after every page has loaded, so a failure partway through
            ' leaves the grid with its earlier data.
            GC_QuarantinedItems.DataSource = dt_QuarantinedItems

            Select Case display
                Case 3
                    GC_QuarantinedItems_Location.Visible = False
                    GC_QuarantinedItems_Computer.Visible = False
                Case 2
                    GC_QuarantinedItems_Location.Visible = False
                Case 1
                    GC_QuarantinedItems_Location.Visible = False
                Case 4
            End Select

            ' Runs after the columns are hidden so the widths fit only the visible ones.
            GV_QuarantinedItems.BestFitColumns()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try

    End Sub

    Private Sub BW_LoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_LoadData.RunWorkerCompleted


    End Sub

    Private Sub BW_LoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_LoadData.DoWork

        Dim loadType As String = e.Argument

        If loadType = "LoadQuarantineItemsList" Then
            ' BeginInvoke queues the load on the UI thread, because it touches grid controls, so
            ' the worker returns at once and the API calls run on the UI thread.
            GC_QuarantinedItems.BeginInvoke(New MethodInvoker(AddressOf loadQaurantineItemsList))
        End If

    End Sub

    Private Sub GV_QuarantinedItems_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_QuarantinedItems.RowStyle

        ' Only the focused row gets the light-blue background; Reset gives every other row back
        ' its default look.
        If e.RowHandle = GV_QuarantinedItems.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If

    End Sub

    Private Sub GV_QuarantinedItems_CustomDrawEmptyForeground(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_QuarantinedItems.CustomDrawEmptyForeground

        ' Draws a centered notice whenever the view has no rows, which covers both a failed load
        ' and an empty result.
        If TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).RowCount = 0 Then
            Dim text As String = "Quarantined Items List is currently Unavailable; or no items exist"
            Dim format As StringFormat = New StringFormat()
            format.LineAlignment = StringAlignment.Center
            format.Alignment = format.LineAlignment
            e.Graphics.DrawString(text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
            format.Dispose()
        End If

    End Sub

    Private Sub GV_QuarantinedItems_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GV_QuarantinedItems.SelectionChanged

        ' The UnselectRow calls in patchSelection raise Remove actions, and this return stops them
        ' from running the check again.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then Return
        patchSelection(GV_QuarantinedItems)

    End Sub

    ''' <summary>
    ''' The local selectedRows array shadows the class field and holds the grid's row handles.
    ''' </summary>
    Private Sub patchSelection(ByVal view As GridView)

        Dim wasChanged As Boolean = False
        Dim selectedRows As Integer() = view.GetSelectedRows()
        For i As Integer = 0 To selectedRows.Length - 1
            ' Reads the hidden numeric status, not the display text, so the check does not depend
            ' on the wording of the status labels.
            Select Case CInt(view.GetRowCellValue(selectedRows(i), GC_QuarantinedItems_ActionStatusID))
                Case 1, 2, 16
                    view.UnselectRow(selectedRows(i))
                    wasChanged = True
            End Select
        Next
        If wasChanged Then MsgBox("Unable to select one or more items due to a pending action", MsgBoxStyle.Information, "Ixrotix BridaTix")

    End Sub

End Class
