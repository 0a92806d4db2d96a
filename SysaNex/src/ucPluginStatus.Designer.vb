<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPluginStatus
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PC_Content = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_Status = New DevExpress.XtraEditors.LabelControl()
        Me.PC_Grid = New DevExpress.XtraEditors.PanelControl()
        Me.GC_PluginStatus = New DevExpress.XtraGrid.GridControl()
        Me.GV_PluginStatus = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GC_PluginStatus_Source = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_PluginStatus_Component = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_PluginStatus_Status = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Content.SuspendLayout()
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PC_Grid.SuspendLayout()
        CType(Me.GC_PluginStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_PluginStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PC_Content
        '
        Me.PC_Content.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Content.Appearance.Options.UseBackColor = True
        Me.PC_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Content.Controls.Add(Me.PC_Grid)
        Me.PC_Content.Controls.Add(Me.LBL_Status)
        Me.PC_Content.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Content.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Content.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Content.Name = "PC_Content"
        Me.PC_Content.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PC_Content.Size = New System.Drawing.Size(1096, 568)
        '
        'LBL_Status
        '
        Me.LBL_Status.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_Status.Appearance.Options.UseFont = True
        Me.LBL_Status.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_Status.Name = "LBL_Status"
        Me.LBL_Status.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.LBL_Status.Size = New System.Drawing.Size(1086, 28)
        Me.LBL_Status.Text = "Checking the plugin status..."
        '
        'PC_Grid
        '
        Me.PC_Grid.Appearance.BackColor = System.Drawing.Color.White
        Me.PC_Grid.Appearance.Options.UseBackColor = True
        Me.PC_Grid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PC_Grid.Controls.Add(Me.GC_PluginStatus)
        Me.PC_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PC_Grid.LookAndFeel.SkinName = "Office 2013"
        Me.PC_Grid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PC_Grid.Name = "PC_Grid"
        Me.PC_Grid.Size = New System.Drawing.Size(1086, 563)
        '
        'GC_PluginStatus
        '
        Me.GC_PluginStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GC_PluginStatus.LookAndFeel.SkinName = "Office 2013"
        Me.GC_PluginStatus.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_PluginStatus.MainView = Me.GV_PluginStatus
        Me.GC_PluginStatus.Name = "GC_PluginStatus"
        Me.GC_PluginStatus.Size = New System.Drawing.Size(1086, 563)
        Me.GC_PluginStatus.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_PluginStatus})
        '
        'GV_PluginStatus
        '
        Me.GV_PluginStatus.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_PluginStatus.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_PluginStatus.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_PluginStatus.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_PluginStatus.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GC_PluginStatus_Source, Me.GC_PluginStatus_Component, Me.GC_PluginStatus_Status})
        Me.GV_PluginStatus.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_PluginStatus.GridControl = Me.GC_PluginStatus
        Me.GV_PluginStatus.Name = "GV_PluginStatus"
        Me.GV_PluginStatus.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_PluginStatus.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_PluginStatus.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_PluginStatus.OptionsView.EnableAppearanceOddRow = True
        Me.GV_PluginStatus.OptionsView.ShowGroupPanel = False
        Me.GV_PluginStatus.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_PluginStatus.OptionsView.ShowIndicator = False
        Me.GV_PluginStatus.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_PluginStatus.RowHeight = 25
        '
        'GC_PluginStatus_Source
        '
        Me.GC_PluginStatus_Source.Caption = "Checked From"
        Me.GC_PluginStatus_Source.FieldName = "Source"
        Me.GC_PluginStatus_Source.Name = "GC_PluginStatus_Source"
        Me.GC_PluginStatus_Source.OptionsColumn.AllowEdit = False
        Me.GC_PluginStatus_Source.OptionsColumn.AllowFocus = False
        Me.GC_PluginStatus_Source.Visible = True
        Me.GC_PluginStatus_Source.VisibleIndex = 0
        Me.GC_PluginStatus_Source.Width = 150
        '
        'GC_PluginStatus_Component
        '
        Me.GC_PluginStatus_Component.Caption = "Component"
        Me.GC_PluginStatus_Component.FieldName = "Component"
        Me.GC_PluginStatus_Component.Name = "GC_PluginStatus_Component"
        Me.GC_PluginStatus_Component.OptionsColumn.AllowEdit = False
        Me.GC_PluginStatus_Component.OptionsColumn.AllowFocus = False
        Me.GC_PluginStatus_Component.Visible = True
        Me.GC_PluginStatus_Component.VisibleIndex = 1
        Me.GC_PluginStatus_Component.Width = 200
        '
        'GC_PluginStatus_Status
        '
        Me.GC_PluginStatus_Status.Caption = "Status"
        Me.GC_PluginStatus_Status.FieldName = "Status"
        Me.GC_PluginStatus_Status.Name = "GC_PluginStatus_Status"
        Me.GC_PluginStatus_Status.OptionsColumn.AllowEdit = False
        Me.GC_PluginStatus_Status.OptionsColumn.AllowFocus = False
        Me.GC_PluginStatus_Status.Visible = True
        Me.GC_PluginStatus_Status.VisibleIndex = 2
        Me.GC_PluginStatus_Status.Width = 200
        '
        'ucPluginStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PC_Content)
        Me.Name = "ucPluginStatus"
        Me.Size = New System.Drawing.Size(1096, 568)
        CType(Me.PC_Content, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Content.ResumeLayout(False)
        CType(Me.PC_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PC_Grid.ResumeLayout(False)
        CType(Me.GC_PluginStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_PluginStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PC_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LBL_Status As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PC_Grid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GC_PluginStatus As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_PluginStatus As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GC_PluginStatus_Source As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_PluginStatus_Component As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GC_PluginStatus_Status As DevExpress.XtraGrid.Columns.GridColumn
End Class
