' Declares the designer-side half of a WinForms user control built on DevExpress bars, tabs and a
' nav bar, holding event-bound UI items, references to child forms and history controls, and two
' connection strings. Its Dispose releases the designer's component container before handing off
' to the base control.
Imports System.ComponentModel
Imports System.Net.Http
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraSplashScreen
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucClientLocation
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in any part of this partial class bind to these items' events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents BBI_CreateTask_Scan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents XTP_History_Antiphishing As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_History_Antiexploit As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_History_Ransomware As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_History_UserControl As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_History_NetworkAttackDefense As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' Each NBI_History_ navigation item here shares its suffix with an XTP_History_ tab page.
    ''' </summary>
    Friend WithEvents NBI_History_HyperDetect As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_History_HyperDetect As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBI_History_SandboxAnalyzer As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_History_SandboxAnalyzer As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents NBI_History_EDR As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NBI_History_FW As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XTP_History_EDR As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XTP_History_FW As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BBI_SyncFeaturesGZ As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' These form and control references stay Nothing until something assigns them, so code using
    ''' them must check first.
    ''' </summary>
    Private F_RQI As SysaNex.frmRestoreQuarantineItems
    ''' <summary>
    ''' Two fields share one declaration; restorePath is typed Object, so any value can be stored
    ''' without conversion.
    ''' </summary>
    Private restoreExclusion As Boolean, restorePath As Object
    Private F_DS As SysaNex.frmDeploymentSettings

    Private UC_MD As SysaNex.ucManualDeployment
    Private UC_DH As SysaNex.ucHistory

    Private UC_DE As SysaNex.ucDeploymentExclusions
    Private UC_MH As SysaNex.ucHistoryMalware
    Private UC_ET As SysaNex.ucManagedEndpointTasks
    Private UC_ATC As SysaNex.ucHistoryATC

    Private UC_APH As SysaNex.ucHistoryAph

    Private UC_EDR As SysaNex.ucHistoryEDR
    Private UC_FW As SysaNex.ucHistoryFW
    Private UC_HD As SysaNex.ucHistoryHD
    Private UC_SA As SysaNex.ucHistorySA
    Private UC_AE As SysaNex.ucHistoryAE
    Private UC_RW As SysaNex.ucHistoryRW
    Private UC_UC As SysaNex.ucHistoryUC
    Private UC_NAD As SysaNex.ucHistoryNAD

    Private UC_QI As SysaNex.ucQuarantinedItems

    ''' <summary>
    ''' Both strings default to Nothing until assigned.
    ''' </summary>
    Private _APIKEY As String
    Private _ACCESSURL As String

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the component container
        ' throws.
        Try
            ' A False disposing flag means finalizer cleanup, where managed components are left
            ' alone, and components is Nothing when the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
