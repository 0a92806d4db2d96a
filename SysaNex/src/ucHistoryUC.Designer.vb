<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHistoryUC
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
        Me.GC_History_UserControl_URL = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_History_UserControl = New DevExpress.XtraGrid.GridControl()
        Me.GV_History_UserControl = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_History_UserControl_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_UCType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_BlockType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_Categories = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_History_UserControl_LastBlocked = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_History_UserControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_History_UserControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_History_UserControl_URL
        '
        Me.GC_History_UserControl_URL.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_UserControl_URL.AppearanceCell.Options.UseFont = True
        Me.GC_History_UserControl_URL.Caption = "URL"
        Me.GC_History_UserControl_URL.FieldName = "url"
        Me.GC_History_UserControl_URL.MinWidth = 75
        Me.GC_History_UserControl_URL.Name = "GC_History_UserControl_URL"
        Me.GC_History_UserControl_URL.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_URL.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_URL.Visible = True
        Me.GC_History_UserControl_URL.VisibleIndex = 4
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
        Me.PC_Grid.Controls.Add(Me.GC_History_UserControl)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_History_UserControl
        '
        Me.GC_History_UserControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_History_UserControl.Location = New System.Drawing.Point(0, 0)
        Me.GC_History_UserControl.LookAndFeel.SkinName = "Office 2013"
        Me.GC_History_UserControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_History_UserControl.MainView = Me.GV_History_UserControl
        Me.GC_History_UserControl.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_History_UserControl.Name = "GC_History_UserControl"
        Me.GC_History_UserControl.Size = New System.Drawing.Size(1086, 563)
        Me.GC_History_UserControl.TabIndex = 3
        Me.GC_History_UserControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_History_UserControl})
        '
        'GV_History_UserControl
        '
        Me.GV_History_UserControl.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_History_UserControl.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_History_UserControl.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_History_UserControl.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_History_UserControl.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_History_UserControl_ComputerID, Me.GC_History_UserControl_Client, Me.GC_History_UserControl_Location, Me.GC_History_UserControl_Computer, Me.GC_History_UserControl_UCType, Me.GC_History_UserControl_URL, Me.GC_History_UserControl_BlockType, Me.GC_History_UserControl_Categories, Me.GC_History_UserControl_Status, Me.GC_History_UserControl_LastBlocked})
        Me.GV_History_UserControl.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_History_UserControl_URL
        GridFormatRule1.ColumnApplyTo = Me.GC_History_UserControl_URL
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_History_UserControl_URL
        GridFormatRule2.ColumnApplyTo = Me.GC_History_UserControl_URL
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_History_UserControl.FormatRules.Add(GridFormatRule1)
        Me.GV_History_UserControl.FormatRules.Add(GridFormatRule2)
        Me.GV_History_UserControl.GridControl = Me.GC_History_UserControl
        Me.GV_History_UserControl.Name = "GV_History_UserControl"
        Me.GV_History_UserControl.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_History_UserControl.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_History_UserControl.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_History_UserControl.OptionsView.EnableAppearanceOddRow = True
        Me.GV_History_UserControl.OptionsView.ShowGroupPanel = False
        Me.GV_History_UserControl.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_History_UserControl.OptionsView.ShowIndicator = False
        Me.GV_History_UserControl.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_History_UserControl.RowHeight = 25
        '
        'GC_History_UserControl_ComputerID
        '
        Me.GC_History_UserControl_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_UserControl_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_History_UserControl_ComputerID.Caption = "Computer ID"
        Me.GC_History_UserControl_ComputerID.FieldName = "ComputerID"
        Me.GC_History_UserControl_ComputerID.Name = "GC_History_UserControl_ComputerID"
        Me.GC_History_UserControl_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_History_UserControl_Client
        '
        Me.GC_History_UserControl_Client.Caption = "Client"
        Me.GC_History_UserControl_Client.FieldName = "client"
        Me.GC_History_UserControl_Client.Name = "GC_History_UserControl_Client"
        Me.GC_History_UserControl_Client.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_Client.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_Client.Visible = True
        Me.GC_History_UserControl_Client.VisibleIndex = 0
        '
        'GC_History_UserControl_Location
        '
        Me.GC_History_UserControl_Location.Caption = "Location"
        Me.GC_History_UserControl_Location.FieldName = "location"
        Me.GC_History_UserControl_Location.Name = "GC_History_UserControl_Location"
        Me.GC_History_UserControl_Location.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_Location.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_Location.Visible = True
        Me.GC_History_UserControl_Location.VisibleIndex = 1
        '
        'GC_History_UserControl_Computer
        '
        Me.GC_History_UserControl_Computer.Caption = "Computer Name"
        Me.GC_History_UserControl_Computer.FieldName = "computer"
        Me.GC_History_UserControl_Computer.Name = "GC_History_UserControl_Computer"
        Me.GC_History_UserControl_Computer.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_Computer.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_Computer.Visible = True
        Me.GC_History_UserControl_Computer.VisibleIndex = 2
        '
        'GC_History_UserControl_UCType
        '
        Me.GC_History_UserControl_UCType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_UserControl_UCType.AppearanceCell.Options.UseFont = True
        Me.GC_History_UserControl_UCType.Caption = "Threat Type"
        Me.GC_History_UserControl_UCType.FieldName = "ucType"
        Me.GC_History_UserControl_UCType.MinWidth = 125
        Me.GC_History_UserControl_UCType.Name = "GC_History_UserControl_UCType"
        Me.GC_History_UserControl_UCType.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_UCType.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_UCType.Visible = True
        Me.GC_History_UserControl_UCType.VisibleIndex = 3
        Me.GC_History_UserControl_UCType.Width = 125
        '
        'GC_History_UserControl_BlockType
        '
        Me.GC_History_UserControl_BlockType.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_UserControl_BlockType.AppearanceCell.Options.UseFont = True
        Me.GC_History_UserControl_BlockType.Caption = "Block Type"
        Me.GC_History_UserControl_BlockType.FieldName = "blockType"
        Me.GC_History_UserControl_BlockType.MinWidth = 75
        Me.GC_History_UserControl_BlockType.Name = "GC_History_UserControl_BlockType"
        Me.GC_History_UserControl_BlockType.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_BlockType.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_BlockType.Visible = True
        Me.GC_History_UserControl_BlockType.VisibleIndex = 5
        '
        'GC_History_UserControl_Categories
        '
        Me.GC_History_UserControl_Categories.Caption = "Categories"
        Me.GC_History_UserControl_Categories.FieldName = "categories"
        Me.GC_History_UserControl_Categories.Name = "GC_History_UserControl_Categories"
        Me.GC_History_UserControl_Categories.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_Categories.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_Categories.Visible = True
        Me.GC_History_UserControl_Categories.VisibleIndex = 8
        '
        'GC_History_UserControl_Status
        '
        Me.GC_History_UserControl_Status.Caption = "Access To Website"
        Me.GC_History_UserControl_Status.FieldName = "status"
        Me.GC_History_UserControl_Status.Name = "GC_History_UserControl_Status"
        Me.GC_History_UserControl_Status.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_Status.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_Status.Visible = True
        Me.GC_History_UserControl_Status.VisibleIndex = 7
        '
        'GC_History_UserControl_LastBlocked
        '
        Me.GC_History_UserControl_LastBlocked.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_History_UserControl_LastBlocked.AppearanceCell.Options.UseFont = True
        Me.GC_History_UserControl_LastBlocked.Caption = "Timestamp"
        Me.GC_History_UserControl_LastBlocked.DisplayFormat.FormatString = "g"
        Me.GC_History_UserControl_LastBlocked.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_History_UserControl_LastBlocked.FieldName = "lastBlocked"
        Me.GC_History_UserControl_LastBlocked.MinWidth = 150
        Me.GC_History_UserControl_LastBlocked.Name = "GC_History_UserControl_LastBlocked"
        Me.GC_History_UserControl_LastBlocked.OptionsColumn.AllowEdit = False
        Me.GC_History_UserControl_LastBlocked.OptionsColumn.AllowFocus = False
        Me.GC_History_UserControl_LastBlocked.Visible = True
        Me.GC_History_UserControl_LastBlocked.VisibleIndex = 6
        Me.GC_History_UserControl_LastBlocked.Width = 150
        '
        'BW_LoadData
        '
        '
        'ucHistoryUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucHistoryUC"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_History_UserControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_History_UserControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents GC_History_UserControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_History_UserControl As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_History_UserControl_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_UCType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_URL As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_BlockType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_LastBlocked As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_History_UserControl_Categories As DevExpress.XtraGrid.Columns.GridColumn
End Class
