' Declares part of a Windows Forms user control: a Dispose override that releases the component
' container before base cleanup, plus fields holding labels, a tab page, a bar button, dialog
' forms, per-feature history panels, task state and service objects for use elsewhere in the
' class.
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel

Imports DevExpress.XtraBars
Imports LabTech.Interfaces
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Web.Script.Serialization
Imports System.Net.Http

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucComputer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True
            ' and not the finalizer path, and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblModule9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblModule9State As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XTP_History_FW As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BBI_SyncFeaturesGZ As DevExpress.XtraBars.BarButtonItem

#Region "Variables"

    Private F_RQI As frmRestoreQuarantineItems  'Form for restoring quarantine items
    Private F_SCAN As frmCreateScanTask
    Private scanType As Object, scanName As Object, restoreExclusion As Boolean, restorePath As Object
    Private F_CCM As frmChangeComputerMapping
    Private UC_ATC As ucHistoryATC
    Private UC_APH As ucHistoryAph
    Private UC_EDR As ucHistoryEDR
    Private UC_FW As ucHistoryFW
    Private UC_HD As ucHistoryHD
    Private UC_SA As ucHistorySA
    Private UC_AE As ucHistoryAE
    Private UC_RW As ucHistoryRW
    Private UC_UC As ucHistoryUC
    Private UC_NAD As ucHistoryNAD
    Private UC_MH As ucHistoryMalware
    Private UC_QI As ucQuarantinedItems

    Private _taskId As String
    Private OS As Globals.OSType
    Private _manageFeaturesService As ManageFeaturesService
    Private _endpointManagementService As EndpointManagementTasksService

    ''' <summary>
    ''' As a ReadOnly field, this reference can be assigned only in its declaration or in a
    ''' constructor, never replaced afterwards.
    ''' </summary>
    Private ReadOnly _computerExclusionsService As ComputerExclusionsService

#End Region

End Class
