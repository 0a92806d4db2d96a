<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucHistoryRW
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
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue3 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule4 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue4 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Me.GC_History_Ransomware_AttackSource = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_Ransomware = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_Ransomware = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_Ransomware_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_AttackType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_ItemCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_Ransomware_detectedOn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_Ransomware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_Ransomware, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_Ransomware_AttackSource
        '
        Me.GC_History_Ransomware_AttackSource.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Ransomware_AttackSource.AppearanceCell.Options.UseFont = True
        Me.GC_History_Ransomware_AttackSource.Caption = "Ransomware Source"
        Me.GC_History_Ransomware_AttackSource.FieldName = "attackSource"
        Me.GC_History_Ransomware_AttackSource.MinWidth = 75
        Me.GC_History_Ransomware_AttackSource.Name = "GC_History_Ransomware_AttackSource"
        Me.GC_History_Ransomware_AttackSource.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_AttackSource.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_AttackSource.Visible = True
        Me.GC_History_Ransomware_AttackSource.VisibleIndex = 4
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
        Me.PC_Grid.Controls.Add(Me.GC_History_Ransomware)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_Ransomware
        '
        Me.GC_History_Ransomware.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_Ransomware.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_Ransomware.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_Ransomware.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_Ransomware.MainView = Me.GV_History_Ransomware
        Me.GC_History_Ransomware.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_Ransomware.Name = "GC_History_Ransomware"
        Me.GC_History_Ransomware.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_Ransomware.TabIndex = 3
        Me.GC_History_Ransomware.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_Ransomware})
        '
        'GV_History_Ransomware
        '
        Me.GV_History_Ransomware.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_Ransomware.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_Ransomware.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_Ransomware.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_Ransomware.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_Ransomware_ComputerID, Me.GC_History_Ransomware_Client, Me.GC_History_Ransomware_Location, Me.GC_History_Ransomware_Computer, Me.GC_History_Ransomware_AttackType, Me.GC_History_Ransomware_AttackSource, Me.GC_History_Ransomware_ItemCount, Me.GC_History_Ransomware_detectedOn})
        Me.GV_History_Ransomware.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule3.Column = Me.GC_History_Ransomware_AttackSource
        GridFormatRule3.ColumnApplyTo = Me.GC_History_Ransomware_AttackSource
        GridFormatRule3.Name = "isOnline"
        FormatConditionRuleValue3.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue3.PredefinedName = "Green Text"
        FormatConditionRuleValue3.Value1 = "Online"
        GridFormatRule3.Rule = FormatConditionRuleValue3
        GridFormatRule4.Column = Me.GC_History_Ransomware_AttackSource
        GridFormatRule4.ColumnApplyTo = Me.GC_History_Ransomware_AttackSource
        GridFormatRule4.Name = "isOffline"
        FormatConditionRuleValue4.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue4.PredefinedName = "Red Text"
        FormatConditionRuleValue4.Value1 = "Offline"
        GridFormatRule4.Rule = FormatConditionRuleValue4
        Me.GV_History_Ransomware.FormatRules.Add(GridFormatRule3)
        Me.GV_History_Ransomware.FormatRules.Add(GridFormatRule4)
        Me.GV_History_Ransomware.GridControl = Me.GC_History_Ransomware
        Me.GV_History_Ransomware.Name = "GV_History_Ransomware"
        Me.GV_History_Ransomware.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_Ransomware.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_Ransomware.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_Ransomware.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_Ransomware.OptionsView.ShowGroupPanel = False
        Me.GV_History_Ransomware.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_Ransomware.OptionsView.ShowIndicator = False
        Me.GV_History_Ransomware.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_Ransomware.RowHeight = 25
        '
        'GC_History_Ransomware_ComputerID
        '
        Me.GC_History_Ransomware_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Ransomware_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_Ransomware_ComputerID.Caption = "Computer ID"
        Me.GC_History_Ransomware_ComputerID.FieldName = "ComputerID"
        Me.GC_History_Ransomware_ComputerID.Name = "GC_History_Ransomware_ComputerID"
        Me.GC_History_Ransomware_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_Ransomware_Client
        '
        Me.GC_History_Ransomware_Client.Caption = "Client"
        Me.GC_History_Ransomware_Client.FieldName = "client"
        Me.GC_History_Ransomware_Client.Name = "GC_History_Ransomware_Client"
        Me.GC_History_Ransomware_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_Client.Visible = True
        Me.GC_History_Ransomware_Client.VisibleIndex = 0
        '
        'GC_History_Ransomware_Location
        '
        Me.GC_History_Ransomware_Location.Caption = "Location"
        Me.GC_History_Ransomware_Location.FieldName = "location"
        Me.GC_History_Ransomware_Location.Name = "GC_History_Ransomware_Location"
        Me.GC_History_Ransomware_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_Location.Visible = True
        Me.GC_History_Ransomware_Location.VisibleIndex = 1
        '
        'GC_History_Ransomware_Computer
        '
        Me.GC_History_Ransomware_Computer.Caption = "Computer Name"
        Me.GC_History_Ransomware_Computer.FieldName = "computer"
        Me.GC_History_Ransomware_Computer.Name = "GC_History_Ransomware_Computer"
        Me.GC_History_Ransomware_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_Computer.Visible = True
        Me.GC_History_Ransomware_Computer.VisibleIndex = 2
        '
        'GC_History_Ransomware_AttackType
        '
        Me.GC_History_Ransomware_AttackType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Ransomware_AttackType.AppearanceCell.Options.UseFont = True
        Me.GC_History_Ransomware_AttackType.Caption = "Attack Type"
        Me.GC_History_Ransomware_AttackType.FieldName = "attackType"
        Me.GC_History_Ransomware_AttackType.MinWidth = 125
        Me.GC_History_Ransomware_AttackType.Name = "GC_History_Ransomware_AttackType"
        Me.GC_History_Ransomware_AttackType.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_AttackType.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_AttackType.Visible = True
        Me.GC_History_Ransomware_AttackType.VisibleIndex = 3
        Me.GC_History_Ransomware_AttackType.Width = 125
        '
        'GC_History_Ransomware_ItemCount
        '
        Me.GC_History_Ransomware_ItemCount.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Ransomware_ItemCount.AppearanceCell.Options.UseFont = True
        Me.GC_History_Ransomware_ItemCount.Caption = "Encrypted Files"
        Me.GC_History_Ransomware_ItemCount.FieldName = "itemCount"
        Me.GC_History_Ransomware_ItemCount.MinWidth = 75
        Me.GC_History_Ransomware_ItemCount.Name = "GC_History_Ransomware_ItemCount"
        Me.GC_History_Ransomware_ItemCount.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_ItemCount.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_ItemCount.Visible = True
        Me.GC_History_Ransomware_ItemCount.VisibleIndex = 5
        '
        'GC_History_Ransomware_detectedOn
        '
        Me.GC_History_Ransomware_detectedOn.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_Ransomware_detectedOn.AppearanceCell.Options.UseFont = True
        Me.GC_History_Ransomware_detectedOn.Caption = "Detection Time"
        Me.GC_History_Ransomware_detectedOn.DisplayFormat.FormatString = "g"
        Me.GC_History_Ransomware_detectedOn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_Ransomware_detectedOn.FieldName = "detectedOn"
        Me.GC_History_Ransomware_detectedOn.MinWidth = 150
        Me.GC_History_Ransomware_detectedOn.Name = "GC_History_Ransomware_detectedOn"
        Me.GC_History_Ransomware_detectedOn.OptionsColumn.AllowEdit = False
        Me.GC_History_Ransomware_detectedOn.OptionsColumn.AllowFocus = False
        Me.GC_History_Ransomware_detectedOn.Visible = True
        Me.GC_History_Ransomware_detectedOn.VisibleIndex = 6
        Me.GC_History_Ransomware_detectedOn.Width = 150
        '
        'ucHistoryRW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryRW"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_Ransomware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_Ransomware, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_Ransomware As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_Ransomware As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_Ransomware_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_AttackType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_AttackSource As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_ItemCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_detectedOn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_Ransomware_Computer As DevExpress.XtraGrid.Columns.GridColumn
End Class
