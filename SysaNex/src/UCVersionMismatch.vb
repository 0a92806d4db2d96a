''' <summary>
''' Shows a plugin status control and refreshes it in the background. Load creates the control once
''' and starts a check, and the refresh button starts the same check. The worker shows a wait form,
''' runs the check and returns the task name, and its completion closes the wait form.
''' </summary>
Public Class UCVersionMismatch

  'Interface with the host application
  Private objHost As LabTech.Interfaces.IControlCenter6

  'Custom class files
  Private UC_PS As ucPluginStatus

  Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter)
    InitializeComponent()
    ' CType throws if the host does not implement IControlCenter6, so construction fails for such
    ' hosts.
    objHost = CType(host, LabTech.Interfaces.IControlCenter6)
  End Sub

  Private Sub linkAdditionalDetails_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkAdditionalDetails.LinkClicked
    Dim startInfo = New ProcessStartInfo() With {
      .FileName = "https://support.vendor.example/Troubleshoot-Issues-Updating-the-Plugin-for-ConnectWise-Automate-2595.html"
    }

    Process.Start(startInfo)
  End Sub
  Private Sub UCVersionMismatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If IsNothing(UC_PS) OrElse UC_PS.IsDisposed Then
      UC_PS = New ucPluginStatus(objHost, Nothing) With {.Dock = DockStyle.Top, .BorderStyle = BorderStyle.None}
      ' RunWorkerAsync throws while the worker is running, so a check already in progress is not
      ' restarted.
      If Not BW.IsBusy Then BW.RunWorkerAsync("RefreshPluginStatus")
      PNL_Content.Controls.Add(UC_PS)
      SBDC_TOP.SendToBack()
    End If
  End Sub
  Private Sub BBI_Refresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Refresh.ItemClick
    If Not BW.IsBusy Then BW.RunWorkerAsync("RefreshPluginStatus")
  End Sub
  Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
    Dim Task As String = DirectCast(e.Argument, String)
    ' Errors are caught below, so the completion handler always receives the task name.
    e.Result = Task
    If Not SSM.IsSplashFormVisible Then SSM.ShowWaitForm()
    Try
      Select Case Task
        Case "RefreshPluginStatus"
          UC_PS.CheckStatus()
          System.Threading.Thread.Sleep(250)
      End Select
    Catch ex As Exception
      ' Closing here and again on completion does no harm, because both calls first check that the
      ' wait form is visible.
      If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
      MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
    End Try
  End Sub
  Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
    Try
      Dim Task As String = DirectCast(e.Result, String)
      If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
    Catch ex As Exception
      If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
      MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
    End Try
  End Sub
End Class
