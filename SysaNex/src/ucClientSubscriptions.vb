' A user control that shows client subscriptions in a grid with checkbox columns and records which
' rows are edited. The checkbox editor posts each toggle straight to the grid, which raises
' CellValueChanged. There, switching the event correlator on or off sets HyperDetect and Sandbox
' Analyzer to the same value. EditValueChanging stops either of those two from being unchecked
' while the correlator is on. Selection is held to a single row.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports System.Collections
Imports DevExpress.Utils
Imports LabTech.Interfaces

Public Class ucClientSubscriptions
    Private F_CA As FrmCompanySync
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String
    Public Property ProductType As ProductTypes
    Dim objHost As IControlCenter6
    ''' <summary>
    ''' Row handles of edited rows, each held once. This list is created here, separately from the
    ''' list passed to the constructor.
    ''' </summary>
    Dim changeList As New System.Collections.ArrayList
    Dim GZLicenseInformation As BridaTix_API_Response_getLicenseInfo

    Public Sub New(ByRef host As IControlCenter, accessURL As String, apiKey As String, licenseInformation As BridaTix_API_Response_getLicenseInfo, ByRef _changeList As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()
        objHost = host

        GZLicenseInformation = licenseInformation
        _ACCESSURL = accessURL
        _APIKEY = apiKey

    End Sub

    Private Sub GV_ClientSubscriptions_CellValueChanged(Sender As Object, e As CellValueChangedEventArgs) Handles GV_ClientSubscriptions.CellValueChanged
        Try
            ' The Contains check keeps duplicates out, so editing two cells in row 3 leaves a
            ' single entry of 3.
            If Not Me.changeList.Contains(e.RowHandle) Then
                Me.changeList.Add(e.RowHandle)
            End If

            'EDR and Event Correlator handling
            If (e.Column).Equals(GCO_CA_EventCorrelator) AndAlso e.Value.Equals(1) Then

                ' These calls raise CellValueChanged again for the dependent columns; that pass
                ' adds nothing, since the row is already listed and the column is not the
                ' correlator.
                Me.GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, Me.GCO_CA_HyperDetect, 1)
                Me.GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, Me.GCO_CA_SandboxAnalyzer, 1)

            ElseIf (e.Column).Equals(GCO_CA_EventCorrelator) AndAlso e.Value.Equals(0) Then

                Me.GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, Me.GCO_CA_HyperDetect, 0)
                Me.GV_ClientSubscriptions.SetRowCellValue(e.RowHandle, Me.GCO_CA_SandboxAnalyzer, 0)

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GV_ClientSubscriptions_CustomDrawColumnHeader(sender As Object, e As ColumnHeaderCustomDrawEventArgs) Handles GV_ClientSubscriptions.CustomDrawColumnHeader
        ' Blanks the header caption of the grid's built-in checkbox selector column.
        If e.Column IsNot Nothing AndAlso e.Column.Name = "DX$CheckboxSelectorColumn" Then
            e.Info.Caption = ""

        End If
    End Sub

    Private Sub GV_ClientSubscriptions_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GV_ClientSubscriptions.SelectionChanged
        Dim view As GridView = TryCast(sender, GridView)
        ' When a second row is added to the selection, only the newly added row stays selected.
        ' For example, with row 2 selected, clicking row 5 leaves just row 5.
        If e.Action = CollectionChangeAction.Add AndAlso view.GetSelectedRows().Length > 1 Then
            view.ClearSelection()
            view.SelectRow(view.GetRowHandle(e.ControllerRow))
        End If
    End Sub

    Private Sub riCheckbox_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles riCheckbox.EditValueChanging
        Dim GV As DevExpress.XtraGrid.Views.Base.ColumnView = Me.GV_ClientSubscriptions
        Dim focusedColumn As GridColumn = GV.FocusedColumn
        ' Works with the cascade in CellValueChanged: while the focused row's correlator is 1,
        ' unchecking HyperDetect or Sandbox Analyzer is cancelled after a message.
        If (focusedColumn.Equals(GCO_CA_HyperDetect) Or focusedColumn.Equals(GCO_CA_SandboxAnalyzer)) AndAlso GV.GetRowCellValue(GV.FocusedRowHandle, GCO_CA_EventCorrelator).Equals(1) AndAlso e.NewValue = 0 Then
            MsgBox("Endpoint Detection and Response (EDR) requires HyperDetect and Sandbox Analyzer to be enabled.", MsgBoxStyle.Information, "Ixrotix BridaTix")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub riCheckbox_EditValueChanged(Sender As Object, e As EventArgs) Handles riCheckbox.EditValueChanged
        ' Committing on every change makes CellValueChanged fire as the box is toggled, not only
        ' when focus leaves the cell.
        Me.GV_ClientSubscriptions.PostEditor()
    End Sub

End Class
