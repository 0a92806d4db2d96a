<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryFW
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_FW = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_FW = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_FW_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Application = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_SourceIP = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_LocalPort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Protocol = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_Count = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_FW_LastBlocked = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_FW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_FW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PC_Content
        '
        Me.PC_Content.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Content.Appearance.Options.UseBackColor = True
        Me.PC_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Content.Controls.Add(Me.PC_Grid)
        Me.PC_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Content.Name = "PC_Content"
        Me.PC_Content.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PC_Content.Size = New System.Drawing.Size(1096, 568)
        '
        'PC_Grid
        '
        Me.PC_Grid.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Grid.Appearance.Options.UseBackColor = True
        Me.PC_Grid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Grid.Controls.Add(Me.GC_History_FW)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        '
        'GC_History_FW
        '
        Me.GC_History_FW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_FW.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_FW.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_FW.MainView = Me.GV_History_FW
        Me.GC_History_FW.Name = "GC_History_FW"
        Me.GC_History_FW.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_FW.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_FW})
        '
        'GV_History_FW
        '
        Me.GV_History_FW.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_FW.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_FW.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_FW.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_FW.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_FW_ComputerID, Me.GC_History_FW_Client, Me.GC_History_FW_Location, Me.GC_History_FW_Computer, Me.GC_History_FW_Status, Me.GC_History_FW_Application, Me.GC_History_FW_SourceIP, Me.GC_History_FW_LocalPort, Me.GC_History_FW_Protocol, Me.GC_History_FW_Count, Me.GC_History_FW_LastBlocked})
        Me.GV_History_FW.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_History_FW.GridControl = Me.GC_History_FW
        Me.GV_History_FW.Name = "GV_History_FW"
        Me.GV_History_FW.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_FW.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_FW.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_FW.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_FW.OptionsView.ShowGroupPanel = False
        Me.GV_History_FW.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_FW.OptionsView.ShowIndicator = False
        Me.GV_History_FW.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_FW.RowHeight = 25
        '
        'GC_History_FW_ComputerID
        '
        Me.GC_History_FW_ComputerID.Caption = "Computer ID"
        Me.GC_History_FW_ComputerID.FieldName = "ComputerID"
        Me.GC_History_FW_ComputerID.Name = "GC_History_FW_ComputerID"
        Me.GC_History_FW_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_FW_Client
        '
        Me.GC_History_FW_Client.Caption = "Client"
        Me.GC_History_FW_Client.FieldName = "client"
        Me.GC_History_FW_Client.Name = "GC_History_FW_Client"
        Me.GC_History_FW_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Client.Visible = True
        Me.GC_History_FW_Client.VisibleIndex = 0
        Me.GC_History_FW_Client.Width = 87
        '
        'GC_History_FW_Location
        '
        Me.GC_History_FW_Location.Caption = "Location"
        Me.GC_History_FW_Location.FieldName = "location"
        Me.GC_History_FW_Location.Name = "GC_History_FW_Location"
        Me.GC_History_FW_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Location.Visible = True
        Me.GC_History_FW_Location.VisibleIndex = 1
        Me.GC_History_FW_Location.Width = 87
        '
        'GC_History_FW_Computer
        '
        Me.GC_History_FW_Computer.Caption = "Computer Name"
        Me.GC_History_FW_Computer.FieldName = "computer"
        Me.GC_History_FW_Computer.Name = "GC_History_FW_Computer"
        Me.GC_History_FW_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Computer.Visible = True
        Me.GC_History_FW_Computer.VisibleIndex = 2
        Me.GC_History_FW_Computer.Width = 87
        '
        'GC_History_FW_Status
        '
        Me.GC_History_FW_Status.Caption = "Status"
        Me.GC_History_FW_Status.FieldName = "status"
        Me.GC_History_FW_Status.Name = "GC_History_FW_Status"
        Me.GC_History_FW_Status.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Status.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Status.Visible = True
        Me.GC_History_FW_Status.VisibleIndex = 3
        Me.GC_History_FW_Status.Width = 80
        '
        'GC_History_FW_Application
        '
        Me.GC_History_FW_Application.Caption = "Application"
        Me.GC_History_FW_Application.FieldName = "applicationPath"
        Me.GC_History_FW_Application.Name = "GC_History_FW_Application"
        Me.GC_History_FW_Application.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Application.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Application.Visible = True
        Me.GC_History_FW_Application.VisibleIndex = 4
        Me.GC_History_FW_Application.Width = 200
        '
        'GC_History_FW_SourceIP
        '
        Me.GC_History_FW_SourceIP.Caption = "Source IP"
        Me.GC_History_FW_SourceIP.FieldName = "sourceIp"
        Me.GC_History_FW_SourceIP.Name = "GC_History_FW_SourceIP"
        Me.GC_History_FW_SourceIP.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_SourceIP.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_SourceIP.Visible = True
        Me.GC_History_FW_SourceIP.VisibleIndex = 5
        Me.GC_History_FW_SourceIP.Width = 100
        '
        'GC_History_FW_LocalPort
        '
        Me.GC_History_FW_LocalPort.Caption = "Local Port"
        Me.GC_History_FW_LocalPort.FieldName = "localPort"
        Me.GC_History_FW_LocalPort.Name = "GC_History_FW_LocalPort"
        Me.GC_History_FW_LocalPort.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_LocalPort.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_LocalPort.Visible = True
        Me.GC_History_FW_LocalPort.VisibleIndex = 6
        Me.GC_History_FW_LocalPort.Width = 70
        '
        'GC_History_FW_Protocol
        '
        Me.GC_History_FW_Protocol.Caption = "Protocol"
        Me.GC_History_FW_Protocol.FieldName = "protocol"
        Me.GC_History_FW_Protocol.Name = "GC_History_FW_Protocol"
        Me.GC_History_FW_Protocol.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Protocol.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Protocol.Visible = True
        Me.GC_History_FW_Protocol.VisibleIndex = 7
        Me.GC_History_FW_Protocol.Width = 70
        '
        'GC_History_FW_Count
        '
        Me.GC_History_FW_Count.Caption = "Count"
        Me.GC_History_FW_Count.FieldName = "count"
        Me.GC_History_FW_Count.Name = "GC_History_FW_Count"
        Me.GC_History_FW_Count.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_Count.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_Count.Visible = True
        Me.GC_History_FW_Count.VisibleIndex = 8
        Me.GC_History_FW_Count.Width = 50
        '
        'GC_History_FW_LastBlocked
        '
        Me.GC_History_FW_LastBlocked.Caption = "Last Blocked"
        Me.GC_History_FW_LastBlocked.DisplayFormat.FormatString = "g"
        Me.GC_History_FW_LastBlocked.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_FW_LastBlocked.FieldName = "lastBlocked"
        Me.GC_History_FW_LastBlocked.Name = "GC_History_FW_LastBlocked"
        Me.GC_History_FW_LastBlocked.OptionsColumn.AllowEdit = False
        Me.GC_History_FW_LastBlocked.OptionsColumn.AllowFocus = False
        Me.GC_History_FW_LastBlocked.Visible = True
        Me.GC_History_FW_LastBlocked.VisibleIndex = 9
        Me.GC_History_FW_LastBlocked.Width = 162
        '
        'ucHistoryFW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Name = "ucHistoryFW"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_FW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_FW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_History_FW As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_FW As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_FW_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Application As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_SourceIP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_LocalPort As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Protocol As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_Count As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_FW_LastBlocked As DevExpress.XtraGrid.Columns.GridColumn
End Class
