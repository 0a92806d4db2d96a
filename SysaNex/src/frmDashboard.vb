' Holds part of the dashboard form's class: the controls it keeps as Friend WithEvents fields.
' These are a navigation bar group and items, a grid with its view and columns, tab pages, layout
' groups and cells, check and radio editors, labels and panels. WithEvents lets any method of the
' class bind to a control's events with a Handles clause, and assigning a new object to the field
' moves that binding to it. Each field starts as Nothing, so it must be assigned before its
' members are read or its events can fire.
Imports Newtonsoft.Json
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraTab
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents NBG_Config As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents AD_MacOS As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Unlike the CE_ check editors around it, this field is a RadioGroup, so code reading it works
    ''' with the selected item's EditValue rather than a Checked flag.
    ''' </summary>
    Friend WithEvents CE_Package_Settings_RemoveCompetitors As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents AD_Linux As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents XTP_DeploymentExclusions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBI_ClientAddons As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_Alerting As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_ClientAddons As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' The short type names GridControl and GridView resolve through the DevExpress.XtraGrid and
    ''' DevExpress.XtraGrid.Views.Grid imports. The GCO_CA_ GridColumn fields declared after them
    ''' belong to a view only once they are in its Columns collection.
    ''' </summary>
    Friend WithEvents GC_ClientSubscriptions As GridControl
    Friend WithEvents GV_ClientSubscriptions As GridView
    Friend WithEvents GCO_CA_ClientId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Client As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Exchange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_Encryption As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_RemoteEnginesScanning As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_HyperDetect As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_SandboxAnalyzer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_PatchManagement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_EventCorrelator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GCO_CA_EmailSecurity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_Package_Module_AdvancedAntiExploit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_Package_Module_NetworkAttackDefense As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_Package_Module_NetworkProtection As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_Package_Module_EDRSensor As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_Package_Module_PatchManagement As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_Package_Modul_Encryption As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Each LayoutControlItem field is a layout cell that wraps one hosted control. Showing, hiding
    ''' or placing a cell is done through the item and its groups under the TabbedControlGroup, not
    ''' through the wrapped control.
    ''' </summary>
    Friend WithEvents LC_PackageDefaults As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TabbedControlGroup1 As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LCI_PackageDefaults_AntiMalware As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_ATC As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_AdvancedAntiExploit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_Firewall As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_NetworkProtection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_ContentControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_NetworkDefense As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LCI_PackageDefaults_DeviceControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_PowerUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_Encryption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_PatchManagement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCI_PackageDefaults_EDRSensor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XTP_AlertSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' The pnlEventType and pnlAlertSettings fields are plain System.Windows.Forms panels rather
    ''' than DevExpress controls, so they expose only standard Panel members.
    ''' </summary>
    Friend WithEvents pnlEventTypeAM As System.Windows.Forms.Panel
    Friend WithEvents CE_PUSH_MODULE_AV As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_PUSH_MODULE_UC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_PUSH_MODULE_NAD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlAlertSettings As System.Windows.Forms.Panel
    Friend WithEvents pnlEventTypeAP As System.Windows.Forms.Panel
    Friend WithEvents pnlEventTypeRW As System.Windows.Forms.Panel
    Friend WithEvents CE_PUSH_MODULE_RW As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' pnlEventTypeFirewall is the last panel field; the CE_PUSH_MODULE check editors declared
    ''' among these panels report their state through Checked.
    ''' </summary>
    Friend WithEvents pnlEventTypeFirewall As System.Windows.Forms.Panel
End Class
