<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryAE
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
        Dim GridFormatRule6 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule7 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_History_Antiexploit_Name = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_Antiexploit = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_Antiexploit = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_Antiexploit_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Technique = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Action = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_PID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Path = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_ParentPID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_ParentPath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_CVE = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Antiexploit_Timestamp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_Antiexploit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_Antiexploit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_Antiexploit_Name
        '
        Me.GC_History_Antiexploit_Name.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Antiexploit_Name.AppearanceCell.Options.UseFont = True
        Me.GC_History_Antiexploit_Name.Caption = "Exploit Name"
        Me.GC_History_Antiexploit_Name.FieldName = "threatName"
        Me.GC_History_Antiexploit_Name.MinWidth = 75
        Me.GC_History_Antiexploit_Name.Name = "GC_History_Antiexploit_Name"
        Me.GC_History_Antiexploit_Name.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Name.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Name.Visible = True
        Me.GC_History_Antiexploit_Name.VisibleIndex = 4
        Me.GC_History_Antiexploit_Name.Width = 204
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
        Me.PC_Grid.Controls.Add(Me.GC_History_Antiexploit)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_Antiexploit
        '
        Me.GC_History_Antiexploit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_Antiexploit.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_Antiexploit.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_Antiexploit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_Antiexploit.MainView = Me.GV_History_Antiexploit
        Me.GC_History_Antiexploit.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_Antiexploit.Name = "GC_History_Antiexploit"
        Me.GC_History_Antiexploit.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_Antiexploit.TabIndex = 3
        Me.GC_History_Antiexploit.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_Antiexploit})
        '
        'GV_History_Antiexploit
        '
        Me.GV_History_Antiexploit.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_Antiexploit.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_Antiexploit.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_Antiexploit.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_Antiexploit.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_Antiexploit_ComputerID, Me.GC_History_Antiexploit_Client, Me.GC_History_Antiexploit_Location, Me.GC_History_Antiexploit_Computer, Me.GC_History_Antiexploit_Technique, Me.GC_History_Antiexploit_Name, Me.GC_History_Antiexploit_Action, Me.GC_History_Antiexploit_PID, Me.GC_History_Antiexploit_Path, Me.GC_History_Antiexploit_ParentPID, Me.GC_History_Antiexploit_ParentPath, Me.GC_History_Antiexploit_CVE, Me.GC_History_Antiexploit_Timestamp})
        Me.GV_History_Antiexploit.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule6.Column = Me.GC_History_Antiexploit_Name
        GridFormatRule6.ColumnApplyTo = Me.GC_History_Antiexploit_Name
        GridFormatRule6.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule6.Rule = FormatConditionRuleValue1
        GridFormatRule7.Column = Me.GC_History_Antiexploit_Name
        GridFormatRule7.ColumnApplyTo = Me.GC_History_Antiexploit_Name
        GridFormatRule7.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule7.Rule = FormatConditionRuleValue2
        Me.GV_History_Antiexploit.FormatRules.Add(GridFormatRule6)
        Me.GV_History_Antiexploit.FormatRules.Add(GridFormatRule7)
        Me.GV_History_Antiexploit.GridControl = Me.GC_History_Antiexploit
        Me.GV_History_Antiexploit.Name = "GV_History_Antiexploit"
        Me.GV_History_Antiexploit.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_Antiexploit.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_Antiexploit.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_Antiexploit.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_Antiexploit.OptionsView.ShowGroupPanel = False
        Me.GV_History_Antiexploit.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_Antiexploit.OptionsView.ShowIndicator = False
        Me.GV_History_Antiexploit.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_Antiexploit.RowHeight = 25
        '
        'GC_History_Antiexploit_ComputerID
        '
        Me.GC_History_Antiexploit_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Antiexploit_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_Antiexploit_ComputerID.Caption = "Computer ID"
        Me.GC_History_Antiexploit_ComputerID.FieldName = "ComputerID"
        Me.GC_History_Antiexploit_ComputerID.Name = "GC_History_Antiexploit_ComputerID"
        Me.GC_History_Antiexploit_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_Antiexploit_Client
        '
        Me.GC_History_Antiexploit_Client.Caption = "Client"
        Me.GC_History_Antiexploit_Client.FieldName = "client"
        Me.GC_History_Antiexploit_Client.Name = "GC_History_Antiexploit_Client"
        Me.GC_History_Antiexploit_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Client.Visible = True
        Me.GC_History_Antiexploit_Client.VisibleIndex = 0
        Me.GC_History_Antiexploit_Client.Width = 87
        '
        'GC_History_Antiexploit_Location
        '
        Me.GC_History_Antiexploit_Location.Caption = "Location"
        Me.GC_History_Antiexploit_Location.FieldName = "location"
        Me.GC_History_Antiexploit_Location.Name = "GC_History_Antiexploit_Location"
        Me.GC_History_Antiexploit_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Location.Visible = True
        Me.GC_History_Antiexploit_Location.VisibleIndex = 1
        Me.GC_History_Antiexploit_Location.Width = 87
        '
        'GC_History_Antiexploit_Computer
        '
        Me.GC_History_Antiexploit_Computer.Caption = "Computer Name"
        Me.GC_History_Antiexploit_Computer.FieldName = "computer"
        Me.GC_History_Antiexploit_Computer.Name = "GC_History_Antiexploit_Computer"
        Me.GC_History_Antiexploit_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Computer.Visible = True
        Me.GC_History_Antiexploit_Computer.VisibleIndex = 2
        Me.GC_History_Antiexploit_Computer.Width = 87
        '
        'GC_History_Antiexploit_Technique
        '
        Me.GC_History_Antiexploit_Technique.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Antiexploit_Technique.AppearanceCell.Options.UseFont = True
        Me.GC_History_Antiexploit_Technique.Caption = "Technique"
        Me.GC_History_Antiexploit_Technique.FieldName = "exploitTechnique"
        Me.GC_History_Antiexploit_Technique.MinWidth = 125
        Me.GC_History_Antiexploit_Technique.Name = "GC_History_Antiexploit_Technique"
        Me.GC_History_Antiexploit_Technique.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Technique.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Technique.Visible = True
        Me.GC_History_Antiexploit_Technique.VisibleIndex = 3
        Me.GC_History_Antiexploit_Technique.Width = 147
        '
        'GC_History_Antiexploit_Action
        '
        Me.GC_History_Antiexploit_Action.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Antiexploit_Action.AppearanceCell.Options.UseFont = True
        Me.GC_History_Antiexploit_Action.Caption = "Action"
        Me.GC_History_Antiexploit_Action.FieldName = "action"
        Me.GC_History_Antiexploit_Action.MinWidth = 75
        Me.GC_History_Antiexploit_Action.Name = "GC_History_Antiexploit_Action"
        Me.GC_History_Antiexploit_Action.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Action.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Action.Visible = True
        Me.GC_History_Antiexploit_Action.VisibleIndex = 5
        Me.GC_History_Antiexploit_Action.Width = 80
        '
        'GC_History_Antiexploit_PID
        '
        Me.GC_History_Antiexploit_PID.Caption = "Process ID"
        Me.GC_History_Antiexploit_PID.FieldName = "pid"
        Me.GC_History_Antiexploit_PID.Name = "GC_History_Antiexploit_PID"
        Me.GC_History_Antiexploit_PID.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_PID.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_PID.Visible = True
        Me.GC_History_Antiexploit_PID.VisibleIndex = 6
        Me.GC_History_Antiexploit_PID.Width = 68
        '
        'GC_History_Antiexploit_Path
        '
        Me.GC_History_Antiexploit_Path.Caption = "Process PathPath"
        Me.GC_History_Antiexploit_Path.FieldName = "path"
        Me.GC_History_Antiexploit_Path.Name = "GC_History_Antiexploit_Path"
        Me.GC_History_Antiexploit_Path.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Path.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Path.Visible = True
        Me.GC_History_Antiexploit_Path.VisibleIndex = 7
        Me.GC_History_Antiexploit_Path.Width = 68
        '
        'GC_History_Antiexploit_ParentPID
        '
        Me.GC_History_Antiexploit_ParentPID.Caption = "Parent Process ID"
        Me.GC_History_Antiexploit_ParentPID.FieldName = "parentPid"
        Me.GC_History_Antiexploit_ParentPID.Name = "GC_History_Antiexploit_ParentPID"
        Me.GC_History_Antiexploit_ParentPID.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_ParentPID.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_ParentPID.Visible = True
        Me.GC_History_Antiexploit_ParentPID.VisibleIndex = 8
        Me.GC_History_Antiexploit_ParentPID.Width = 101
        '
        'GC_History_Antiexploit_ParentPath
        '
        Me.GC_History_Antiexploit_ParentPath.Caption = "Parent Path"
        Me.GC_History_Antiexploit_ParentPath.FieldName = "parentPath"
        Me.GC_History_Antiexploit_ParentPath.Name = "GC_History_Antiexploit_ParentPath"
        Me.GC_History_Antiexploit_ParentPath.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_ParentPath.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_ParentPath.Visible = True
        Me.GC_History_Antiexploit_ParentPath.VisibleIndex = 9
        Me.GC_History_Antiexploit_ParentPath.Width = 67
        '
        'GC_History_Antiexploit_CVE
        '
        Me.GC_History_Antiexploit_CVE.Caption = "CVE"
        Me.GC_History_Antiexploit_CVE.FieldName = "cve"
        Me.GC_History_Antiexploit_CVE.Name = "GC_History_Antiexploit_CVE"
        Me.GC_History_Antiexploit_CVE.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_CVE.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_CVE.Visible = True
        Me.GC_History_Antiexploit_CVE.VisibleIndex = 10
        Me.GC_History_Antiexploit_CVE.Width = 29
        '
        'GC_History_Antiexploit_Timestamp
        '
        Me.GC_History_Antiexploit_Timestamp.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Antiexploit_Timestamp.AppearanceCell.Options.UseFont = True
        Me.GC_History_Antiexploit_Timestamp.Caption = "Detection Time"
        Me.GC_History_Antiexploit_Timestamp.DisplayFormat.FormatString = "g"
        Me.GC_History_Antiexploit_Timestamp.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_Antiexploit_Timestamp.FieldName = "timestamp"
        Me.GC_History_Antiexploit_Timestamp.MinWidth = 150
        Me.GC_History_Antiexploit_Timestamp.Name = "GC_History_Antiexploit_Timestamp"
        Me.GC_History_Antiexploit_Timestamp.OptionsColumn.AllowEdit = False
        Me.GC_History_Antiexploit_Timestamp.OptionsColumn.AllowFocus = False
        Me.GC_History_Antiexploit_Timestamp.Visible = True
        Me.GC_History_Antiexploit_Timestamp.VisibleIndex = 11
        Me.GC_History_Antiexploit_Timestamp.Width = 162
        '
        'BW_LoadData
        '
        '
        'ucHistoryAE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryAE"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_Antiexploit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_Antiexploit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_Antiexploit As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_Antiexploit As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_Antiexploit_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Technique As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Name As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Action As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Timestamp As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_PID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_Path As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_ParentPID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_ParentPath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Antiexploit_CVE As DevExpress.XtraGrid.Columns.GridColumn
End Class
