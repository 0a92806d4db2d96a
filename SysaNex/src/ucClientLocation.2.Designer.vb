Partial Class ucClientLocation
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents PNL_Content As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XTC As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XTP_Overview As DevExpress.XtraTab.XtraTabPage

    Friend WithEvents NBC As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NBG As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NBI_Overview As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_Deployment As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_DeploymentExclusions As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_ManagedEndpoints As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_DeploymentHistory As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents SBDC_TOP As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BDC As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BM As DevExpress.XtraBars.BarManager
    Friend WithEvents BAR_STATUS As DevExpress.XtraBars.Bar
    Friend WithEvents BSI_InstalledVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BAR_OPTIONS As DevExpress.XtraBars.Bar
    Friend WithEvents BSI_BridaTixLogo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BBI_RemoveQuarantinedItems As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_Refresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_RestoreQuarantinedItems As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_SaveSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_DeploymentSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_InstallGZ As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_UninstallGZ As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_ExcludeOn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BBI_ExcludeOff As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents XTP_Deployment As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents SSM As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents NBI_History_Malware As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_History_Malware As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_QuarantinedItems As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBI_Quarantine As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_ThreatControl As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_Antiphishing As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_UserControl As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_Ransomware As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_Antiexploit As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_NetworkAttackDefense As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_History_ThreatControl As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBG_History As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents XTP_DeploymentHistory As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_DeploymentExclusions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_EndpointActions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBG_Deployment As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents BSI_Actions As DevExpress.XtraBars.BarSubItem
End Class
