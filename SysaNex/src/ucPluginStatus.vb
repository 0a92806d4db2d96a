Imports LabTech.Interfaces
''' <summary>
''' The "Plugin Status" page: the outcome of Functions.DetectPluginIssues, with each component the
''' ConnectivityService checked from the Control Center and from the Automate server.
''' </summary>
Public Class ucPluginStatus

    Private objHost As IControlCenter6

    ''' <summary>
    ''' A result the host already has is shown at once; with Nothing the page stays empty until
    ''' CheckStatus runs.
    ''' </summary>
    Public Sub New(host As IControlCenter6, detectResult As DetectPluginIssuesResult)
        InitializeComponent()
        objHost = host
        If detectResult IsNot Nothing Then ShowResult(detectResult)
    End Sub

    ''' <summary>
    ''' Runs the checks again on the calling thread (the hosts call it from their workers) and shows
    ''' the result on the control's own thread.
    ''' </summary>
    Public Sub CheckStatus()
        Dim result = DetectPluginIssues(objHost)
        If IsHandleCreated AndAlso InvokeRequired Then
            Invoke(New MethodInvoker(Sub() ShowResult(result)))
        Else
            ShowResult(result)
        End If
    End Sub

    Private Sub ShowResult(result As DetectPluginIssuesResult)
        LBL_Status.Text = If(result.HasIssues, "Issues were detected with the Ixrotix BridaTix plugin. Review the components below.", "No issues detected with the Ixrotix BridaTix plugin.")
        LBL_Status.ForeColor = If(result.HasIssues, Color.OrangeRed, Color.Green)

        Dim table As New DataTable
        table.Columns.Add("Source")
        table.Columns.Add("Component")
        table.Columns.Add("Status")
        For Each source In {New With {.Name = "Control Center", .Result = result.ControlCenterConnectivityResult},
                            New With {.Name = "Automate Server", .Result = result.AutomateServerConnectivityResult}}
            If source.Result Is Nothing Then Continue For
            table.Rows.Add(source.Name, "Integration Service", StatusText(source.Result.StubStatus))
            table.Rows.Add(source.Name, "Authorization Service", StatusText(source.Result.AuthServerStatus))
            If source.Result.PsaStubStatus.HasValue Then table.Rows.Add(source.Name, "PSA Integration Service", StatusText(source.Result.PsaStubStatus.Value))
        Next
        GC_PluginStatus.DataSource = table
        GV_PluginStatus.BestFitColumns()
    End Sub

    ' OutboundConnectionError reads "Outbound Connection Error".
    Private Shared Function StatusText(status As ComponentStatus) As String
        Return System.Text.RegularExpressions.Regex.Replace(status.ToString(), "(\B[A-Z])", " $1")
    End Function

    Private Sub GV_PluginStatus_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_PluginStatus.CustomDrawEmptyForeground
        If GV_PluginStatus.RowCount = 0 Then
            Dim textFormat As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            e.Graphics.DrawString("No connectivity checks apply while RMM unification is not registered.", e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), textFormat)
            textFormat.Dispose()
        End If
    End Sub

End Class
