<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucHistory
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
        Me.GC_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_DeploymentHistory = New DevExpress.XtraGrid.GridControl()
        Me.GV_DeploymentHistory = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_ComputerID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Location = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Computer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Command = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Output = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_Date = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.BW_LoadData = New System.ComponentModel.BackgroundWorker()
        Me.SSM = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(Global.SysaNex.WaitForm1), True, True, DevExpress.XtraSplashScreen.ParentType.UserControl)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_DeploymentHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_DeploymentHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        Me.SuspendLayout()
        '
        'GC_Status
        '
        Me.GC_Status.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Status.AppearanceCell.Options.UseFont = True
        Me.GC_Status.Caption = "Status"
        Me.GC_Status.FieldName = "Status"
        Me.GC_Status.Name = "GC_Status"
        Me.GC_Status.OptionsColumn.AllowEdit = False
        Me.GC_Status.OptionsColumn.AllowFocus = False
        Me.GC_Status.Visible = True
        Me.GC_Status.VisibleIndex = 4
        '
        'PC_Grid
        '
        Me.PC_Grid.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Grid.Appearance.Options.UseBackColor = True
        Me.PC_Grid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Grid.Controls.Add(Me.GC_DeploymentHistory)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.Location = New System.Drawing.Point(5, 5)
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        Me.PC_Grid.TabIndex = 5
        '
        'GC_DeploymentHistory
        '
        Me.GC_DeploymentHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_DeploymentHistory.Location = New System.Drawing.Point(0, 0)
        Me.GC_DeploymentHistory.LookAndFeel.SkinName = "Office 2013"
        Me.GC_DeploymentHistory.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_DeploymentHistory.MainView = Me.GV_DeploymentHistory
        Me.GC_DeploymentHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_DeploymentHistory.Name = "GC_DeploymentHistory"
        Me.GC_DeploymentHistory.Size = New System.Drawing.Size(1086, 563)
        Me.GC_DeploymentHistory.TabIndex = 0
        Me.GC_DeploymentHistory.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_DeploymentHistory})
        '
        'GV_DeploymentHistory
        '
        Me.GV_DeploymentHistory.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_DeploymentHistory.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_DeploymentHistory.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_DeploymentHistory.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_DeploymentHistory.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_ComputerID, Me.GC_Client, Me.GC_Location, Me.GC_Computer, Me.GC_Command, Me.GC_Status, Me.GC_Output, Me.GC_Date})
        Me.GV_DeploymentHistory.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule1.Column = Me.GC_Status
        GridFormatRule1.ColumnApplyTo = Me.GC_Status
        GridFormatRule1.Name = "isOnline"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Green Text"
        FormatConditionRuleValue1.Value1 = "Online"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.GC_Status
        GridFormatRule2.ColumnApplyTo = Me.GC_Status
        GridFormatRule2.Name = "isOffline"
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.PredefinedName = "Red Text"
        FormatConditionRuleValue2.Value1 = "Offline"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        Me.GV_DeploymentHistory.FormatRules.Add(GridFormatRule1)
        Me.GV_DeploymentHistory.FormatRules.Add(GridFormatRule2)
        Me.GV_DeploymentHistory.GridControl = Me.GC_DeploymentHistory
        Me.GV_DeploymentHistory.Name = "GV_DeploymentHistory"
        Me.GV_DeploymentHistory.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_DeploymentHistory.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_DeploymentHistory.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_DeploymentHistory.OptionsView.EnableAppearanceOddRow = True
        Me.GV_DeploymentHistory.OptionsView.ShowGroupPanel = False
        Me.GV_DeploymentHistory.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_DeploymentHistory.OptionsView.ShowIndicator = False
        Me.GV_DeploymentHistory.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_DeploymentHistory.RowHeight = 25
        '
        'GC_ComputerID
        '
        Me.GC_ComputerID.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_ComputerID.AppearanceCell.Options.UseFont = True
        Me.GC_ComputerID.Caption = "Computer ID"
        Me.GC_ComputerID.FieldName = "ComputerID"
        Me.GC_ComputerID.Name = "GC_ComputerID"
        Me.GC_ComputerID.OptionsColumn.AllowEdit = False
        Me.GC_ComputerID.OptionsColumn.AllowFocus = False
        '
        'GC_Client
        '
        Me.GC_Client.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Client.AppearanceCell.Options.UseFont = True
        Me.GC_Client.Caption = "Client"
        Me.GC_Client.FieldName = "Client"
        Me.GC_Client.Name = "GC_Client"
        Me.GC_Client.OptionsColumn.AllowEdit = False
        Me.GC_Client.OptionsColumn.AllowFocus = False
        Me.GC_Client.Visible = True
        Me.GC_Client.VisibleIndex = 0
        '
        'GC_Location
        '
        Me.GC_Location.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Location.AppearanceCell.Options.UseFont = True
        Me.GC_Location.Caption = "Location"
        Me.GC_Location.FieldName = "Location"
        Me.GC_Location.Name = "GC_Location"
        Me.GC_Location.OptionsColumn.AllowEdit = False
        Me.GC_Location.OptionsColumn.AllowFocus = False
        Me.GC_Location.Visible = True
        Me.GC_Location.VisibleIndex = 1
        '
        'GC_Computer
        '
        Me.GC_Computer.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Computer.AppearanceCell.Options.UseFont = True
        Me.GC_Computer.Caption = "Computer"
        Me.GC_Computer.FieldName = "Name"
        Me.GC_Computer.Name = "GC_Computer"
        Me.GC_Computer.OptionsColumn.AllowEdit = False
        Me.GC_Computer.OptionsColumn.AllowFocus = False
        Me.GC_Computer.Visible = True
        Me.GC_Computer.VisibleIndex = 2
        '
        'GC_Command
        '
        Me.GC_Command.Caption = "Command"
        Me.GC_Command.FieldName = "CommandName"
        Me.GC_Command.Name = "GC_Command"
        Me.GC_Command.OptionsColumn.AllowEdit = False
        Me.GC_Command.OptionsColumn.AllowFocus = False
        Me.GC_Command.Visible = True
        Me.GC_Command.VisibleIndex = 3
        '
        'GC_Output
        '
        Me.GC_Output.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.25!)
        Me.GC_Output.AppearanceCell.Options.UseFont = True
        Me.GC_Output.Caption = "Output"
        Me.GC_Output.FieldName = "Output"
        Me.GC_Output.Name = "GC_Output"
        Me.GC_Output.OptionsColumn.AllowEdit = False
        Me.GC_Output.OptionsColumn.AllowFocus = False
        Me.GC_Output.OptionsColumn.ReadOnly = True
        Me.GC_Output.Visible = True
        Me.GC_Output.VisibleIndex = 5
        Me.GC_Output.Width = 96
        '
        'GC_Date
        '
        Me.GC_Date.Caption = "When"
        Me.GC_Date.DisplayFormat.FormatString = "G"
        Me.GC_Date.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GC_Date.FieldName = "DateUpdated"
        Me.GC_Date.Name = "GC_Date"
        Me.GC_Date.OptionsColumn.AllowEdit = False
        Me.GC_Date.OptionsColumn.AllowFocus = False
        Me.GC_Date.OptionsColumn.ReadOnly = True
        Me.GC_Date.Visible = True
        Me.GC_Date.VisibleIndex = 6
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
        Me.PC_Content.TabIndex = 8
        '
        'ucHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Name = "ucHistory"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_DeploymentHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_DeploymentHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_DeploymentHistory As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_DeploymentHistory As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_ComputerID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Location As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Computer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Status As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Output As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_Command As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_Date As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BW_LoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
