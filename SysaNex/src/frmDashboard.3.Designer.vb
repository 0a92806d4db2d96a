Partial Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        BBI_InstallGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_InstallGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_InstallGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_InstallGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_InstallGZ.ItemAppearance.Pressed.Options.UseFont = True
        BBI_InstallGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_InstallGZ.Name = "BBI_InstallGZ"
        BBI_InstallGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_InstallGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_UninstallGZ
        '
        BBI_UninstallGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_UninstallGZ.Caption = "Uninstall BridaTix"
        BBI_UninstallGZ.Id = 2
        BBI_UninstallGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_UninstallGZ.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_UninstallGZ.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseFont = True
        BBI_UninstallGZ.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_UninstallGZ.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_UninstallGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_UninstallGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_UninstallGZ.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_UninstallGZ.ItemAppearance.Normal.Options.UseFont = True
        BBI_UninstallGZ.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_UninstallGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_UninstallGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_UninstallGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseFont = True
        BBI_UninstallGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_UninstallGZ.Name = "BBI_UninstallGZ"
        BBI_UninstallGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_UninstallGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_ExcludeOn
        '
        BBI_ExcludeOn.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_ExcludeOn.Caption = "Enable Exclude"
        BBI_ExcludeOn.Id = 2
        BBI_ExcludeOn.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_ExcludeOn.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOn.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseFont = True
        BBI_ExcludeOn.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_ExcludeOn.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_ExcludeOn.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOn.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOn.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_ExcludeOn.ItemAppearance.Normal.Options.UseFont = True
        BBI_ExcludeOn.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_ExcludeOn.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_ExcludeOn.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOn.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseFont = True
        BBI_ExcludeOn.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_ExcludeOn.Name = "BBI_ExcludeOn"
        BBI_ExcludeOn.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_ExcludeOn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_ExcludeOff
        '
        BBI_ExcludeOff.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_ExcludeOff.Caption = "Disable Exclude"
        BBI_ExcludeOff.Id = 2
        BBI_ExcludeOff.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_ExcludeOff.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOff.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseFont = True
        BBI_ExcludeOff.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_ExcludeOff.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_ExcludeOff.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOff.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOff.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_ExcludeOff.ItemAppearance.Normal.Options.UseFont = True
        BBI_ExcludeOff.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_ExcludeOff.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_ExcludeOff.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ExcludeOff.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseFont = True
        BBI_ExcludeOff.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_ExcludeOff.Name = "BBI_ExcludeOff"
        BBI_ExcludeOff.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_ExcludeOff.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RuleAdd
        '
        BBI_RuleAdd.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_RuleAdd.Caption = "Add Rule"
        BBI_RuleAdd.Id = 11
        BBI_RuleAdd.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleAdd.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleAdd.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_RuleAdd.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_RuleAdd.ItemAppearance.Hovered.Options.UseFont = True
        BBI_RuleAdd.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_RuleAdd.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RuleAdd.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleAdd.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_RuleAdd.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_RuleAdd.ItemAppearance.Normal.Options.UseFont = True
        BBI_RuleAdd.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_RuleAdd.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleAdd.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleAdd.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_RuleAdd.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_RuleAdd.ItemAppearance.Pressed.Options.UseFont = True
        BBI_RuleAdd.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_RuleAdd.Name = "BBI_RuleAdd"
        BBI_RuleAdd.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_RuleAdd.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RuleEdit
        '
        BBI_RuleEdit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_RuleEdit.Caption = "Edit Rule"
        BBI_RuleEdit.Id = 12
        BBI_RuleEdit.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleEdit.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleEdit.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_RuleEdit.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_RuleEdit.ItemAppearance.Hovered.Options.UseFont = True
        BBI_RuleEdit.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_RuleEdit.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RuleEdit.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleEdit.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_RuleEdit.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_RuleEdit.ItemAppearance.Normal.Options.UseFont = True
        BBI_RuleEdit.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_RuleEdit.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleEdit.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleEdit.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_RuleEdit.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_RuleEdit.ItemAppearance.Pressed.Options.UseFont = True
        BBI_RuleEdit.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_RuleEdit.Name = "BBI_RuleEdit"
        BBI_RuleEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_RuleEdit.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RuleDelete
        '
        BBI_RuleDelete.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_RuleDelete.Caption = "Delete Rule"
        BBI_RuleDelete.Id = 12
        BBI_RuleDelete.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleDelete.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleDelete.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_RuleDelete.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_RuleDelete.ItemAppearance.Hovered.Options.UseFont = True
        BBI_RuleDelete.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_RuleDelete.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RuleDelete.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleDelete.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_RuleDelete.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_RuleDelete.ItemAppearance.Normal.Options.UseFont = True
        BBI_RuleDelete.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_RuleDelete.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleDelete.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleDelete.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_RuleDelete.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_RuleDelete.ItemAppearance.Pressed.Options.UseFont = True
        BBI_RuleDelete.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_RuleDelete.Name = "BBI_RuleDelete"
        BBI_RuleDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_RuleDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RuleSync
        '
        BBI_RuleSync.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_RuleSync.Caption = "Sync Rules"
        BBI_RuleSync.Id = 11
        BBI_RuleSync.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleSync.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleSync.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_RuleSync.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_RuleSync.ItemAppearance.Hovered.Options.UseFont = True
        BBI_RuleSync.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_RuleSync.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RuleSync.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleSync.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_RuleSync.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_RuleSync.ItemAppearance.Normal.Options.UseFont = True
        BBI_RuleSync.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_RuleSync.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RuleSync.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RuleSync.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_RuleSync.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_RuleSync.ItemAppearance.Pressed.Options.UseFont = True
        BBI_RuleSync.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_RuleSync.Name = "BBI_RuleSync"
        BBI_RuleSync.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_RuleSync.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_ChangeProduct
        '
        BBI_ChangeProduct.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_ChangeProduct.Caption = "Change Product"
        BBI_ChangeProduct.Id = 10
        BBI_ChangeProduct.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_ChangeProduct.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ChangeProduct.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_ChangeProduct.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_ChangeProduct.ItemAppearance.Hovered.Options.UseFont = True
        BBI_ChangeProduct.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_ChangeProduct.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_ChangeProduct.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ChangeProduct.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_ChangeProduct.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_ChangeProduct.ItemAppearance.Normal.Options.UseFont = True
        BBI_ChangeProduct.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_ChangeProduct.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_ChangeProduct.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_ChangeProduct.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_ChangeProduct.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_ChangeProduct.ItemAppearance.Pressed.Options.UseFont = True
        BBI_ChangeProduct.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_ChangeProduct.Name = "BBI_ChangeProduct"
        BBI_ChangeProduct.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_SyncFeaturesGZ
        '
        BBI_SyncFeaturesGZ.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_SyncFeaturesGZ.Caption = "Sync Features"
        BBI_SyncFeaturesGZ.Id = 2
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseFont = True
        BBI_SyncFeaturesGZ.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseFont = True
        BBI_SyncFeaturesGZ.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseFont = True
        BBI_SyncFeaturesGZ.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_SyncFeaturesGZ.Name = "BBI_SyncFeaturesGZ"
        BBI_SyncFeaturesGZ.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_SyncFeaturesGZ.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_Refresh
        '
        BBI_Refresh.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_Refresh.Caption = "Refresh"
        BBI_Refresh.Id = 2
        BBI_Refresh.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_Refresh.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_Refresh.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_Refresh.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_Refresh.ItemAppearance.Hovered.Options.UseFont = True
        BBI_Refresh.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_Refresh.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_Refresh.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_Refresh.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_Refresh.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_Refresh.ItemAppearance.Normal.Options.UseFont = True
        BBI_Refresh.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_Refresh.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_Refresh.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_Refresh.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_Refresh.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_Refresh.ItemAppearance.Pressed.Options.UseFont = True
        BBI_Refresh.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_Refresh.Name = "BBI_Refresh"
        BBI_Refresh.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_Refresh.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BBI_RefreshPackageCache
        '
        BBI_RefreshPackageCache.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_RefreshPackageCache.Caption = "Refresh Package List"
        BBI_RefreshPackageCache.Id = 8
        BBI_RefreshPackageCache.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_RefreshPackageCache.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RefreshPackageCache.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_RefreshPackageCache.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_RefreshPackageCache.ItemAppearance.Hovered.Options.UseFont = True
        BBI_RefreshPackageCache.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_RefreshPackageCache.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RefreshPackageCache.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RefreshPackageCache.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_RefreshPackageCache.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_RefreshPackageCache.ItemAppearance.Normal.Options.UseFont = True
        BBI_RefreshPackageCache.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_RefreshPackageCache.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_RefreshPackageCache.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_RefreshPackageCache.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_RefreshPackageCache.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_RefreshPackageCache.ItemAppearance.Pressed.Options.UseFont = True
        BBI_RefreshPackageCache.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_RefreshPackageCache.Name = "BBI_RefreshPackageCache"
        BBI_RefreshPackageCache.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'SBDC_TOP
        '
        SBDC_TOP.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        SBDC_TOP.Appearance.Options.UseBackColor = True
        SBDC_TOP.CausesValidation = False
        SBDC_TOP.Dock = System.Windows.Forms.DockStyle.Top
        SBDC_TOP.Location = New System.Drawing.Point(0, 0)
        SBDC_TOP.Manager = BM
        SBDC_TOP.Name = "SBDC_TOP"
        SBDC_TOP.Padding = New System.Windows.Forms.Padding(2)
        SBDC_TOP.Size = New System.Drawing.Size(1095, 38)
        SBDC_TOP.Text = "StandaloneBarDockControl1"
        '
        'BDC
        '
        BDC.LookAndFeel.SkinName = "Office 2013"
        BDC.LookAndFeel.UseDefaultLookAndFeel = False
        BDC.PropertiesBar.AllowLinkLighting = False
        '
        'barDockControlTop
        '
        barDockControlTop.CausesValidation = False
        barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        barDockControlTop.Location = New System.Drawing.Point(0, 0)
        barDockControlTop.Manager = BM
        barDockControlTop.Size = New System.Drawing.Size(1095, 0)
        '
        'barDockControlBottom
        '
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        barDockControlBottom.Location = New System.Drawing.Point(0, 590)
        barDockControlBottom.Manager = BM
        barDockControlBottom.Size = New System.Drawing.Size(1095, 24)
        '
        'barDockControlLeft
        '
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        barDockControlLeft.Manager = BM
        barDockControlLeft.Size = New System.Drawing.Size(0, 590)
        '
        'barDockControlRight
        '
        barDockControlRight.CausesValidation = False
        barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        barDockControlRight.Location = New System.Drawing.Point(1095, 0)
        barDockControlRight.Manager = BM
        barDockControlRight.Size = New System.Drawing.Size(0, 590)
        '
        'BBI_AdvancedSettings
        '
        BBI_AdvancedSettings.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        BBI_AdvancedSettings.Caption = "Advanced Settings"
        BBI_AdvancedSettings.Id = 2
        BBI_AdvancedSettings.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_AdvancedSettings.ItemAppearance.Hovered.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_AdvancedSettings.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        BBI_AdvancedSettings.ItemAppearance.Hovered.Options.UseBackColor = True
        BBI_AdvancedSettings.ItemAppearance.Hovered.Options.UseFont = True
        BBI_AdvancedSettings.ItemAppearance.Hovered.Options.UseForeColor = True
        BBI_AdvancedSettings.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        BBI_AdvancedSettings.ItemAppearance.Normal.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_AdvancedSettings.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        BBI_AdvancedSettings.ItemAppearance.Normal.Options.UseBackColor = True
        BBI_AdvancedSettings.ItemAppearance.Normal.Options.UseFont = True
        BBI_AdvancedSettings.ItemAppearance.Normal.Options.UseForeColor = True
        BBI_AdvancedSettings.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        BBI_AdvancedSettings.ItemAppearance.Pressed.FontStyleDelta = System.Drawing.FontStyle.Bold
        BBI_AdvancedSettings.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        BBI_AdvancedSettings.ItemAppearance.Pressed.Options.UseBackColor = True
        BBI_AdvancedSettings.ItemAppearance.Pressed.Options.UseFont = True
        BBI_AdvancedSettings.ItemAppearance.Pressed.Options.UseForeColor = True
        BBI_AdvancedSettings.Name = "BBI_AdvancedSettings"
        BBI_AdvancedSettings.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        BBI_AdvancedSettings.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemImageEdit1
        '
        RepositoryItemImageEdit1.AutoHeight = False
        RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        RepositoryItemImageEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        RepositoryItemImageEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'RepositoryItemPictureEdit1
        '
        RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'PNL_Content
        '
        PNL_Content.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PNL_Content.Controls.Add(XTC)
        PNL_Content.Controls.Add(NBC)
        PNL_Content.Controls.Add(SBDC_TOP)
        PNL_Content.Dock = System.Windows.Forms.DockStyle.Fill
        PNL_Content.Location = New System.Drawing.Point(0, 0)
        PNL_Content.LookAndFeel.SkinName = "Office 2013"
        PNL_Content.LookAndFeel.UseDefaultLookAndFeel = False
        PNL_Content.Margin = New System.Windows.Forms.Padding(0)
        PNL_Content.Name = "PNL_Content"
        PNL_Content.Size = New System.Drawing.Size(1095, 590)
        PNL_Content.TabIndex = 5
        '
        'XTC
        '
        XTC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        XTC.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        XTC.Dock = System.Windows.Forms.DockStyle.Fill
        XTC.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        XTC.Location = New System.Drawing.Point(188, 38)
        XTC.LookAndFeel.SkinName = "Office 2013"
        XTC.LookAndFeel.UseDefaultLookAndFeel = False
        XTC.Name = "XTC"
        XTC.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        XTC.PaintStyleName = "PropertyView"
        XTC.SelectedTabPage = XTP_Configuration
        XTC.Size = New System.Drawing.Size(907, 552)
        XTC.TabIndex = 0
        XTC.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {XTP_Configuration, XTP_PackageDefaults, XTP_AlertSettings, XTP_ClientMapping, XTP_ClientEvents, XTP_ClientAddons, XTP_AutoDeployment, XTP_Deployment, XTP_DeploymentExclusions, XTP_DeploymentHistory, XTP_PluginStatus, XTP_Rules_EDR, XTP_Deployment_Settings, XTP_ComputerEvents, XTP_ManageSettings, XTP_ManageMappings})
        XTC.Tag = ""
        '
        'XTP_Configuration
        '
        XTP_Configuration.Controls.Add(PanelControl1)
        XTP_Configuration.Controls.Add(PA_InventorySyncOptions)
        XTP_Configuration.Controls.Add(TE_API_ACCESSURL)
        XTP_Configuration.Controls.Add(lbl_api_accessurl)
        XTP_Configuration.Controls.Add(SB_ValidateAPI)
        XTP_Configuration.Controls.Add(lbl_API_Validation)
        XTP_Configuration.Controls.Add(LabelControl3)
        XTP_Configuration.Controls.Add(LabelControl2)
        XTP_Configuration.Controls.Add(TE_API_KEY)
        XTP_Configuration.Name = "XTP_Configuration"
        XTP_Configuration.Size = New System.Drawing.Size(886, 552)
        XTP_Configuration.Tag = "Plugin Settings"
        XTP_Configuration.Text = "Plugin Settings"
        '
        'PanelControl1
        '
        PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PanelControl1.Controls.Add(lbl_URL_Validation)
        PanelControl1.Controls.Add(LabelControl31)
        PanelControl1.Controls.Add(SB_DetectUrl)
        PanelControl1.Controls.Add(TE_Callback_Url)
        PanelControl1.Location = New System.Drawing.Point(0, 111)
        PanelControl1.Margin = New System.Windows.Forms.Padding(1)
        PanelControl1.Name = "PanelControl1"
        PanelControl1.Size = New System.Drawing.Size(687, 69)
        PanelControl1.TabIndex = 97
        '
        'lbl_URL_Validation
        '
        lbl_URL_Validation.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        lbl_URL_Validation.Appearance.ForeColor = System.Drawing.Color.Red
        lbl_URL_Validation.Appearance.Options.UseFont = True
        lbl_URL_Validation.Appearance.Options.UseForeColor = True
        lbl_URL_Validation.Appearance.Options.UseTextOptions = True
        lbl_URL_Validation.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lbl_URL_Validation.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lbl_URL_Validation.Location = New System.Drawing.Point(64, 39)
        lbl_URL_Validation.LookAndFeel.SkinName = "Office 2013"
        lbl_URL_Validation.LookAndFeel.UseDefaultLookAndFeel = False
        lbl_URL_Validation.Name = "lbl_URL_Validation"
        lbl_URL_Validation.Size = New System.Drawing.Size(483, 13)
        lbl_URL_Validation.TabIndex = 98
        lbl_URL_Validation.Text = "URL has not been validated."
        lbl_URL_Validation.Visible = False
        '
        'LabelControl31
        '
        LabelControl31.Location = New System.Drawing.Point(1, 18)
        LabelControl31.Name = "LabelControl31"
        LabelControl31.Size = New System.Drawing.Size(61, 13)
        LabelControl31.TabIndex = 87
        LabelControl31.Text = "Callback URL"
        '
        'SB_DetectUrl
        '
        SB_DetectUrl.AllowFocus = False
        SB_DetectUrl.Appearance.BackColor = System.Drawing.Color.White
        SB_DetectUrl.Appearance.FontStyleDelta = System.Drawing.FontStyle.Bold
        SB_DetectUrl.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(224, Byte), Integer))
        SB_DetectUrl.Appearance.Options.UseBackColor = True
        SB_DetectUrl.Appearance.Options.UseFont = True
        SB_DetectUrl.Appearance.Options.UseForeColor = True
        SB_DetectUrl.Location = New System.Drawing.Point(556, 10)
        SB_DetectUrl.LookAndFeel.SkinName = "Office 2013"
        SB_DetectUrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        SB_DetectUrl.LookAndFeel.UseDefaultLookAndFeel = False
        SB_DetectUrl.Name = "SB_DetectUrl"
        SB_DetectUrl.Size = New System.Drawing.Size(81, 25)
        SB_DetectUrl.TabIndex = 89
        SB_DetectUrl.Tag = "PUSH"
        SB_DetectUrl.Text = "Detect URL"
        '
        'TE_Callback_Url
        '
        TE_Callback_Url.EditValue = ""
        TE_Callback_Url.Location = New System.Drawing.Point(64, 13)
        TE_Callback_Url.Name = "TE_Callback_Url"
        TE_Callback_Url.Properties.Appearance.BackColor = System.Drawing.Color.White
        TE_Callback_Url.Properties.Appearance.Options.UseBackColor = True
        TE_Callback_Url.Properties.HideSelection = False
        TE_Callback_Url.Properties.LookAndFeel.SkinName = "Office 2013"
        TE_Callback_Url.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        TE_Callback_Url.Properties.MaskSettings.Set("showPlaceholders", False)
        TE_Callback_Url.Properties.MaskSettings.Set("ignoreMaskBlank", False)
        TE_Callback_Url.Properties.NullText = "ConnectWise Automate Callback URL"
        TE_Callback_Url.Properties.NullValuePrompt = "ConnectWise Automate Callback URL"
        TE_Callback_Url.Size = New System.Drawing.Size(483, 20)
        TE_Callback_Url.TabIndex = 88
        TE_Callback_Url.Tag = "PUSH"
        '
        'PA_InventorySyncOptions
        '
        PA_InventorySyncOptions.Controls.Add(CE_CreateGroups)
        PA_InventorySyncOptions.Controls.Add(RG_UsePrefixForCreationMode)
        PA_InventorySyncOptions.Controls.Add(CE_UsePrefixForAssociation)
        PA_InventorySyncOptions.Controls.Add(CE_UsePrefixForCreation)
        PA_InventorySyncOptions.Controls.Add(LabelControl30)
        PA_InventorySyncOptions.Controls.Add(LabelControl29)
        PA_InventorySyncOptions.Controls.Add(TE_Prefix)
        PA_InventorySyncOptions.Controls.Add(LabelControl28)
        PA_InventorySyncOptions.Controls.Add(LabelControl27)
        PA_InventorySyncOptions.Controls.Add(LabelControl26)
        PA_InventorySyncOptions.Controls.Add(LabelControl25)
    End Sub

End Class
