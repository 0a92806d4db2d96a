<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryATC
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue3 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_History_ThreatControl_ExploitType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_ThreatControl = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_ThreatControl = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_ThreatControl_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_ExploitPath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_ThreatControl_lastBlocked = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_ThreatControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_ThreatControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_ThreatControl_ExploitType
        '
        Me.GC_History_ThreatControl_ExploitType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_ThreatControl_ExploitType.AppearanceCell.Options.UseFont = True
        Me.GC_History_ThreatControl_ExploitType.Caption = "Exploit Type"
        Me.GC_History_ThreatControl_ExploitType.FieldName = "exploitType"
        Me.GC_History_ThreatControl_ExploitType.MinWidth = 75
        Me.GC_History_ThreatControl_ExploitType.Name = "GC_History_ThreatControl_ExploitType"
        Me.GC_History_ThreatControl_ExploitType.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_ExploitType.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_ExploitType.Visible = True
        Me.GC_History_ThreatControl_ExploitType.VisibleIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(554, 281)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(8, 8)
        Me.Panel1.TabIndex = 0
        '
        'PC_Content
        '
        Me.PC_Content.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Content.Appearance.Options.UseBackColor = True
        Me.PC_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Content.Controls.Add(Me.PC_Grid)
        Me.PC_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Content.Location = New System.Drawing.Point(0, 0)
        Me.PC_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Content.Name = "PC_Content"
        Me.PC_Content.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PC_Content.Size = New System.Drawing.Size(1096, 568)
        Me.PC_Content.TabIndex = 9
        '
        'PC_Grid
        '
        Me.PC_Grid.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Grid.Appearance.Options.UseBackColor = True
        Me.PC_Grid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Grid.Controls.Add(Me.GC_History_ThreatControl)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_ThreatControl
        '
        Me.GC_History_ThreatControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_ThreatControl.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_ThreatControl.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_ThreatControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_ThreatControl.MainView = Me.GV_History_ThreatControl
        Me.GC_History_ThreatControl.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_ThreatControl.Name = "GC_History_ThreatControl"
        Me.GC_History_ThreatControl.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_ThreatControl.TabIndex = 3
        Me.GC_History_ThreatControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_ThreatControl})
        '
        'GV_History_ThreatControl
        '
        Me.GV_History_ThreatControl.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_ThreatControl.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_ThreatControl.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_ThreatControl.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_ThreatControl.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_ThreatControl_ComputerID, Me.GC_History_ThreatControl_Client, Me.GC_History_ThreatControl_Location, Me.GC_History_ThreatControl_Computer, Me.GC_History_ThreatControl_ExploitPath, Me.GC_History_ThreatControl_ExploitType, Me.GC_History_ThreatControl_Status, Me.GC_History_ThreatControl_lastBlocked})
        Me.GV_History_ThreatControl.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_History_ThreatControl_ExploitType
        GridFormatRule1.ColumnApplyTo = Me.GC_History_ThreatControl_ExploitType
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule3.Column = Me.GC_History_ThreatControl_ExploitType
        GridFormatRule3.ColumnApplyTo = Me.GC_History_ThreatControl_ExploitType
        GridFormatRule3.Name = "isOffline"
        FormatConditionRuleValue3.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue3.PredefinedName = "Red Text"
        FormatConditionRuleValue3.Value1 = "Offline"
        GridFormatRule3.Rule = FormatConditionRuleValue3
        Me.GV_History_ThreatControl.FormatRules.Add(GridFormatRule1)
        Me.GV_History_ThreatControl.FormatRules.Add(GridFormatRule3)
        Me.GV_History_ThreatControl.GridControl = Me.GC_History_ThreatControl
        Me.GV_History_ThreatControl.Name = "GV_History_ThreatControl"
        Me.GV_History_ThreatControl.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_ThreatControl.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_ThreatControl.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_ThreatControl.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_ThreatControl.OptionsView.ShowGroupPanel = False
        Me.GV_History_ThreatControl.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_ThreatControl.OptionsView.ShowIndicator = False
        Me.GV_History_ThreatControl.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_ThreatControl.RowHeight = 25
        '
        'GC_History_ThreatControl_ComputerID
        '
        Me.GC_History_ThreatControl_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_ThreatControl_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_ThreatControl_ComputerID.Caption = "Computer ID"
        Me.GC_History_ThreatControl_ComputerID.FieldName = "ComputerID"
        Me.GC_History_ThreatControl_ComputerID.Name = "GC_History_ThreatControl_ComputerID"
        Me.GC_History_ThreatControl_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_ThreatControl_Client
        '
        Me.GC_History_ThreatControl_Client.Caption = "Client"
        Me.GC_History_ThreatControl_Client.FieldName = "client"
        Me.GC_History_ThreatControl_Client.Name = "GC_History_ThreatControl_Client"
        Me.GC_History_ThreatControl_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_Client.Visible = True
        Me.GC_History_ThreatControl_Client.VisibleIndex = 0
        '
        'GC_History_ThreatControl_Location
        '
        Me.GC_History_ThreatControl_Location.Caption = "Location"
        Me.GC_History_ThreatControl_Location.FieldName = "location"
        Me.GC_History_ThreatControl_Location.Name = "GC_History_ThreatControl_Location"
        Me.GC_History_ThreatControl_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_Location.Visible = True
        Me.GC_History_ThreatControl_Location.VisibleIndex = 1
        '
        'GC_History_ThreatControl_Computer
        '
        Me.GC_History_ThreatControl_Computer.Caption = "Computer Name"
        Me.GC_History_ThreatControl_Computer.FieldName = "computer"
        Me.GC_History_ThreatControl_Computer.Name = "GC_History_ThreatControl_Computer"
        Me.GC_History_ThreatControl_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_Computer.Visible = True
        Me.GC_History_ThreatControl_Computer.VisibleIndex = 2
        '
        'GC_History_ThreatControl_ExploitPath
        '
        Me.GC_History_ThreatControl_ExploitPath.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_ThreatControl_ExploitPath.AppearanceCell.Options.UseFont = True
        Me.GC_History_ThreatControl_ExploitPath.Caption = "Process Path"
        Me.GC_History_ThreatControl_ExploitPath.FieldName = "exploitPath"
        Me.GC_History_ThreatControl_ExploitPath.MinWidth = 125
        Me.GC_History_ThreatControl_ExploitPath.Name = "GC_History_ThreatControl_ExploitPath"
        Me.GC_History_ThreatControl_ExploitPath.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_ExploitPath.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_ExploitPath.Visible = True
        Me.GC_History_ThreatControl_ExploitPath.VisibleIndex = 3
        Me.GC_History_ThreatControl_ExploitPath.Width = 125
        '
        'GC_History_ThreatControl_Status
        '
        Me.GC_History_ThreatControl_Status.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_ThreatControl_Status.AppearanceCell.Options.UseFont = True
        Me.GC_History_ThreatControl_Status.Caption = "Process Status"
        Me.GC_History_ThreatControl_Status.FieldName = "status"
        Me.GC_History_ThreatControl_Status.MinWidth = 75
        Me.GC_History_ThreatControl_Status.Name = "GC_History_ThreatControl_Status"
        Me.GC_History_ThreatControl_Status.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_Status.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_Status.Visible = True
        Me.GC_History_ThreatControl_Status.VisibleIndex = 5
        '
        'GC_History_ThreatControl_lastBlocked
        '
        Me.GC_History_ThreatControl_lastBlocked.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_ThreatControl_lastBlocked.AppearanceCell.Options.UseFont = True
        Me.GC_History_ThreatControl_lastBlocked.Caption = "Last Blocked At"
        Me.GC_History_ThreatControl_lastBlocked.DisplayFormat.FormatString = "g"
        Me.GC_History_ThreatControl_lastBlocked.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_ThreatControl_lastBlocked.FieldName = "lastBlocked"
        Me.GC_History_ThreatControl_lastBlocked.MinWidth = 150
        Me.GC_History_ThreatControl_lastBlocked.Name = "GC_History_ThreatControl_lastBlocked"
        Me.GC_History_ThreatControl_lastBlocked.OptionsColumn.AllowEdit = False
        Me.GC_History_ThreatControl_lastBlocked.OptionsColumn.AllowFocus = False
        Me.GC_History_ThreatControl_lastBlocked.Visible = True
        Me.GC_History_ThreatControl_lastBlocked.VisibleIndex = 6
        Me.GC_History_ThreatControl_lastBlocked.Width = 150
        '
        'ucHistoryATC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryATC"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_ThreatControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_ThreatControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_ThreatControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_ThreatControl As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_ThreatControl_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_ExploitPath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_ExploitType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_lastBlocked As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_ThreatControl_Computer As DevExpress.XtraGrid.Columns.GridColumn
End Class
