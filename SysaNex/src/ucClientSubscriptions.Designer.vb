<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucClientSubscriptions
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
        Me.GC_ClientSubscriptions = New DevExpress.XtraGrid.GridControl()
        Me.GV_ClientSubscriptions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GCO_CA_ClientId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_Client = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_AssignedProductType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_Exchange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.riCheckbox = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GCO_CA_Encryption = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_RemoteEnginesScanning = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_HyperDetect = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_SandboxAnalyzer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_PatchManagement = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_EventCorrelator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GCO_CA_EmailSecurity = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.GC_ClientSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_ClientSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riCheckbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GC_ClientSubscriptions
        '
        Me.GC_ClientSubscriptions.Location = New System.Drawing.Point(0, 39)
        Me.GC_ClientSubscriptions.LookAndFeel.SkinName = "Office 2013"
        Me.GC_ClientSubscriptions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GC_ClientSubscriptions.MainView = Me.GV_ClientSubscriptions
        Me.GC_ClientSubscriptions.Margin = New System.Windows.Forms.Padding(0)
        Me.GC_ClientSubscriptions.Name = "GC_ClientSubscriptions"
        Me.GC_ClientSubscriptions.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.riCheckbox})
        Me.GC_ClientSubscriptions.Size = New System.Drawing.Size(1087, 611)
        Me.GC_ClientSubscriptions.TabIndex = 15
        Me.GC_ClientSubscriptions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_ClientSubscriptions})
        '
        'GV_ClientSubscriptions
        '
        Me.GV_ClientSubscriptions.Appearance.Empty.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.Empty.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.EvenRow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GV_ClientSubscriptions.Appearance.FocusedCell.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.FocusedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Appearance.OddRow.BackColor = System.Drawing.Color.LightGray
        Me.GV_ClientSubscriptions.Appearance.SelectedRow.BackColor = System.Drawing.Color.Transparent
        Me.GV_ClientSubscriptions.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_ClientSubscriptions.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GCO_CA_ClientId, Me.GCO_CA_Client, Me.GCO_CA_AssignedProductType, Me.GCO_CA_Exchange, Me.GCO_CA_Encryption, Me.GCO_CA_RemoteEnginesScanning, Me.GCO_CA_HyperDetect, Me.GCO_CA_SandboxAnalyzer, Me.GCO_CA_PatchManagement, Me.GCO_CA_EventCorrelator, Me.GCO_CA_EmailSecurity})
        Me.GV_ClientSubscriptions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GV_ClientSubscriptions.GridControl = Me.GC_ClientSubscriptions
        Me.GV_ClientSubscriptions.GroupFormat = "[#image]{1} {2}"
        Me.GV_ClientSubscriptions.Name = "GV_ClientSubscriptions"
        Me.GV_ClientSubscriptions.OptionsBehavior.AutoExpandAllGroups = True
        Me.GV_ClientSubscriptions.OptionsBehavior.Editable = False
        Me.GV_ClientSubscriptions.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown
        Me.GV_ClientSubscriptions.OptionsMenu.EnableColumnMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.EnableFooterMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_ClientSubscriptions.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GV_ClientSubscriptions.OptionsSelection.CheckBoxSelectorColumnWidth = 35
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GV_ClientSubscriptions.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GV_ClientSubscriptions.OptionsSelection.MultiSelect = True
        Me.GV_ClientSubscriptions.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        Me.GV_ClientSubscriptions.OptionsSelection.UseIndicatorForSelection = False
        Me.GV_ClientSubscriptions.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_ClientSubscriptions.OptionsView.EnableAppearanceOddRow = True
        Me.GV_ClientSubscriptions.OptionsView.GroupDrawMode = DevExpress.XtraGrid.Views.Grid.GroupDrawMode.Filled
        Me.GV_ClientSubscriptions.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GV_ClientSubscriptions.OptionsView.ShowGroupedColumns = True
        Me.GV_ClientSubscriptions.OptionsView.ShowGroupPanel = False
        Me.GV_ClientSubscriptions.OptionsView.ShowIndicator = False
        Me.GV_ClientSubscriptions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.GV_ClientSubscriptions.OptionsView.WaitAnimationOptions = DevExpress.XtraEditors.WaitAnimationOptions.Indicator
        Me.GV_ClientSubscriptions.RowHeight = 25
        '
        'GCO_CA_ClientId
        '
        Me.GCO_CA_ClientId.Caption = "Client ID"
        Me.GCO_CA_ClientId.FieldName = "ClientID"
        Me.GCO_CA_ClientId.Name = "GCO_CA_ClientId"
        Me.GCO_CA_ClientId.OptionsColumn.AllowEdit = False
        Me.GCO_CA_ClientId.OptionsColumn.AllowShowHide = False
        '
        'GCO_CA_Client
        '
        Me.GCO_CA_Client.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Client.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Client.Caption = "Client Name"
        Me.GCO_CA_Client.FieldName = "Name"
        Me.GCO_CA_Client.Name = "GCO_CA_Client"
        Me.GCO_CA_Client.OptionsColumn.AllowEdit = False
        Me.GCO_CA_Client.OptionsColumn.AllowFocus = False
        Me.GCO_CA_Client.Visible = True
        Me.GCO_CA_Client.VisibleIndex = 1
        Me.GCO_CA_Client.Width = 144
        '
        'GCO_CA_AssignedProductType
        '
        Me.GCO_CA_AssignedProductType.Caption = "GridColumn1"
        Me.GCO_CA_AssignedProductType.FieldName = "assignedProductType"
        Me.GCO_CA_AssignedProductType.Name = "GCO_CA_AssignedProductType"
        Me.GCO_CA_AssignedProductType.OptionsColumn.AllowEdit = False
        Me.GCO_CA_AssignedProductType.OptionsColumn.AllowFocus = False
        Me.GCO_CA_AssignedProductType.OptionsColumn.ReadOnly = True
        Me.GCO_CA_AssignedProductType.OptionsColumn.ShowInCustomizationForm = False
        '
        'GCO_CA_Exchange
        '
        Me.GCO_CA_Exchange.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Exchange.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Exchange.Caption = "Security for Exchange"
        Me.GCO_CA_Exchange.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_Exchange.FieldName = "manageExchange"
        Me.GCO_CA_Exchange.Name = "GCO_CA_Exchange"
        Me.GCO_CA_Exchange.Visible = True
        Me.GCO_CA_Exchange.VisibleIndex = 2
        Me.GCO_CA_Exchange.Width = 133
        '
        'riCheckbox
        '
        Me.riCheckbox.AllowFocused = False
        Me.riCheckbox.AutoHeight = False
        Me.riCheckbox.LookAndFeel.SkinName = "Office 2013"
        Me.riCheckbox.LookAndFeel.UseDefaultLookAndFeel = False
        Me.riCheckbox.Name = "riCheckbox"
        Me.riCheckbox.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.riCheckbox.ValueChecked = 1
        Me.riCheckbox.ValueUnchecked = 0
        '
        'GCO_CA_Encryption
        '
        Me.GCO_CA_Encryption.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_Encryption.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_Encryption.Caption = "Full Disk Encryption"
        Me.GCO_CA_Encryption.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_Encryption.FieldName = "manageEncryption"
        Me.GCO_CA_Encryption.Name = "GCO_CA_Encryption"
        Me.GCO_CA_Encryption.Visible = True
        Me.GCO_CA_Encryption.VisibleIndex = 3
        Me.GCO_CA_Encryption.Width = 102
        '
        'GCO_CA_RemoteEnginesScanning
        '
        Me.GCO_CA_RemoteEnginesScanning.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_RemoteEnginesScanning.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_RemoteEnginesScanning.Caption = "Security for Virtualized Environments"
        Me.GCO_CA_RemoteEnginesScanning.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_RemoteEnginesScanning.FieldName = "manageRemoteEnginesScanning"
        Me.GCO_CA_RemoteEnginesScanning.Name = "GCO_CA_RemoteEnginesScanning"
        Me.GCO_CA_RemoteEnginesScanning.Visible = True
        Me.GCO_CA_RemoteEnginesScanning.VisibleIndex = 4
        Me.GCO_CA_RemoteEnginesScanning.Width = 181
        '
        'GCO_CA_HyperDetect
        '
        Me.GCO_CA_HyperDetect.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_HyperDetect.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_HyperDetect.Caption = "HyperDetect"
        Me.GCO_CA_HyperDetect.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_HyperDetect.FieldName = "manageHyperDetect"
        Me.GCO_CA_HyperDetect.Name = "GCO_CA_HyperDetect"
        Me.GCO_CA_HyperDetect.Visible = True
        Me.GCO_CA_HyperDetect.VisibleIndex = 5
        Me.GCO_CA_HyperDetect.Width = 165
        '
        'GCO_CA_SandboxAnalyzer
        '
        Me.GCO_CA_SandboxAnalyzer.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_SandboxAnalyzer.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_SandboxAnalyzer.Caption = "Sandbox Analyzer"
        Me.GCO_CA_SandboxAnalyzer.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_SandboxAnalyzer.FieldName = "manageSandboxAnalyzer"
        Me.GCO_CA_SandboxAnalyzer.Name = "GCO_CA_SandboxAnalyzer"
        Me.GCO_CA_SandboxAnalyzer.Visible = True
        Me.GCO_CA_SandboxAnalyzer.VisibleIndex = 6
        Me.GCO_CA_SandboxAnalyzer.Width = 108
        '
        'GCO_CA_PatchManagement
        '
        Me.GCO_CA_PatchManagement.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_PatchManagement.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_PatchManagement.Caption = "Patch Management"
        Me.GCO_CA_PatchManagement.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_PatchManagement.FieldName = "managePatchManagement"
        Me.GCO_CA_PatchManagement.Name = "GCO_CA_PatchManagement"
        Me.GCO_CA_PatchManagement.Visible = True
        Me.GCO_CA_PatchManagement.VisibleIndex = 7
        Me.GCO_CA_PatchManagement.Width = 108
        '
        'GCO_CA_EventCorrelator
        '
        Me.GCO_CA_EventCorrelator.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_EventCorrelator.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_EventCorrelator.Caption = "EDR"
        Me.GCO_CA_EventCorrelator.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_EventCorrelator.FieldName = "manageEventCorrelator"
        Me.GCO_CA_EventCorrelator.Name = "GCO_CA_EventCorrelator"
        Me.GCO_CA_EventCorrelator.Visible = True
        Me.GCO_CA_EventCorrelator.VisibleIndex = 8
        Me.GCO_CA_EventCorrelator.Width = 108
        '
        'GCO_CA_EmailSecurity
        '
        Me.GCO_CA_EmailSecurity.AppearanceHeader.Options.UseTextOptions = True
        Me.GCO_CA_EmailSecurity.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GCO_CA_EmailSecurity.Caption = "Email Security"
        Me.GCO_CA_EmailSecurity.ColumnEdit = Me.riCheckbox
        Me.GCO_CA_EmailSecurity.FieldName = "manageEmailSecurity"
        Me.GCO_CA_EmailSecurity.Name = "GCO_CA_EmailSecurity"
        Me.GCO_CA_EmailSecurity.Visible = True
        Me.GCO_CA_EmailSecurity.VisibleIndex = 9
        Me.GCO_CA_EmailSecurity.Width = 116
        '
        'ucClientSubscriptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GC_ClientSubscriptions)
        Me.Name = "ucClientSubscriptions"
        Me.Size = New System.Drawing.Size(1087, 650)
        CType(Me.GC_ClientSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_ClientSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riCheckbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GC_ClientSubscriptions As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_ClientSubscriptions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GCO_CA_ClientId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_AssignedProductType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Exchange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Encryption As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_RemoteEnginesScanning As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_HyperDetect As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_SandboxAnalyzer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_PatchManagement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_EventCorrelator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_EmailSecurity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riCheckbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
