''' <summary>
''' Shows the executing assembly's version in the installed-version caption when the control loads.
''' </summary>
Public Class ucClientNotMapped

    Private Sub ucClientNotMapped_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Executing assembly's four-part version, for example 1.2.3.4.
        Dim v = New Version(System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
        ' The caption is reassigned on each load, replacing whatever text it held before.
        BSI_InstalledVersion.Caption = "Ixrotix BridaTix Integration Version " & v.ToString()
    End Sub

End Class
