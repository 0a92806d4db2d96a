<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistorySA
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_SandboxAnalyzer = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_SandboxAnalyzer = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_SandboxAnalyzer_EventGuid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_ThreatType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_DetectionTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_FilePath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_FileSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_SandboxAnalyzer_RemediationAction = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.PC_Grid.Controls.Add(Me.GC_History_SandboxAnalyzer)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_SandboxAnalyzer
        '
        Me.GC_History_SandboxAnalyzer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_SandboxAnalyzer.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_SandboxAnalyzer.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_SandboxAnalyzer.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_SandboxAnalyzer.MainView = Me.GV_History_SandboxAnalyzer
        Me.GC_History_SandboxAnalyzer.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_SandboxAnalyzer.Name = "GC_History_SandboxAnalyzer"
        Me.GC_History_SandboxAnalyzer.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_SandboxAnalyzer.TabIndex = 3
        Me.GC_History_SandboxAnalyzer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_SandboxAnalyzer})
        '
        'GV_History_SandboxAnalyzer
        '
        Me.GV_History_SandboxAnalyzer.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_SandboxAnalyzer.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_SandboxAnalyzer.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_SandboxAnalyzer.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_SandboxAnalyzer.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_SandboxAnalyzer_EventGuid, Me.GC_History_SandboxAnalyzer_ComputerID, Me.GC_History_SandboxAnalyzer_Client, Me.GC_History_SandboxAnalyzer_Location, Me.GC_History_SandboxAnalyzer_Computer, Me.GC_History_SandboxAnalyzer_ThreatType, Me.GC_History_SandboxAnalyzer_DetectionTime, Me.GC_History_SandboxAnalyzer_FilePath, Me.GC_History_SandboxAnalyzer_FileSize, Me.GC_History_SandboxAnalyzer_RemediationAction})
        Me.GV_History_SandboxAnalyzer.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_History_SandboxAnalyzer.FormatRules.Add(GridFormatRule1)
        Me.GV_History_SandboxAnalyzer.FormatRules.Add(GridFormatRule2)
        Me.GV_History_SandboxAnalyzer.GridControl = Me.GC_History_SandboxAnalyzer
        Me.GV_History_SandboxAnalyzer.GroupFormat = "{0}: {1}"
        Me.GV_History_SandboxAnalyzer.Name = "GV_History_SandboxAnalyzer"
        Me.GV_History_SandboxAnalyzer.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_SandboxAnalyzer.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_SandboxAnalyzer.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_SandboxAnalyzer.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_SandboxAnalyzer.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Office
        Me.GV_History_SandboxAnalyzer.OptionsView.ShowGroupPanel = False
        Me.GV_History_SandboxAnalyzer.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_SandboxAnalyzer.OptionsView.ShowIndicator = False
        Me.GV_History_SandboxAnalyzer.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_SandboxAnalyzer.RowHeight = 25
        '
        'GC_History_SandboxAnalyzer_EventGuid
        '
        Me.GC_History_SandboxAnalyzer_EventGuid.Caption = "Event"
        Me.GC_History_SandboxAnalyzer_EventGuid.FieldName = "eventGuid"
        Me.GC_History_SandboxAnalyzer_EventGuid.Name = "GC_History_SandboxAnalyzer_EventGuid"
        Me.GC_History_SandboxAnalyzer_EventGuid.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_EventGuid.OptionsColumn.AllowFocus = False
        '
        'GC_History_SandboxAnalyzer_ComputerID
        '
        Me.GC_History_SandboxAnalyzer_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_SandboxAnalyzer_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_SandboxAnalyzer_ComputerID.Caption = "Computer ID"
        Me.GC_History_SandboxAnalyzer_ComputerID.FieldName = "ComputerID"
        Me.GC_History_SandboxAnalyzer_ComputerID.Name = "GC_History_SandboxAnalyzer_ComputerID"
        Me.GC_History_SandboxAnalyzer_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_SandboxAnalyzer_Client
        '
        Me.GC_History_SandboxAnalyzer_Client.Caption = "Client"
        Me.GC_History_SandboxAnalyzer_Client.FieldName = "client"
        Me.GC_History_SandboxAnalyzer_Client.Name = "GC_History_SandboxAnalyzer_Client"
        Me.GC_History_SandboxAnalyzer_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_Client.Visible = True
        Me.GC_History_SandboxAnalyzer_Client.VisibleIndex = 0
        '
        'GC_History_SandboxAnalyzer_Location
        '
        Me.GC_History_SandboxAnalyzer_Location.Caption = "Location"
        Me.GC_History_SandboxAnalyzer_Location.FieldName = "location"
        Me.GC_History_SandboxAnalyzer_Location.Name = "GC_History_SandboxAnalyzer_Location"
        Me.GC_History_SandboxAnalyzer_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_Location.Visible = True
        Me.GC_History_SandboxAnalyzer_Location.VisibleIndex = 1
        '
        'GC_History_SandboxAnalyzer_Computer
        '
        Me.GC_History_SandboxAnalyzer_Computer.Caption = "Computer Name"
        Me.GC_History_SandboxAnalyzer_Computer.FieldName = "computer"
        Me.GC_History_SandboxAnalyzer_Computer.Name = "GC_History_SandboxAnalyzer_Computer"
        Me.GC_History_SandboxAnalyzer_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_Computer.Visible = True
        Me.GC_History_SandboxAnalyzer_Computer.VisibleIndex = 2
        Me.GC_History_SandboxAnalyzer_Computer.Width = 87
        '
        'GC_History_SandboxAnalyzer_ThreatType
        '
        Me.GC_History_SandboxAnalyzer_ThreatType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_SandboxAnalyzer_ThreatType.AppearanceCell.Options.UseFont = True
        Me.GC_History_SandboxAnalyzer_ThreatType.Caption = "Threat Type"
        Me.GC_History_SandboxAnalyzer_ThreatType.FieldName = "threatType"
        Me.GC_History_SandboxAnalyzer_ThreatType.MinWidth = 125
        Me.GC_History_SandboxAnalyzer_ThreatType.Name = "GC_History_SandboxAnalyzer_ThreatType"
        Me.GC_History_SandboxAnalyzer_ThreatType.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_ThreatType.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_ThreatType.Visible = True
        Me.GC_History_SandboxAnalyzer_ThreatType.VisibleIndex = 3
        Me.GC_History_SandboxAnalyzer_ThreatType.Width = 125
        '
        'GC_History_SandboxAnalyzer_DetectionTime
        '
        Me.GC_History_SandboxAnalyzer_DetectionTime.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_SandboxAnalyzer_DetectionTime.AppearanceCell.Options.UseFont = True
        Me.GC_History_SandboxAnalyzer_DetectionTime.Caption = "Detection Time"
        Me.GC_History_SandboxAnalyzer_DetectionTime.DisplayFormat.FormatString = "g"
        Me.GC_History_SandboxAnalyzer_DetectionTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_SandboxAnalyzer_DetectionTime.FieldName = "detectionTime"
        Me.GC_History_SandboxAnalyzer_DetectionTime.MinWidth = 150
        Me.GC_History_SandboxAnalyzer_DetectionTime.Name = "GC_History_SandboxAnalyzer_DetectionTime"
        Me.GC_History_SandboxAnalyzer_DetectionTime.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_DetectionTime.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_DetectionTime.Visible = True
        Me.GC_History_SandboxAnalyzer_DetectionTime.VisibleIndex = 7
        Me.GC_History_SandboxAnalyzer_DetectionTime.Width = 150
        '
        'GC_History_SandboxAnalyzer_FilePath
        '
        Me.GC_History_SandboxAnalyzer_FilePath.Caption = "File Path"
        Me.GC_History_SandboxAnalyzer_FilePath.FieldName = "filePath"
        Me.GC_History_SandboxAnalyzer_FilePath.Name = "GC_History_SandboxAnalyzer_FilePath"
        Me.GC_History_SandboxAnalyzer_FilePath.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_FilePath.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_FilePath.Visible = True
        Me.GC_History_SandboxAnalyzer_FilePath.VisibleIndex = 4
        '
        'GC_History_SandboxAnalyzer_FileSize
        '
        Me.GC_History_SandboxAnalyzer_FileSize.Caption = "File Size"
        Me.GC_History_SandboxAnalyzer_FileSize.FieldName = "fileSize"
        Me.GC_History_SandboxAnalyzer_FileSize.Name = "GC_History_SandboxAnalyzer_FileSize"
        Me.GC_History_SandboxAnalyzer_FileSize.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_FileSize.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_FileSize.Visible = True
        Me.GC_History_SandboxAnalyzer_FileSize.VisibleIndex = 5
        '
        'GC_History_SandboxAnalyzer_RemediationAction
        '
        Me.GC_History_SandboxAnalyzer_RemediationAction.Caption = "Remediation Action"
        Me.GC_History_SandboxAnalyzer_RemediationAction.FieldName = "remediationAction"
        Me.GC_History_SandboxAnalyzer_RemediationAction.Name = "GC_History_SandboxAnalyzer_RemediationAction"
        Me.GC_History_SandboxAnalyzer_RemediationAction.OptionsColumn.AllowEdit = False
        Me.GC_History_SandboxAnalyzer_RemediationAction.OptionsColumn.AllowFocus = False
        Me.GC_History_SandboxAnalyzer_RemediationAction.Visible = True
        Me.GC_History_SandboxAnalyzer_RemediationAction.VisibleIndex = 6
        Me.GC_History_SandboxAnalyzer_RemediationAction.Width = 102
        '
        'ucHistorySA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistorySA"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_SandboxAnalyzer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_SandboxAnalyzer As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_SandboxAnalyzer As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_SandboxAnalyzer_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_ThreatType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_DetectionTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_EventGuid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_FilePath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_FileSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_SandboxAnalyzer_RemediationAction As DevExpress.XtraGrid.Columns.GridColumn
End Class
