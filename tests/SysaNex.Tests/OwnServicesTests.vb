Imports System.Net
Imports System.Threading.Tasks
Imports LabTech.Interfaces
Imports Newtonsoft.Json.Linq

' Services of SysaNex on the rules their jobs rest on, against the host stand-in's database
' (MariaDB, database labtech) with the plug-in's tables built as the database agent builds them.
Public Class OwnServicesTests
    Implements IDisposable
    ''' <summary>
    ''' One host read from configuration serves the static constructor and every test of the class.
    ''' </summary>
    Private Shared ReadOnly Host As ControlCenter.Host = ControlCenter.Host.FromConfig()

    ''' <summary>
    ''' The shared constructor runs once, before the first test, so the plug-in's tables exist for
    ''' all of them.
    ''' </summary>
    Shared Sub New()
        SysaNex.Database.BuildDatabaseTables(Host)
    End Sub

    ''' <summary>These rules are the plug-in's own tables' (RMM unification off).</summary>
    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with UseRmmIntegration
        ' stored as "0"; REPLACE inserts the setting or overwrites it.
        SysaNex.Database.setSQLValue(Host, "REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES ('UseRmmIntegration', @v)", New List(Of IQueryParameter) From {New QueryParameter("@v", "0")})
    End Sub

    ''' <summary>
    ''' Only the first table of the returned data set is read.
    ''' </summary>
    Private Shared Function Rows(sql As String) As DataRowCollection
        Return SysaNex.Database.GetSQLDataSet(Host, sql).Tables(0).Rows
    End Function

    <Fact>
    Public Sub AuditUpdateComputerExclude_WritesUserComputerOldAndNew()
        Dim computer = Host.GetComputer(3)
        SysaNex.auditFunctions.AuditUpdateComputerExclude(Host, computer, "0", "1")

        ' The entry is found by the computer's name inside Action, and the highest AuditID picks
        ' the newest one.
        Dim row = Rows($"SELECT UserName, OldValue, NewValue FROM audit WHERE Action LIKE '%{computer.Name}%' ORDER BY AuditID DESC LIMIT 1")(0)
        Assert.Equal({"admin", "0", "1"}, {row("UserName"), row("OldValue"), row("NewValue")})
    End Sub

    <Fact>
    Public Sub AuditSaveInventorySettings_RecordsOnlyChangedSettings()
        Const Entries = "FROM audit WHERE Action = 'Inventory synchronization settings updated'"
        Dim before = Rows("SELECT COUNT(*) " & Entries)(0)(0)
        Dim saved As New SysaNex.SynchronizeInventorySettingsDto With {.Prefix = "NW", .CreateGroups = True, .DestinationMovedAuto = True}
        ' The two DTOs differ only in RogueEndpointFoundAuto; an unchanged count shows that
        ' difference alone writes no audit entry.
        SysaNex.auditFunctions.AuditSaveInventorySettings(Host, saved, New SysaNex.SynchronizeInventorySettingsDto With {.Prefix = "NW", .CreateGroups = True, .DestinationMovedAuto = True, .RogueEndpointFoundAuto = True})
        Assert.Equal(before, Rows("SELECT COUNT(*) " & Entries)(0)(0))

        SysaNex.auditFunctions.AuditSaveInventorySettings(Host, saved, New SysaNex.SynchronizeInventorySettingsDto With {.Prefix = "FL", .CreateGroups = True})
        Dim row = Rows("SELECT OldValue, NewValue " & Entries & " ORDER BY AuditID DESC LIMIT 1")(0)
        ' Tracing the second call: Prefix (FL against NW) and DestinationMovedAuto (False against
        ' True) differ, while CreateGroups is True on both and is left out; so the third argument
        ' supplies OldValue and the second NewValue, each written as "name=value" pairs joined by
        ' "; ".
        Assert.Equal({"Prefix=FL; DestinationMovedAuto=False", "Prefix=NW; DestinationMovedAuto=True"}, {row("OldValue"), row("NewValue")})
    End Sub

    ' Client 2 mapped to a company, its location 3 deploying to workstations and Linux with a package.
    Private Shared Sub MapHeadOffice()
        ' All three rows go through a single call as statements separated by semicolons, so the
        ' mapping, the location's deployment flags and the package name exist together.
        SysaNex.Database.setSQLValue(Host, "REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (2, 'gz-fabrikam', 0, NOW());" &
            "REPLACE INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, Workstations, Servers, MacOS, Linux, PackageID) VALUES (2, 3, 1, 0, 0, 1, 'pkg-head');" &
            "REPLACE INTO plugin_ixrotix_gz_packages (packageid, companyId, name) VALUES ('pkg-head', 'gz-fabrikam', 'Head package')")
    End Sub

    ''' <summary>
    ''' Dispose runs after each test; deleting by PackageID also removes the client-wide row that
    ''' the package test adds with pkg-head.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SysaNex.Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_clientmapping WHERE GZCustomerID = 'gz-fabrikam';" &
            "DELETE FROM plugin_ixrotix_gz_deployment WHERE PackageID = 'pkg-head'; DELETE FROM plugin_ixrotix_gz_packages WHERE packageid = 'pkg-head'")
    End Sub

    <Fact>
    Public Sub LoadAutoDeployment_GivesEachLocationItsFlagsCompanyAndPackage()
        MapHeadOffice()
        Dim table As New DataTable
        For Each c In {"ClientID", "LocationID", "BDCustomerID", "Name", "Location", "Workstations", "Servers", "MacOS", "Linux", "PackageID"}
            ' The IDs and the four platform flags are Integer columns and the rest are String, the
            ' shape LoadAutoDeployment fills here.
            table.Columns.Add(c, If({"ClientID", "LocationID", "Workstations", "Servers", "MacOS", "Linux"}.Contains(c), GetType(Integer), GetType(String)))
        Next

        ' The packages service gets empty strings for its two text arguments; only database reads
        ' are exercised.
        Dim service As New SysaNex.AutoDeploymentService(New SysaNex.PackagesService(Host, "", ""))
        service.LoadAutoDeployment(Host, table, New List(Of IQueryParameter) From {New QueryParameter("@UserName", "admin")})

        ' Index 1 (LocationID) is dropped because Select already fixed it at 3; the rest traces to
        ' ClientID 2, company gz-fabrikam, the client and location names, Workstations 1, Servers
        ' 0, MacOS 0, Linux 1 and the package.
        Assert.Equal(New Object() {2, "gz-fabrikam", "Fabrikam Legal", "Head Office", 1, 0, 0, 1, "pkg-head"},
                     table.Select("LocationID = 3").Single().ItemArray.Where(Function(v, i) i <> 1).ToArray())
    End Sub

    <Fact>
    Public Sub CurrentPackageOfACompany_IsItsClientWidePackage()
        MapHeadOffice()
        ' LocationID 0 stands for the whole client; the company is then asked for by its client ID
        ' given as text.
        SysaNex.Database.setSQLValue(Host, "REPLACE INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, PackageID) VALUES (2, 0, 'pkg-head')")
        Assert.Equal("pkg-head", New SysaNex.PackagesService(Host, "", "").GetCurrentPackageIdForCompany("2"))
    End Sub

    <Fact>
    Public Sub GetPackageDetailsByComputerInfo_ReadsTheLocationsPackage()
        MapHeadOffice()
        Using api As New RpcCapture("{""id"":""1"",""jsonrpc"":""2.0"",""result"":{""packageName"":""Head package"",""settings"":{""removeCompetitors"":false}}}")
            ' For client 2 and location 3 the service must find pkg-head in the deployment rows
            ' before calling the console API.
            Dim details = New SysaNex.RemoveCompetitorsService().GetPackageDetailsByComputerInfo(Host, api.Url, "key", 2, 3)

            ' Body is assigned before the reply is written, so it is already set once the call has
            ' its answer.
            Assert.Equal({"getPackageDetails", "pkg-head"}, {CStr(api.Body("method")), CStr(api.Body("params")("packageId"))})
            Assert.False(details.result.settings.removeCompetitors)
        End Using
    End Sub

    <Fact>
    Public Sub ComputerCommandService_SwallowsAFailingHost()
        ' Swapping port 3306 for port 1 gives a host whose database calls fail.
        Dim down As New ControlCenter.Host(Host.ConnectionString.Replace("Port=3306", "Port=1"), 1)
        Dim service As New SysaNex.ComputerCommandService(down)

        ' Record.Exception gives Nothing only if neither call lets an exception escape.
        Assert.Null(Record.Exception(Sub()
                                         service.SendComputerCommandResult(New SysaNex.ComputerCommandResultDto With {.ComputerId = "1"})
                                         service.SendErrorMessage("failed", 1)
                                     End Sub))
    End Sub

    <Fact>
    Public Sub EndpointIdOfAComputer_NoneStored_ReadsAsMinusOne_AsItsCallersTest()
        ' A stored row with a NULL endpointId is the case under test.
        SysaNex.Database.setSQLValue(Host, "REPLACE INTO plugin_ixrotix_gz_computers (computerId, installState, endpointId) VALUES (3, 1, NULL)")
        Try
            Assert.Equal("-1", SysaNex.Functions._getGZComputerIDByCWAComputerID(Host, 3)) ' the detection then asks the console for it
        Finally
            ' The row is removed even when the assertion fails, so computer 3 has no entry for
            ' other tests.
            SysaNex.Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_computers WHERE computerId = 3")
        End Try
    End Sub
End Class

' One-request JSON-RPC endpoint on loopback in place of the console API: keeps the request body and
' answers with the reply given.
Friend Class RpcCapture
    Implements IDisposable
    ''' <summary>
    ''' One listener per instance, opened in the constructor and closed by Dispose.
    ''' </summary>
    Private ReadOnly _listener As New HttpListener
    Public ReadOnly Url As String
    ''' <summary>
    ''' Assigned on the worker thread once the request arrives; Nothing until then.
    ''' </summary>
    Public Body As JObject

    Public Sub New(reply As String)
        ' Binding a TcpListener to port 0 makes the system pick a free loopback port, which is
        ' read and released for the HttpListener to take.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = $"http://127.0.0.1:{CType(probe.LocalEndpoint, IPEndPoint).Port}"
        probe.Stop()
        ' HttpListener prefixes must end with "/", so the base URL gets one added.
        _listener.Prefixes.Add(Url & "/")
        _listener.Start()
        ' GetContext blocks until a request comes, so the task serves exactly one request and then
        ' ends.
        Task.Run(Sub()
                     Dim ctx = _listener.GetContext()
                     Using r As New IO.StreamReader(ctx.Request.InputStream)
                         Body = JObject.Parse(r.ReadToEnd())
                     End Using
                     ' The same reply is sent whatever the request contains.
                     Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
                     ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                     ' Closing the response sends it and ends the exchange with the caller.
                     ctx.Response.Close()
                 End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener stops it and frees its port.
        _listener.Close()
    End Sub
End Class
