' Modal dialog for choosing a scan type and naming a scan task. On load it builds a three-row
' table of scan types, binds it to the lookup editor and preselects the first one. The Scan button
' fills in a default name when the name box is empty and closes with OK, while Cancel closes with
' Cancel.
Imports System.ComponentModel
Imports System.Text
Imports SysaNex.ApiModules.Companies
Public Class frmCreateScanTask
    Private objHost As LabTech.Interfaces.IControlCenter6
    Dim dtScanTypes As System.Data.DataTable

    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ByVal ACCESSURL As String, ByVal APIKEY As String, ByVal source As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
    End Sub

    Private Sub frmDeploymentSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.favicon
        ' add the table definition and data
        dtScanTypes = New DataTable()
        ' Both columns hold strings, so the selected value and the preselected EditValue below are
        ' strings such as "1", not integers.
        dtScanTypes.Columns.Add("ScanTypeID", GetType(String))
        dtScanTypes.Columns.Add("ScanType", GetType(String))

        dtScanTypes.Rows.Add("1", "Quick Scan")
        dtScanTypes.Rows.Add("2", "Full Scan")
        dtScanTypes.Rows.Add("3", "Memory Scan")

        ' assign the data source to the lookupedit
        LUE_scanType.Properties.DataSource = dtScanTypes
        ' set combobox display properties
        LUE_scanType.Properties.DisplayMember = "ScanType"
        LUE_scanType.Properties.ValueMember = "ScanTypeID"
        ' Sizing the drop-down to the row count shows all three scan types without a scroll bar.
        LUE_scanType.Properties.DropDownRows = dtScanTypes.Rows.Count
        LUE_scanType.EditValue = "1"
    End Sub

    Private Sub BBI_Scan_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Scan.ItemClick
        Dim ErrCount As Integer = 0
        Dim ErrString As New System.Text.StringBuilder

        ' Set a default task name when none was entered
        If TE_scanTaskName.EditValue.ToString.Length = 0 Then
            ' For example, with Full Scan selected the name becomes the display text "Full Scan",
            ' then the fixed phrase, then today's date formatted as year-month-day.
            TE_scanTaskName.EditValue = String.Format("{0} from ConnectWise Automate {1}", LUE_scanType.Text, Date.Now.ToString("yyyy-MM-dd"))
        End If

        If ErrCount > 0 Then
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ErrString.ToString, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        Else
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
