<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryEDR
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
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_History_EDR_DetectionName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_EDR = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_EDR = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_EDR_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_IncidentID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_MainAction = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_SeverityScore = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_AttCkId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_EDR_Timestamp = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_EDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_EDR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_EDR_DetectionName
        '
        Me.GC_History_EDR_DetectionName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_EDR_DetectionName.AppearanceCell.Options.UseFont = True
        Me.GC_History_EDR_DetectionName.Caption = "Detection Name"
        Me.GC_History_EDR_DetectionName.FieldName = "detectionName"
        Me.GC_History_EDR_DetectionName.MinWidth = 75
        Me.GC_History_EDR_DetectionName.Name = "GC_History_EDR_DetectionName"
        Me.GC_History_EDR_DetectionName.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_DetectionName.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_DetectionName.Visible = True
        Me.GC_History_EDR_DetectionName.VisibleIndex = 4
        Me.GC_History_EDR_DetectionName.Width = 231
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
        Me.PC_Grid.Controls.Add(Me.GC_History_EDR)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_EDR
        '
        Me.GC_History_EDR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_EDR.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_EDR.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_EDR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_EDR.MainView = Me.GV_History_EDR
        Me.GC_History_EDR.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_EDR.Name = "GC_History_EDR"
        Me.GC_History_EDR.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_EDR.TabIndex = 3
        Me.GC_History_EDR.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_EDR})
        '
        'GV_History_EDR
        '
        Me.GV_History_EDR.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_EDR.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_EDR.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_EDR.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_EDR.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_EDR_ComputerID, Me.GC_History_EDR_Client, Me.GC_History_EDR_Location, Me.GC_History_EDR_Computer, Me.GC_History_EDR_IncidentID, Me.GC_History_EDR_DetectionName, Me.GC_History_EDR_MainAction, Me.GC_History_EDR_SeverityScore, Me.GC_History_EDR_AttCkId, Me.GC_History_EDR_Timestamp})
        Me.GV_History_EDR.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_History_EDR_DetectionName
        GridFormatRule1.ColumnApplyTo = Me.GC_History_EDR_DetectionName
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_History_EDR_DetectionName
        GridFormatRule2.ColumnApplyTo = Me.GC_History_EDR_DetectionName
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_History_EDR.FormatRules.Add(GridFormatRule1)
        Me.GV_History_EDR.FormatRules.Add(GridFormatRule2)
        Me.GV_History_EDR.GridControl = Me.GC_History_EDR
        Me.GV_History_EDR.Name = "GV_History_EDR"
        Me.GV_History_EDR.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_EDR.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_EDR.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_EDR.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_EDR.OptionsView.ShowGroupPanel = False
        Me.GV_History_EDR.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_EDR.OptionsView.ShowIndicator = False
        Me.GV_History_EDR.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_EDR.RowHeight = 25
        '
        'GC_History_EDR_ComputerID
        '
        Me.GC_History_EDR_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_EDR_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_EDR_ComputerID.Caption = "Computer ID"
        Me.GC_History_EDR_ComputerID.FieldName = "ComputerID"
        Me.GC_History_EDR_ComputerID.Name = "GC_History_EDR_ComputerID"
        Me.GC_History_EDR_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_EDR_Client
        '
        Me.GC_History_EDR_Client.Caption = "Client"
        Me.GC_History_EDR_Client.FieldName = "client"
        Me.GC_History_EDR_Client.Name = "GC_History_EDR_Client"
        Me.GC_History_EDR_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_Client.Visible = True
        Me.GC_History_EDR_Client.VisibleIndex = 0
        Me.GC_History_EDR_Client.Width = 99
        '
        'GC_History_EDR_Location
        '
        Me.GC_History_EDR_Location.Caption = "Location"
        Me.GC_History_EDR_Location.FieldName = "location"
        Me.GC_History_EDR_Location.Name = "GC_History_EDR_Location"
        Me.GC_History_EDR_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_Location.Visible = True
        Me.GC_History_EDR_Location.VisibleIndex = 1
        Me.GC_History_EDR_Location.Width = 99
        '
        'GC_History_EDR_Computer
        '
        Me.GC_History_EDR_Computer.Caption = "Computer Name"
        Me.GC_History_EDR_Computer.FieldName = "computer"
        Me.GC_History_EDR_Computer.Name = "GC_History_EDR_Computer"
        Me.GC_History_EDR_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_Computer.Visible = True
        Me.GC_History_EDR_Computer.VisibleIndex = 2
        Me.GC_History_EDR_Computer.Width = 99
        '
        'GC_History_EDR_IncidentID
        '
        Me.GC_History_EDR_IncidentID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_EDR_IncidentID.AppearanceCell.Options.UseFont = True
        Me.GC_History_EDR_IncidentID.Caption = "Incident ID"
        Me.GC_History_EDR_IncidentID.FieldName = "incidentId"
        Me.GC_History_EDR_IncidentID.MinWidth = 125
        Me.GC_History_EDR_IncidentID.Name = "GC_History_EDR_IncidentID"
        Me.GC_History_EDR_IncidentID.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_IncidentID.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_IncidentID.Visible = True
        Me.GC_History_EDR_IncidentID.VisibleIndex = 3
        Me.GC_History_EDR_IncidentID.Width = 166
        '
        'GC_History_EDR_MainAction
        '
        Me.GC_History_EDR_MainAction.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_EDR_MainAction.AppearanceCell.Options.UseFont = True
        Me.GC_History_EDR_MainAction.Caption = "Main Action Taken"
        Me.GC_History_EDR_MainAction.FieldName = "mainAction"
        Me.GC_History_EDR_MainAction.MinWidth = 75
        Me.GC_History_EDR_MainAction.Name = "GC_History_EDR_MainAction"
        Me.GC_History_EDR_MainAction.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_MainAction.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_MainAction.Visible = True
        Me.GC_History_EDR_MainAction.VisibleIndex = 7
        Me.GC_History_EDR_MainAction.Width = 78
        '
        'GC_History_EDR_SeverityScore
        '
        Me.GC_History_EDR_SeverityScore.Caption = "Severity Score"
        Me.GC_History_EDR_SeverityScore.FieldName = "severityScore"
        Me.GC_History_EDR_SeverityScore.Name = "GC_History_EDR_SeverityScore"
        Me.GC_History_EDR_SeverityScore.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_SeverityScore.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_SeverityScore.Visible = True
        Me.GC_History_EDR_SeverityScore.VisibleIndex = 6
        Me.GC_History_EDR_SeverityScore.Width = 77
        '
        'GC_History_EDR_AttCkId
        '
        Me.GC_History_EDR_AttCkId.Caption = "ATT&CK Techniques"
        Me.GC_History_EDR_AttCkId.FieldName = "attCkId"
        Me.GC_History_EDR_AttCkId.Name = "GC_History_EDR_AttCkId"
        Me.GC_History_EDR_AttCkId.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_AttCkId.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_AttCkId.Visible = True
        Me.GC_History_EDR_AttCkId.VisibleIndex = 5
        Me.GC_History_EDR_AttCkId.Width = 77
        '
        'GC_History_EDR_Timestamp
        '
        Me.GC_History_EDR_Timestamp.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_EDR_Timestamp.AppearanceCell.Options.UseFont = True
        Me.GC_History_EDR_Timestamp.Caption = "Last Updated"
        Me.GC_History_EDR_Timestamp.DisplayFormat.FormatString = "g"
        Me.GC_History_EDR_Timestamp.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_EDR_Timestamp.FieldName = "timestamp"
        Me.GC_History_EDR_Timestamp.MinWidth = 150
        Me.GC_History_EDR_Timestamp.Name = "GC_History_EDR_Timestamp"
        Me.GC_History_EDR_Timestamp.OptionsColumn.AllowEdit = False
        Me.GC_History_EDR_Timestamp.OptionsColumn.AllowFocus = False
        Me.GC_History_EDR_Timestamp.Visible = True
        Me.GC_History_EDR_Timestamp.VisibleIndex = 8
        Me.GC_History_EDR_Timestamp.Width = 162
        '
        'ucHistoryEDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryEDR"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_EDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_EDR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Panel1 As Panel
	Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
	Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
	Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
	Friend WithEvents GC_History_EDR As DevExpress.XtraGrid.GridControl
	Friend WithEvents GV_History_EDR As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents GC_History_EDR_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_IncidentID As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_DetectionName As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_MainAction As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_Timestamp As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_Client As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_Location As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_Computer As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_AttCkId As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GC_History_EDR_SeverityScore As DevExpress.XtraGrid.Columns.GridColumn
End Class
