<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucHistoryNAD
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_History_NetworkAttackDefense_Name = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_NetworkAttackDefense = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_NetworkAttackDefense = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_NetworkAttackDefense_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_Technique = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_ActionTaken = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_SourceIP = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_VictimIP = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_LocalPort = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_NetworkAttackDefense_Timestamp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_NetworkAttackDefense_Name
        '
        Me.GC_History_NetworkAttackDefense_Name.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_NetworkAttackDefense_Name.AppearanceCell.Options.UseFont = True
        Me.GC_History_NetworkAttackDefense_Name.Caption = "Detection Name"
        Me.GC_History_NetworkAttackDefense_Name.FieldName = "detectionName"
        Me.GC_History_NetworkAttackDefense_Name.MinWidth = 75
        Me.GC_History_NetworkAttackDefense_Name.Name = "GC_History_NetworkAttackDefense_Name"
        Me.GC_History_NetworkAttackDefense_Name.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Name.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Name.Visible = True
        Me.GC_History_NetworkAttackDefense_Name.VisibleIndex = 4
        Me.GC_History_NetworkAttackDefense_Name.Width = 231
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
        Me.PC_Grid.Controls.Add(Me.GC_History_NetworkAttackDefense)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_NetworkAttackDefense
        '
        Me.GC_History_NetworkAttackDefense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_NetworkAttackDefense.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_NetworkAttackDefense.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_NetworkAttackDefense.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_NetworkAttackDefense.MainView = Me.GV_History_NetworkAttackDefense
        Me.GC_History_NetworkAttackDefense.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_NetworkAttackDefense.Name = "GC_History_NetworkAttackDefense"
        Me.GC_History_NetworkAttackDefense.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_NetworkAttackDefense.TabIndex = 3
        Me.GC_History_NetworkAttackDefense.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_NetworkAttackDefense})
        '
        'GV_History_NetworkAttackDefense
        '
        Me.GV_History_NetworkAttackDefense.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_NetworkAttackDefense.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_NetworkAttackDefense.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_NetworkAttackDefense.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_NetworkAttackDefense.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_NetworkAttackDefense_ComputerID, Me.GC_History_NetworkAttackDefense_Client, Me.GC_History_NetworkAttackDefense_Location, Me.GC_History_NetworkAttackDefense_Computer, Me.GC_History_NetworkAttackDefense_Technique, Me.GC_History_NetworkAttackDefense_Name, Me.GC_History_NetworkAttackDefense_ActionTaken, Me.GC_History_NetworkAttackDefense_SourceIP, Me.GC_History_NetworkAttackDefense_VictimIP, Me.GC_History_NetworkAttackDefense_LocalPort, Me.GC_History_NetworkAttackDefense_Timestamp})
        Me.GV_History_NetworkAttackDefense.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_History_NetworkAttackDefense_Name
        GridFormatRule1.ColumnApplyTo = Me.GC_History_NetworkAttackDefense_Name
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_History_NetworkAttackDefense_Name
        GridFormatRule2.ColumnApplyTo = Me.GC_History_NetworkAttackDefense_Name
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_History_NetworkAttackDefense.FormatRules.Add(GridFormatRule1)
        Me.GV_History_NetworkAttackDefense.FormatRules.Add(GridFormatRule2)
        Me.GV_History_NetworkAttackDefense.GridControl = Me.GC_History_NetworkAttackDefense
        Me.GV_History_NetworkAttackDefense.Name = "GV_History_NetworkAttackDefense"
        Me.GV_History_NetworkAttackDefense.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_NetworkAttackDefense.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_NetworkAttackDefense.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_NetworkAttackDefense.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_NetworkAttackDefense.OptionsView.ShowGroupPanel = False
        Me.GV_History_NetworkAttackDefense.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_NetworkAttackDefense.OptionsView.ShowIndicator = False
        Me.GV_History_NetworkAttackDefense.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_NetworkAttackDefense.RowHeight = 25
        '
        'GC_History_NetworkAttackDefense_ComputerID
        '
        Me.GC_History_NetworkAttackDefense_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_NetworkAttackDefense_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_NetworkAttackDefense_ComputerID.Caption = "Computer ID"
        Me.GC_History_NetworkAttackDefense_ComputerID.FieldName = "ComputerID"
        Me.GC_History_NetworkAttackDefense_ComputerID.Name = "GC_History_NetworkAttackDefense_ComputerID"
        Me.GC_History_NetworkAttackDefense_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_NetworkAttackDefense_Client
        '
        Me.GC_History_NetworkAttackDefense_Client.Caption = "Client"
        Me.GC_History_NetworkAttackDefense_Client.FieldName = "client"
        Me.GC_History_NetworkAttackDefense_Client.Name = "GC_History_NetworkAttackDefense_Client"
        Me.GC_History_NetworkAttackDefense_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Client.Visible = True
        Me.GC_History_NetworkAttackDefense_Client.VisibleIndex = 0
        Me.GC_History_NetworkAttackDefense_Client.Width = 99
        '
        'GC_History_NetworkAttackDefense_Location
        '
        Me.GC_History_NetworkAttackDefense_Location.Caption = "Location"
        Me.GC_History_NetworkAttackDefense_Location.FieldName = "location"
        Me.GC_History_NetworkAttackDefense_Location.Name = "GC_History_NetworkAttackDefense_Location"
        Me.GC_History_NetworkAttackDefense_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Location.Visible = True
        Me.GC_History_NetworkAttackDefense_Location.VisibleIndex = 1
        Me.GC_History_NetworkAttackDefense_Location.Width = 99
        '
        'GC_History_NetworkAttackDefense_Computer
        '
        Me.GC_History_NetworkAttackDefense_Computer.Caption = "Computer Name"
        Me.GC_History_NetworkAttackDefense_Computer.FieldName = "computer"
        Me.GC_History_NetworkAttackDefense_Computer.Name = "GC_History_NetworkAttackDefense_Computer"
        Me.GC_History_NetworkAttackDefense_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Computer.Visible = True
        Me.GC_History_NetworkAttackDefense_Computer.VisibleIndex = 2
        Me.GC_History_NetworkAttackDefense_Computer.Width = 99
        '
        'GC_History_NetworkAttackDefense_Technique
        '
        Me.GC_History_NetworkAttackDefense_Technique.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_NetworkAttackDefense_Technique.AppearanceCell.Options.UseFont = True
        Me.GC_History_NetworkAttackDefense_Technique.Caption = "Attack Technique"
        Me.GC_History_NetworkAttackDefense_Technique.FieldName = "detectionAttackTechnique"
        Me.GC_History_NetworkAttackDefense_Technique.MinWidth = 125
        Me.GC_History_NetworkAttackDefense_Technique.Name = "GC_History_NetworkAttackDefense_Technique"
        Me.GC_History_NetworkAttackDefense_Technique.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Technique.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Technique.Visible = True
        Me.GC_History_NetworkAttackDefense_Technique.VisibleIndex = 3
        Me.GC_History_NetworkAttackDefense_Technique.Width = 166
        '
        'GC_History_NetworkAttackDefense_ActionTaken
        '
        Me.GC_History_NetworkAttackDefense_ActionTaken.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_NetworkAttackDefense_ActionTaken.AppearanceCell.Options.UseFont = True
        Me.GC_History_NetworkAttackDefense_ActionTaken.Caption = "Action Taken"
        Me.GC_History_NetworkAttackDefense_ActionTaken.FieldName = "actionTaken"
        Me.GC_History_NetworkAttackDefense_ActionTaken.MinWidth = 75
        Me.GC_History_NetworkAttackDefense_ActionTaken.Name = "GC_History_NetworkAttackDefense_ActionTaken"
        Me.GC_History_NetworkAttackDefense_ActionTaken.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_ActionTaken.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_ActionTaken.Visible = True
        Me.GC_History_NetworkAttackDefense_ActionTaken.VisibleIndex = 8
        Me.GC_History_NetworkAttackDefense_ActionTaken.Width = 78
        '
        'GC_History_NetworkAttackDefense_SourceIP
        '
        Me.GC_History_NetworkAttackDefense_SourceIP.Caption = "Attacker's IP"
        Me.GC_History_NetworkAttackDefense_SourceIP.FieldName = "sourceIp"
        Me.GC_History_NetworkAttackDefense_SourceIP.Name = "GC_History_NetworkAttackDefense_SourceIP"
        Me.GC_History_NetworkAttackDefense_SourceIP.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_SourceIP.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_SourceIP.Visible = True
        Me.GC_History_NetworkAttackDefense_SourceIP.VisibleIndex = 6
        Me.GC_History_NetworkAttackDefense_SourceIP.Width = 77
        '
        'GC_History_NetworkAttackDefense_VictimIP
        '
        Me.GC_History_NetworkAttackDefense_VictimIP.Caption = "Victim's IP"
        Me.GC_History_NetworkAttackDefense_VictimIP.FieldName = "victimIp"
        Me.GC_History_NetworkAttackDefense_VictimIP.Name = "GC_History_NetworkAttackDefense_VictimIP"
        Me.GC_History_NetworkAttackDefense_VictimIP.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_VictimIP.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_VictimIP.Visible = True
        Me.GC_History_NetworkAttackDefense_VictimIP.VisibleIndex = 5
        Me.GC_History_NetworkAttackDefense_VictimIP.Width = 77
        '
        'GC_History_NetworkAttackDefense_LocalPort
        '
        Me.GC_History_NetworkAttackDefense_LocalPort.Caption = "Port"
        Me.GC_History_NetworkAttackDefense_LocalPort.FieldName = "localPort"
        Me.GC_History_NetworkAttackDefense_LocalPort.Name = "GC_History_NetworkAttackDefense_LocalPort"
        Me.GC_History_NetworkAttackDefense_LocalPort.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_LocalPort.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_LocalPort.Visible = True
        Me.GC_History_NetworkAttackDefense_LocalPort.VisibleIndex = 7
        Me.GC_History_NetworkAttackDefense_LocalPort.Width = 77
        '
        'GC_History_NetworkAttackDefense_Timestamp
        '
        Me.GC_History_NetworkAttackDefense_Timestamp.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_NetworkAttackDefense_Timestamp.AppearanceCell.Options.UseFont = True
        Me.GC_History_NetworkAttackDefense_Timestamp.Caption = "Timestamp"
        Me.GC_History_NetworkAttackDefense_Timestamp.DisplayFormat.FormatString = "g"
        Me.GC_History_NetworkAttackDefense_Timestamp.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_NetworkAttackDefense_Timestamp.FieldName = "timestamp"
        Me.GC_History_NetworkAttackDefense_Timestamp.MinWidth = 150
        Me.GC_History_NetworkAttackDefense_Timestamp.Name = "GC_History_NetworkAttackDefense_Timestamp"
        Me.GC_History_NetworkAttackDefense_Timestamp.OptionsColumn.AllowEdit = False
        Me.GC_History_NetworkAttackDefense_Timestamp.OptionsColumn.AllowFocus = False
        Me.GC_History_NetworkAttackDefense_Timestamp.Visible = True
        Me.GC_History_NetworkAttackDefense_Timestamp.VisibleIndex = 9
        Me.GC_History_NetworkAttackDefense_Timestamp.Width = 162
        '
        'ucHistoryNAD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryNAD"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_NetworkAttackDefense, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_NetworkAttackDefense As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_NetworkAttackDefense As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_NetworkAttackDefense_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Technique As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Name As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_ActionTaken As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Timestamp As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_VictimIP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_SourceIP As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_NetworkAttackDefense_LocalPort As DevExpress.XtraGrid.Columns.GridColumn
End Class
