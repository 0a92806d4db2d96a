<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryHD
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
        Me.GC_History_HyperDetect_MalwareName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_Hyperdetect = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_HyperDetect = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_HyperDetect_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_MalwareType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_FinalStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_DetectionTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        Me.GC_History_HyperDetect_AttackType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_FileLess = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_HyperDetect_FilePath = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_Hyperdetect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_HyperDetect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_HyperDetect_MalwareName
        '
        Me.GC_History_HyperDetect_MalwareName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_HyperDetect_MalwareName.AppearanceCell.Options.UseFont = True
        Me.GC_History_HyperDetect_MalwareName.Caption = "Malware Name"
        Me.GC_History_HyperDetect_MalwareName.FieldName = "malwareName"
        Me.GC_History_HyperDetect_MalwareName.MinWidth = 75
        Me.GC_History_HyperDetect_MalwareName.Name = "GC_History_HyperDetect_MalwareName"
        Me.GC_History_HyperDetect_MalwareName.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_MalwareName.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_MalwareName.Visible = True
        Me.GC_History_HyperDetect_MalwareName.VisibleIndex = 4
        Me.GC_History_HyperDetect_MalwareName.Width = 80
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
        Me.PC_Grid.Controls.Add(Me.GC_History_Hyperdetect)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_Hyperdetect
        '
        Me.GC_History_Hyperdetect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_Hyperdetect.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_Hyperdetect.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_Hyperdetect.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_Hyperdetect.MainView = Me.GV_History_HyperDetect
        Me.GC_History_Hyperdetect.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_Hyperdetect.Name = "GC_History_Hyperdetect"
        Me.GC_History_Hyperdetect.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_Hyperdetect.TabIndex = 3
        Me.GC_History_Hyperdetect.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_HyperDetect})
        '
        'GV_History_HyperDetect
        '
        Me.GV_History_HyperDetect.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_HyperDetect.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_HyperDetect.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_HyperDetect.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_HyperDetect.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_HyperDetect_ComputerID, Me.GC_History_HyperDetect_Client, Me.GC_History_HyperDetect_Location, Me.GC_History_HyperDetect_Computer, Me.GC_History_HyperDetect_MalwareType, Me.GC_History_HyperDetect_MalwareName, Me.GC_History_HyperDetect_AttackType, Me.GC_History_HyperDetect_FileLess, Me.GC_History_HyperDetect_FilePath, Me.GC_History_HyperDetect_FinalStatus, Me.GC_History_HyperDetect_DetectionTime})
        Me.GV_History_HyperDetect.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_History_HyperDetect_MalwareName
        GridFormatRule1.ColumnApplyTo = Me.GC_History_HyperDetect_MalwareName
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_History_HyperDetect_MalwareName
        GridFormatRule2.ColumnApplyTo = Me.GC_History_HyperDetect_MalwareName
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_History_HyperDetect.FormatRules.Add(GridFormatRule1)
        Me.GV_History_HyperDetect.FormatRules.Add(GridFormatRule2)
        Me.GV_History_HyperDetect.GridControl = Me.GC_History_Hyperdetect
        Me.GV_History_HyperDetect.Name = "GV_History_HyperDetect"
        Me.GV_History_HyperDetect.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_HyperDetect.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_HyperDetect.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_HyperDetect.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_HyperDetect.OptionsView.ShowGroupPanel = False
        Me.GV_History_HyperDetect.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_HyperDetect.OptionsView.ShowIndicator = False
        Me.GV_History_HyperDetect.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_HyperDetect.RowHeight = 25
        '
        'GC_History_HyperDetect_ComputerID
        '
        Me.GC_History_HyperDetect_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_HyperDetect_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_HyperDetect_ComputerID.Caption = "Computer ID"
        Me.GC_History_HyperDetect_ComputerID.FieldName = "ComputerID"
        Me.GC_History_HyperDetect_ComputerID.Name = "GC_History_HyperDetect_ComputerID"
        Me.GC_History_HyperDetect_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_HyperDetect_Client
        '
        Me.GC_History_HyperDetect_Client.Caption = "Client"
        Me.GC_History_HyperDetect_Client.FieldName = "client"
        Me.GC_History_HyperDetect_Client.Name = "GC_History_HyperDetect_Client"
        Me.GC_History_HyperDetect_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_Client.Visible = True
        Me.GC_History_HyperDetect_Client.VisibleIndex = 0
        '
        'GC_History_HyperDetect_Location
        '
        Me.GC_History_HyperDetect_Location.Caption = "Location"
        Me.GC_History_HyperDetect_Location.FieldName = "location"
        Me.GC_History_HyperDetect_Location.Name = "GC_History_HyperDetect_Location"
        Me.GC_History_HyperDetect_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_Location.Visible = True
        Me.GC_History_HyperDetect_Location.VisibleIndex = 1
        '
        'GC_History_HyperDetect_Computer
        '
        Me.GC_History_HyperDetect_Computer.Caption = "Computer Name"
        Me.GC_History_HyperDetect_Computer.FieldName = "computer"
        Me.GC_History_HyperDetect_Computer.Name = "GC_History_HyperDetect_Computer"
        Me.GC_History_HyperDetect_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_Computer.Visible = True
        Me.GC_History_HyperDetect_Computer.VisibleIndex = 2
        Me.GC_History_HyperDetect_Computer.Width = 87
        '
        'GC_History_HyperDetect_MalwareType
        '
        Me.GC_History_HyperDetect_MalwareType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_HyperDetect_MalwareType.AppearanceCell.Options.UseFont = True
        Me.GC_History_HyperDetect_MalwareType.Caption = "Malware Type"
        Me.GC_History_HyperDetect_MalwareType.FieldName = "malwareType"
        Me.GC_History_HyperDetect_MalwareType.MinWidth = 125
        Me.GC_History_HyperDetect_MalwareType.Name = "GC_History_HyperDetect_MalwareType"
        Me.GC_History_HyperDetect_MalwareType.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_MalwareType.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_MalwareType.Visible = True
        Me.GC_History_HyperDetect_MalwareType.VisibleIndex = 3
        Me.GC_History_HyperDetect_MalwareType.Width = 125
        '
        'GC_History_HyperDetect_FinalStatus
        '
        Me.GC_History_HyperDetect_FinalStatus.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_HyperDetect_FinalStatus.AppearanceCell.Options.UseFont = True
        Me.GC_History_HyperDetect_FinalStatus.Caption = "Status"
        Me.GC_History_HyperDetect_FinalStatus.FieldName = "finalStatus"
        Me.GC_History_HyperDetect_FinalStatus.MinWidth = 75
        Me.GC_History_HyperDetect_FinalStatus.Name = "GC_History_HyperDetect_FinalStatus"
        Me.GC_History_HyperDetect_FinalStatus.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_FinalStatus.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_FinalStatus.Visible = True
        Me.GC_History_HyperDetect_FinalStatus.VisibleIndex = 8
        '
        'GC_History_HyperDetect_DetectionTime
        '
        Me.GC_History_HyperDetect_DetectionTime.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_HyperDetect_DetectionTime.AppearanceCell.Options.UseFont = True
        Me.GC_History_HyperDetect_DetectionTime.Caption = "Detection Time"
        Me.GC_History_HyperDetect_DetectionTime.DisplayFormat.FormatString = "g"
        Me.GC_History_HyperDetect_DetectionTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_HyperDetect_DetectionTime.FieldName = "detectionTime"
        Me.GC_History_HyperDetect_DetectionTime.MinWidth = 150
        Me.GC_History_HyperDetect_DetectionTime.Name = "GC_History_HyperDetect_DetectionTime"
        Me.GC_History_HyperDetect_DetectionTime.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_DetectionTime.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_DetectionTime.Visible = True
        Me.GC_History_HyperDetect_DetectionTime.VisibleIndex = 9
        Me.GC_History_HyperDetect_DetectionTime.Width = 150
        '
        'GC_History_HyperDetect_AttackType
        '
        Me.GC_History_HyperDetect_AttackType.Caption = "Attack Type"
        Me.GC_History_HyperDetect_AttackType.FieldName = "attackType"
        Me.GC_History_HyperDetect_AttackType.Name = "GC_History_HyperDetect_AttackType"
        Me.GC_History_HyperDetect_AttackType.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_AttackType.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_AttackType.Visible = True
        Me.GC_History_HyperDetect_AttackType.VisibleIndex = 7
        '
        'GC_History_HyperDetect_FileLess
        '
        Me.GC_History_HyperDetect_FileLess.Caption = "Fileless Attack"
        Me.GC_History_HyperDetect_FileLess.FieldName = "fileLess"
        Me.GC_History_HyperDetect_FileLess.Name = "GC_History_HyperDetect_FileLess"
        Me.GC_History_HyperDetect_FileLess.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_FileLess.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_FileLess.Visible = True
        Me.GC_History_HyperDetect_FileLess.VisibleIndex = 6
        Me.GC_History_HyperDetect_FileLess.Width = 78
        '
        'GC_History_HyperDetect_FilePath
        '
        Me.GC_History_HyperDetect_FilePath.Caption = "File Path"
        Me.GC_History_HyperDetect_FilePath.FieldName = "filePath"
        Me.GC_History_HyperDetect_FilePath.Name = "GC_History_HyperDetect_FilePath"
        Me.GC_History_HyperDetect_FilePath.OptionsColumn.AllowEdit = False
        Me.GC_History_HyperDetect_FilePath.OptionsColumn.AllowFocus = False
        Me.GC_History_HyperDetect_FilePath.Visible = True
        Me.GC_History_HyperDetect_FilePath.VisibleIndex = 5
        '
        'ucHistoryHD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryHD"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_Hyperdetect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_HyperDetect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_Hyperdetect As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_HyperDetect As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_HyperDetect_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_MalwareType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_MalwareName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_FinalStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_DetectionTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_AttackType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_FileLess As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_HyperDetect_FilePath As DevExpress.XtraGrid.Columns.GridColumn
End Class
