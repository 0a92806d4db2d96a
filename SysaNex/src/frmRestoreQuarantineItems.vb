' Dialog that collects where quarantined items should be restored, then closes with OK or Cancel
' for the caller to act on. Picking the second restore option enables the path box, and that path
' must pass validation before OK is set.
Imports System.Web.Script.Serialization
Imports DevExpress.XtraEditors
Public Class frmRestoreQuarantineItems
    Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ACCESSURL As String, APIKEY As String, source As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
    End Sub
    Private objHost As LabTech.Interfaces.IControlCenter6
    Private Sub frmDeploymentSettings_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = My.Resources.favicon
        TE_restorePath.EditValue = Nothing

    End Sub
    Private Sub BBI_Restore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Restore.ItemClick

        Dim errCount As Integer = 0
        Dim errMessage As New Text.StringBuilder

        ' A path is required only for option index 1; other options skip validation entirely.
        If RG_restoreLocation.SelectedIndex = 1 Then
            Functions.validateData("Restore Path", True, TE_restorePath, errCount, errMessage, 0, 0, 0, False)
        End If

        ' validateData reports problems through errCount and errMessage, so any error shows the
        ' gathered messages and leaves the dialog open.
        If errCount > 0 Then
            Using centeredMessageBox As New CenteredMessageBoxForm(Me)
                MsgBox(errMessage.ToString, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
            Exit Sub
        Else
            DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick

        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub RG_restoreLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RG_restoreLocation.SelectedIndexChanged

        If RG_restoreLocation.SelectedIndex = 1 Then
            TE_restorePath.Enabled = True
        Else
            TE_restorePath.Enabled = False
            ' Clearing stops a path typed earlier from being returned after another option is
            ' chosen.
            TE_restorePath.EditValue = Nothing
        End If

    End Sub
End Class
