<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucQuarantinedItems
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
        Me.GC_QuarantinedItems_CanRestore = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.lbl_API_QuarantineAccessError = New DevExpress.XtraEditors.LabelControl()
        Me.GC_QuarantinedItems = New DevExpress.XtraGrid.GridControl()
        Me.GV_QuarantinedItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_QuarantinedItems_ItemID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_ThreatName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_QuarantinedOn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_FilePath = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_CanRemove = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        Me.GC_QuarantinedItems_ActionStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_QuarantinedItems_ActionStatusID = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_QuarantinedItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_QuarantinedItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_QuarantinedItems_CanRestore
        '
        Me.GC_QuarantinedItems_CanRestore.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_QuarantinedItems_CanRestore.AppearanceCell.Options.UseFont = True
        Me.GC_QuarantinedItems_CanRestore.Caption = "Can Restore"
        Me.GC_QuarantinedItems_CanRestore.FieldName = "canBeRestored"
        Me.GC_QuarantinedItems_CanRestore.MinWidth = 75
        Me.GC_QuarantinedItems_CanRestore.Name = "GC_QuarantinedItems_CanRestore"
        Me.GC_QuarantinedItems_CanRestore.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_CanRestore.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_CanRestore.OptionsColumn.ShowInCustomizationForm = False
        Me.GC_QuarantinedItems_CanRestore.Width = 77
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
        Me.PC_Grid.Controls.Add(Me.lbl_API_QuarantineAccessError)
        Me.PC_Grid.Controls.Add(Me.GC_QuarantinedItems)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'lbl_API_QuarantineAccessError
        '
        Me.lbl_API_QuarantineAccessError.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_API_QuarantineAccessError.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_API_QuarantineAccessError.Location = New System.Drawing.Point(3, 3)
        Me.lbl_API_QuarantineAccessError.LookAndFeel.SkinName = "Office 2013"
        Me.lbl_API_QuarantineAccessError.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lbl_API_QuarantineAccessError.Name = "lbl_API_QuarantineAccessError"
        Me.lbl_API_QuarantineAccessError.Size = New System.Drawing.Size(613, 13)
        Me.lbl_API_QuarantineAccessError.TabIndex = 87
        Me.lbl_API_QuarantineAccessError.Text = "The API Key specified does not have access to Quarantined Items, please update pe" & _
    "rmissions in BridaTix"
        Me.lbl_API_QuarantineAccessError.Visible = False
        '
        'GC_QuarantinedItems
        '
        Me.GC_QuarantinedItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_QuarantinedItems.Location = New System.Drawing.Point(0, 0)
        Me.GC_QuarantinedItems.LookAndFeel.SkinName = "Office 2013"
        Me.GC_QuarantinedItems.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_QuarantinedItems.MainView = Me.GV_QuarantinedItems
        Me.GC_QuarantinedItems.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_QuarantinedItems.Name = "GC_QuarantinedItems"
        Me.GC_QuarantinedItems.Size = New System.Drawing.Size(1086, 563)
        Me.GC_QuarantinedItems.TabIndex = 2
        Me.GC_QuarantinedItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_QuarantinedItems})
        '
        'GV_QuarantinedItems
        '
        Me.GV_QuarantinedItems.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_QuarantinedItems.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_QuarantinedItems.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_QuarantinedItems.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_QuarantinedItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_QuarantinedItems_ItemID, Me.GC_QuarantinedItems_ActionStatusID, Me.GC_QuarantinedItems_Location, Me.GC_QuarantinedItems_Computer, Me.GC_QuarantinedItems_ThreatName, Me.GC_QuarantinedItems_FilePath, Me.GC_QuarantinedItems_ActionStatus, Me.GC_QuarantinedItems_QuarantinedOn, Me.GC_QuarantinedItems_CanRestore, Me.GC_QuarantinedItems_CanRemove})
        Me.GV_QuarantinedItems.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_QuarantinedItems_CanRestore
        GridFormatRule1.ColumnApplyTo = Me.GC_QuarantinedItems_CanRestore
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_QuarantinedItems_CanRestore
        GridFormatRule2.ColumnApplyTo = Me.GC_QuarantinedItems_CanRestore
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_QuarantinedItems.FormatRules.Add(GridFormatRule1)
        Me.GV_QuarantinedItems.FormatRules.Add(GridFormatRule2)
        Me.GV_QuarantinedItems.GridControl = Me.GC_QuarantinedItems
        Me.GV_QuarantinedItems.Name = "GV_QuarantinedItems"
        Me.GV_QuarantinedItems.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_QuarantinedItems.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_QuarantinedItems.OptionsSelection.MultiSelect = True
        Me.GV_QuarantinedItems.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_QuarantinedItems.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_QuarantinedItems.OptionsView.EnableAppearanceOddRow = True
        Me.GV_QuarantinedItems.OptionsView.ShowGroupPanel = False
        Me.GV_QuarantinedItems.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.True
        Me.GV_QuarantinedItems.OptionsView.ShowIndicator = False
        Me.GV_QuarantinedItems.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        Me.GV_QuarantinedItems.RowHeight = 25
        '
        'GC_QuarantinedItems_ItemID
        '
        Me.GC_QuarantinedItems_ItemID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_QuarantinedItems_ItemID.AppearanceCell.Options.UseFont = True
        Me.GC_QuarantinedItems_ItemID.Caption = "Item ID"
        Me.GC_QuarantinedItems_ItemID.FieldName = "ID"
        Me.GC_QuarantinedItems_ItemID.Name = "GC_QuarantinedItems_ItemID"
        Me.GC_QuarantinedItems_ItemID.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_ItemID.OptionsColumn.AllowFocus = False
        '
        'GC_QuarantinedItems_Location
        '
        Me.GC_QuarantinedItems_Location.Caption = "Location"
        Me.GC_QuarantinedItems_Location.FieldName = "location"
        Me.GC_QuarantinedItems_Location.Name = "GC_QuarantinedItems_Location"
        Me.GC_QuarantinedItems_Location.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_Location.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_Location.Visible = True
        Me.GC_QuarantinedItems_Location.VisibleIndex = 1
        Me.GC_QuarantinedItems_Location.Width = 99
        '
        'GC_QuarantinedItems_Computer
        '
        Me.GC_QuarantinedItems_Computer.Caption = "Computer"
        Me.GC_QuarantinedItems_Computer.FieldName = "endpointName"
        Me.GC_QuarantinedItems_Computer.Name = "GC_QuarantinedItems_Computer"
        Me.GC_QuarantinedItems_Computer.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_Computer.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_Computer.Visible = True
        Me.GC_QuarantinedItems_Computer.VisibleIndex = 2
        Me.GC_QuarantinedItems_Computer.Width = 95
        '
        'GC_QuarantinedItems_ThreatName
        '
        Me.GC_QuarantinedItems_ThreatName.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_QuarantinedItems_ThreatName.AppearanceCell.Options.UseFont = True
        Me.GC_QuarantinedItems_ThreatName.Caption = "Threat Name"
        Me.GC_QuarantinedItems_ThreatName.FieldName = "threatName"
        Me.GC_QuarantinedItems_ThreatName.MinWidth = 125
        Me.GC_QuarantinedItems_ThreatName.Name = "GC_QuarantinedItems_ThreatName"
        Me.GC_QuarantinedItems_ThreatName.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_ThreatName.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_ThreatName.Visible = True
        Me.GC_QuarantinedItems_ThreatName.VisibleIndex = 3
        Me.GC_QuarantinedItems_ThreatName.Width = 125
        '
        'GC_QuarantinedItems_QuarantinedOn
        '
        Me.GC_QuarantinedItems_QuarantinedOn.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_QuarantinedItems_QuarantinedOn.AppearanceCell.Options.UseFont = True
        Me.GC_QuarantinedItems_QuarantinedOn.Caption = "Quarantined On"
        Me.GC_QuarantinedItems_QuarantinedOn.DisplayFormat.FormatString = "g"
        Me.GC_QuarantinedItems_QuarantinedOn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_QuarantinedItems_QuarantinedOn.FieldName = "quarantinedOn"
        Me.GC_QuarantinedItems_QuarantinedOn.MinWidth = 150
        Me.GC_QuarantinedItems_QuarantinedOn.Name = "GC_QuarantinedItems_QuarantinedOn"
        Me.GC_QuarantinedItems_QuarantinedOn.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_QuarantinedOn.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_QuarantinedOn.Visible = True
        Me.GC_QuarantinedItems_QuarantinedOn.VisibleIndex = 6
        Me.GC_QuarantinedItems_QuarantinedOn.Width = 187
        '
        'GC_QuarantinedItems_FilePath
        '
        Me.GC_QuarantinedItems_FilePath.Caption = "Path"
        Me.GC_QuarantinedItems_FilePath.FieldName = "filePath"
        Me.GC_QuarantinedItems_FilePath.Name = "GC_QuarantinedItems_FilePath"
        Me.GC_QuarantinedItems_FilePath.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_FilePath.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_FilePath.Visible = True
        Me.GC_QuarantinedItems_FilePath.VisibleIndex = 4
        Me.GC_QuarantinedItems_FilePath.Width = 445
        '
        'GC_QuarantinedItems_CanRemove
        '
        Me.GC_QuarantinedItems_CanRemove.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_QuarantinedItems_CanRemove.AppearanceCell.Options.UseFont = True
        Me.GC_QuarantinedItems_CanRemove.Caption = "Can Remove"
        Me.GC_QuarantinedItems_CanRemove.FieldName = "canBeRemoved"
        Me.GC_QuarantinedItems_CanRemove.MinWidth = 75
        Me.GC_QuarantinedItems_CanRemove.Name = "GC_QuarantinedItems_CanRemove"
        Me.GC_QuarantinedItems_CanRemove.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_CanRemove.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_CanRemove.OptionsColumn.ShowInCustomizationForm = False
        '
        'GC_QuarantinedItems_ActionStatus
        '
        Me.GC_QuarantinedItems_ActionStatus.Caption = "Action Status"
        Me.GC_QuarantinedItems_ActionStatus.FieldName = "actionStatus"
        Me.GC_QuarantinedItems_ActionStatus.Name = "GC_QuarantinedItems_ActionStatus"
        Me.GC_QuarantinedItems_ActionStatus.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_ActionStatus.OptionsColumn.AllowFocus = False
        Me.GC_QuarantinedItems_ActionStatus.Visible = True
        Me.GC_QuarantinedItems_ActionStatus.VisibleIndex = 5
        Me.GC_QuarantinedItems_ActionStatus.Width = 95
        '
        'GC_QuarantinedItems_ActionStatusID
        '
        Me.GC_QuarantinedItems_ActionStatusID.Caption = "Action Status ID"
        Me.GC_QuarantinedItems_ActionStatusID.FieldName = "actionStatusID"
        Me.GC_QuarantinedItems_ActionStatusID.Name = "GC_QuarantinedItems_ActionStatusID"
        Me.GC_QuarantinedItems_ActionStatusID.OptionsColumn.AllowEdit = False
        Me.GC_QuarantinedItems_ActionStatusID.OptionsColumn.AllowFocus = False
        '
        'ucQuarantinedItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucQuarantinedItems"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        Me.PC_Grid.PerformLayout()
        CType(Me.GC_QuarantinedItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_QuarantinedItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_QuarantinedItems As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_QuarantinedItems As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_QuarantinedItems_ItemID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_ThreatName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_CanRestore As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_CanRemove As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_QuarantinedOn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_QuarantinedItems_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_FilePath As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lbl_API_QuarantineAccessError As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GC_QuarantinedItems_ActionStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_QuarantinedItems_ActionStatusID As DevExpress.XtraGrid.Columns.GridColumn
End Class
