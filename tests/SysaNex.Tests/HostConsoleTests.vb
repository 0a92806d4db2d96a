Imports ControlCenter
Imports LabTech.Interfaces
Imports System.Windows.Forms

' The plug-in as the host stand-in's console joins it (needs MariaDB with the seeded `labtech`).
<Collection("Own UI")>
Public Class HostConsoleTests
    Public Class ClientRow
        Public Property ClientID As Integer
        Public Property Name As String
    End Class

    <Fact>
    Public Sub GetSQLData_BindsNamedParameters_AndFillsIntegerProperties()
        ' The SQL names @name while the parameter is @Name, and @Unused appears nowhere in the
        ' SQL, yet one row is expected, so the binding must match names regardless of case and
        ' tolerate parameters the query does not use.
        Dim rows = Database.GetSQLData(Of ClientRow)(Host.FromConfig(), "SELECT ClientID, Name FROM Clients WHERE Name = @name",
            New List(Of IQueryParameter) From {New QueryParameter("@Name", "Fabrikam Legal"), New QueryParameter("@Unused", 5)})
        ' Client 2 is the seeded row named Fabrikam Legal; ClientID comes back as an Integer
        ' property even though a data row is being mapped onto ClientRow.
        Assert.Equal(2, rows.Single().ClientID)
        Assert.Equal("Fabrikam Legal", rows.Single().Name)
    End Sub

    <Fact>
    Public Sub ToolbarButton_OpensTheDashboard()
        Dim console As New MainForm(Host.FromConfig(), GetType(iTabs).Assembly)
        ' Single throws when the plug-in added no button with this caption or more than one.
        Dim button = console.ToolStrip.Items.OfType(Of ToolStripButton)().Single(Function(b) b.Text = "Ixrotix BridaTix")
        button.PerformClick()
        ' The dashboard must already be among the open forms once PerformClick returns, and only
        ' one may be open.
        Dim dashboard = Application.OpenForms.OfType(Of frmDashboard)().Single()
        Assert.True(dashboard.Visible)
        dashboard.Close()
        console.Close()
    End Sub

    <Fact>
    Public Sub ComputerScreen_ShowsThePluginTab_WithItsIcon()
        Dim console As New MainForm(Host.FromConfig(), GetType(iTabs).Assembly)
        Dim screen = console.OpenScreen(ScreenKind.Computer, 1, "Ixrotix BridaTix")
        Dim tab = screen.TabControl.SelectedTab
        Assert.Equal("Ixrotix BridaTix", tab.Text)
        ' WinForms uses ImageIndex -1 for a tab without an image, so any index of 0 or more shows
        ' the plug-in gave its tab an icon.
        Assert.True(tab.ImageIndex >= 0)
        screen.Close()
        console.Close()
    End Sub
End Class
