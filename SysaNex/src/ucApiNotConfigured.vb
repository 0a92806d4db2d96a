''' <summary>
''' Shows the executing assembly's version in a caption when this control loads.
''' </summary>
Public Class ucApiNotConfigured

    Private Sub ucClientNotMapped_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set The Version String
        Dim CurrentVersion = New Version(Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString)
        ' The caption ends with the dotted version string, such as 1.2.3.4.
        BSI_InstalledVersion.Caption = "Ixrotix BridaTix Integration Version " & CurrentVersion.ToString
    End Sub
End Class
