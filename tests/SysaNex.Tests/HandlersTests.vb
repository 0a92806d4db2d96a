Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports LabTech.Interfaces

' Grid edits on the dashboard reach its saves, and the client screen's Refresh reloads the quarantine
' (issue handlers), on the host database with the settings for the server stand-ins that test.sh starts.
<Collection("Own UI")>
Public Class HandlersTests
    ''' <summary>
    ''' One host, set up with the plug-in's settings, is shared by every test in the class.
    ''' </summary>
    Private Shared ReadOnly H As ControlCenter.Host = ConsoleApiTests.ConfiguredHost()

    ''' <summary>The dashboard opens its pages only when its database and web agents have registered this version.</summary>
    Public Sub New()
        ' xUnit builds a new instance for each test, so both agent rows are rewritten with the
        ' dashboard assembly's version before every test.
        For Each agent In {"DBAGENT", "ASPAGENT"}
            H.ParameterizedNonQuery(New ParameterizedQuery With {.Query = "REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES (@n, @v)",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@n", agent), New QueryParameter("@v", GetType(frmDashboard).Assembly.GetName().Version.ToString())}})
        Next
    End Sub

    Private Shared Function Value(sql As String) As Object
        Return H.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = sql})
    End Function

    ''' <summary>
    ''' WaitUntil pumps messages every 20 ms until done returns True or 30 seconds pass. It returns
    ''' quietly on timeout and leaves the failure to the assertion that follows.
    ''' </summary>
    Private Shared Sub WaitUntil(done As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(30)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents() : Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Opens the dashboard on a page with the plug-in's own tables as the source (RMM unification off).</summary>
    Private Shared Sub OnDashboardPage(page As Func(Of frmDashboard, DevExpress.XtraTab.XtraTabPage), test As Action(Of frmDashboard))
        Dim rmm = Value("SELECT value FROM plugin_ixrotix_gz_settings WHERE name = 'UseRmmIntegration'")
        ' UseRmmIntegration is forced to '0' so the dashboard reads the plug-in's own tables. The
        ' saved value is written back in Finally.
        Database.setSQLValue(H, "UPDATE plugin_ixrotix_gz_settings SET value = '0' WHERE name = 'UseRmmIntegration'", Nothing)
        Try
            Using d As New frmDashboard(H)
                d.Show()
                ' The first wait lets the initial load finish before the page is switched. The
                ' second waits for the page's load and for at least one of the three grids to have
                ' rows.
                WaitUntil(Function() Not d.BW.IsBusy)
                d.XTC.SelectedTabPage = page(d)
                WaitUntil(Function() Not d.BW.IsBusy AndAlso d.GV_AutoDeployment.RowCount + d.GV_ClientMapping.RowCount + d.GV_ClientSubscriptions.RowCount > 0)
                test(d)
            End Using
        Finally
            Database.setSQLValue(H, "UPDATE plugin_ixrotix_gz_settings SET value = @v WHERE name = 'UseRmmIntegration'", New List(Of IQueryParameter) From {New QueryParameter("@v", rmm)})
        End Try
    End Sub

    <Fact>
    Public Sub EditedClientMapping_IsAppliedBySaveClientMappings()
        ' Client 2's mapping is removed first so that the wait below can only end once the save
        ' has written the row.
        Database.setSQLValue(H, "DELETE FROM plugin_ixrotix_gz_clientmapping WHERE ClientID = 2", Nothing)
        Try
            OnDashboardPage(Function(d) d.XTP_ClientMapping,
                Sub(d)
                    Dim view = d.GV_ClientMapping
                    ' The single grid row for client 2 gets "-3" in its BDCustomerID column.
                    ' Saving must store it as GZCustomerID.
                    view.SetRowCellValue(Enumerable.Range(0, view.RowCount).Single(Function(r) CInt(view.GetRowCellValue(r, "ClientID")) = 2), "BDCustomerID", "-3")
                    d.BBI_saveClientMapping.PerformClick()
                    WaitUntil(Function() Value("SELECT GZCustomerID FROM plugin_ixrotix_gz_clientmapping WHERE ClientID = 2") IsNot Nothing AndAlso Not d.BW.IsBusy)
                End Sub)
            Assert.Equal("-3", Value("SELECT GZCustomerID FROM plugin_ixrotix_gz_clientmapping WHERE ClientID = 2"))
        Finally
            Database.setSQLValue(H, "DELETE FROM plugin_ixrotix_gz_clientmapping WHERE ClientID = 2", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AutoDeploymentFlagEdit_IsSavedBySaveSettings()
        ' Location 3 starts with every flag 0, so the MacOS value 1 can only come from the edited
        ' cell being saved.
        Database.setSQLValue(H, "REPLACE INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, Workstations, Servers, MacOS, Linux) VALUES (2, 3, 0, 0, 0, 0)", Nothing)
        OnDashboardPage(Function(d) d.XTP_AutoDeployment,
            Sub(d)
                Dim view = d.GV_AutoDeployment
                view.SetRowCellValue(Enumerable.Range(0, view.RowCount).Single(Function(r) CInt(view.GetRowCellValue(r, "LocationID")) = 3), "MacOS", 1)
                d.BBI_SaveSettings.PerformClick()
                WaitUntil(Function() CInt(Value("SELECT MacOS FROM plugin_ixrotix_gz_deployment WHERE LocationID = 3")) = 1 AndAlso Not d.BW.IsBusy)
            End Sub)
        Assert.Equal(1, CInt(Value("SELECT MacOS FROM plugin_ixrotix_gz_deployment WHERE LocationID = 3")))
    End Sub

    <Fact>
    Public Sub UpdatePackageInTheReadOnlyPackageColumn_OpensThePackageDialog()
        Dim opened = False, t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub() ' closes the dialog and the box its empty package list brings
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList() : opened = opened OrElse TypeOf f Is frmChangePackage : f.Close() : Next
                           End Sub
        t.Start()
        ' The package cell of the first row is clicked while the timer watches for the
        ' change-package dialog.
        OnDashboardPage(Function(d) d.XTP_AutoDeployment, Sub(d) UiGridTests.Click(d.GC_AutoDeployment, "GCO_PackageID", 0))
        t.Stop()
        Assert.True(opened)
    End Sub

    <Fact>
    Public Sub ClientSubscriptions_ListTheMappedClientOfTheProductType()
        Database.setSQLValue(H, "REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (1, '5f1a00000000000000000003', 0, NOW())", Nothing)
        OnDashboardPage(Function(d) d.XTP_ClientAddons, Sub(d)
                                                             Assert.Equal("Endpoint Security", d.lueProductType.Text) ' the product type the page filters by
                                                             Assert.Equal("Northwind Dental", d.GV_ClientSubscriptions.GetRowCellValue(0, "Name"))
                                                         End Sub)
    End Sub

    <Fact>
    Public Sub DeploymentExclusions_ClientFilterListsTheClients()
        Dim t As New Timer With {.Interval = 500, .Enabled = True} ' closes the box of a failed load
        AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        ' The client list is loaded directly, without the page being shown.
        Using page As New ucDeploymentExclusions(H, False, 4)
            page.loadClientList()
            t.Stop()
            ' Only the first three captions are compared, with All Clients first and the clients
            ' after it.
            Assert.Equal({"All Clients", "Fabrikam Legal", "Northwind Dental"}, page.NBG_Clients.ItemLinks.Select(Function(l) l.Caption).Take(3))
        End Using
    End Sub

    <Fact>
    Public Sub ClientScreen_OpensOnDeploymentActionsWithItsComputers()
        Database.setSQLValue(H, "REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (1, '5f1a00000000000000000003', 0, NOW())", Nothing)
        ' The client screen for client 1, location 1 fills a 1000 by 700 form.
        Using f As New Form With {.Size = New Drawing.Size(1000, 700)}, screen As New ucClientLocation(H, 1, 1) With {.Dock = DockStyle.Fill}
            f.Controls.Add(screen) : f.Show()
            ' computers is 0 until the manual deployment control exists on the page. The
            ' null-conditional access yields Nothing, which If replaces with 0.
            Dim computers = Function() If(screen.XTP_Deployment.Controls.OfType(Of ucManualDeployment)().FirstOrDefault()?.GV_ManualDeployment.RowCount, 0)
            WaitUntil(Function() computers() > 0)
            Assert.Equal(3, computers())
        End Using
    End Sub

    <Fact>
    Public Sub QuarantineRefresh_ReloadsTheItems()
        Database.setSQLValue(H, "REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (1, '5f1a00000000000000000003', 0, NOW())", Nothing)
        ' An event is reported first so the quarantine list is not empty when the page opens.
        EndpointReports("NW-FRONTDESK")
        Using f As New Form With {.Size = New Drawing.Size(1000, 700)}, screen As New ucClientLocation(H, 1, 1) With {.Dock = DockStyle.Fill}
            f.Controls.Add(screen) : f.Show() : screen.Focus()
            WaitUntil(Function() Not screen.BW.IsBusy) ' the screen opens on Deployment Actions, which loads first
            ' Selecting the quarantine link switches the screen to its quarantined items page.
            screen.NBG.SelectedLink = screen.NBI_Quarantine.Links(0)
            Dim items = Function() If(screen.XTP_QuarantinedItems.Controls.OfType(Of ucQuarantinedItems)().FirstOrDefault()?.GV_QuarantinedItems.RowCount, 0)
            WaitUntil(Function() items() > 0 AndAlso Not screen.BW.IsBusy)
            ' The count is taken, one more event is reported and Refresh is clicked. The list must
            ' then grow by exactly one.
            Dim before = items()
            EndpointReports("NW-FRONTDESK")
            screen.BBI_Refresh.PerformClick()
            WaitUntil(Function() items() > before)
            Assert.Equal(before + 1, items())
        End Using
    End Sub

    ''' <summary>The console API stand-in's --event switch: the endpoint reports a malware event, which quarantines a file.</summary>
    Private Shared Sub EndpointReports(endpoint As String, <CallerFilePath> Optional here As String = "")
        ' Only the av module is reported. The call waits for the process to exit without reading
        ' its output or checking its exit code.
        Using p = Process.Start(New ProcessStartInfo("mono", $"stubs/Servers/bin/Debug/net48/Servers.exe --event {endpoint} av") With {
                                .WorkingDirectory = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(here), "..", "..")), .UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub
End Class
