Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.CompilerServices
Imports ControlCenter
Imports LabTech.Interfaces

' The console API jobs through the plug-in's own client (BridaTix_API) against the server stand-ins that
' test.sh starts (stubs/Servers/start.sh; names and key as in the README).
<Collection("Server stand-ins")>
Public Class ConsoleApiTests
    Const Url As String = "https://bridatix-api.rmm.example/api"
    Const Key As String = "ixr0stub4f9c2a7e5b1d8c3f6a0e9b2d7c4f1a85"
    Const Northwind As String = "5f1a00000000000000000003"

    ''' <summary>The stand-in's --event switch: the endpoint reports an event (by default malware, which quarantines a file).</summary>
    Private Shared Sub EndpointReports(endpoint As String, Optional [module] As String = "av", <CallerFilePath> Optional here As String = "")
        Dim dir = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(here), "..", ".."))
        Using p = Process.Start(New ProcessStartInfo("mono", $"stubs/Servers/bin/Debug/net48/Servers.exe --event {endpoint} {[module]}") With {
                                .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to its end before WaitForExit, so a full pipe cannot stall
            ' the child process. Exit code 0 means the event was reported.
            p.StandardOutput.ReadToEnd() : p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub ClientMappingSave_CreatedCompanyIsListed_AndSameNameGivesTheErrorTheRetryMatches()
        ' A random eight-character suffix gives each run a new company name. The second create
        ' with the same details then meets the name-already-exists error.
        Dim details As New createCompany_CompanyDetails With {.type = 1, .name = "Mapped client " & Guid.NewGuid.ToString("N").Substring(0, 8),
            .licenseSubscription = New licenseSubscription With {.type = BridaTixLicenseType.MONTHLY}}
        Dim created = BridaTix_API.createCompany(Url, Key, details)
        Assert.Null(created.error)
        Dim listed = BridaTix_API.getCompaniesList(Url, Key, New getCompaniesList_Params)
        ' The new company must appear in the list with the id that the create returned and the
        ' same name.
        Assert.Contains(listed.result, Function(c) c.id = created.result AndAlso c.name = details.name)
        Assert.Contains("Name already exist", BridaTix_API.createCompany(Url, Key, details).error.data.details)
    End Sub

    <Fact>
    Public Sub QuarantineRestoreTask_MarksTheItemPendingRestore()
        ' Reporting a malware event quarantines a file, so the list below has at least one item
        ' with actionStatus "0".
        EndpointReports("NW-FRONTDESK")
        ' list queries again on each call, fetching up to 100 items from page 1 of Northwind's
        ' quarantine.
        Dim list = Function() CType(BridaTix_API.getQuarantineItemsList(Url, Key, New getQuarantineItemsList_Params With {
            .companyId = Northwind, .perPage = 100, .page = 1}), bridatix_API_Response_getQuarantineItemsList).result.items
        ' First throws if no item has status "0".
        Dim item = list().First(Function(i) i.actionStatus = "0")
        Dim task = CType(BridaTix_API.createRestoreQuarantineItemTask(Url, Key, New createRestoreQuarantineItemTask_Params With {
            .quarantineItemsIds = {item.id}}), bridatix_API_Response_createRestoreQuarantineItemTask)
        Assert.True(task.result)
        ' Re-reading the list after the restore task must show the same item with status "2".
        Assert.Equal("2", list().Single(Function(i) i.id = item.id).actionStatus)
    End Sub

    ''' <summary>The host database (stubs/db) with the plug-in's tables and the settings Plugin Settings saves for the stand-ins.</summary>
    Friend Shared Function ConfiguredHost() As ControlCenter.Host
        Dim h = ControlCenter.Host.FromConfig()
        Call New iPermissions().Initialize(h)
        Database.generateHash(h) ' the database agent's sync makes the key of the settings' encryption
        ' The settings are a flat array of name/value pairs walked with Step 2. At i = 0 the loop
        ' writes APIKEY with its encrypted value, at i = 2 APIACCESSURL, and so on.
        Dim settings = {"APIKEY", Functions.AesEncrypt(h, Key), "APIACCESSURL", Functions.AesEncrypt(h, Url), "APIVALIDATED", Functions.AesEncrypt(h, "True"),
                        "CallbackUrl", "https://ltweb.rmm.example:8443/Labtech/callback.aspx"}
        For i = 0 To settings.Length - 1 Step 2
            ' The insert updates the value when the name already exists, so running it again
            ' overwrites rather than fails. @v is bound once and used twice.
            h.ParameterizedNonQuery(New ParameterizedQuery With {.Query = "INSERT INTO plugin_ixrotix_gz_settings (name, value) VALUES (@n, @v) ON DUPLICATE KEY UPDATE value = @v",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@n", settings(i)), New QueryParameter("@v", settings(i + 1))}})
        Next
        Return h
    End Function

    <Fact>
    Public Sub PushedMalwareAndEdrEvents_ReachTheWebHost_AndLandInTheirHistories()
        Dim h = ConfiguredHost()
        Dim web As New WebHost(h, GetType(iPermissions).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
        ' The push URL uses the port that web.Start(0) returned. Only antivirus and new-incident
        ' events are subscribed.
        BridaTix_API.setPushEventSettings(Url, Key, New setPushEventSettings_Params With {
            .serviceSettings = New PushEventSettings_ServiceSettings With {.requireValidSslCertificate = True,
                .url = $"https://ltweb.rmm.example:{web.Start(0)}/Labtech/callback.aspx?PluginID=76456&PluginData=PushEvent"},
            .subscribeToEventTypes = New PushEventSettings_SubscribeToEventTypes With {.av = True, .newIncident = True}})
        Call New iPermissions().Initialize(h) ' the database agent's start gives the push service the token the callback checks
        ' latest returns one column from the newest row, by id, in the history table named by the
        ' suffix, for one endpoint. It returns Nothing when the endpoint has no rows.
        Dim latest = Function(history As String, column As String) h.ParameterizedScalarQuery(New ParameterizedQuery With {
            .Query = $"SELECT {column} FROM plugin_ixrotix_gz_history_{history} WHERE endpointId = '5f1a00000000000000000304' ORDER BY id DESC LIMIT 1"})
        ' reported notes the newest id, has the endpoint report an event, then polls up to 50
        ' times at 200 ms. Shared Equals compares the Object values even when either is Nothing.
        ' The function returns True once a newer row appears.
        Dim reported = Function(history As String, [module] As String)
                           Dim before = latest(history, "id")
                           EndpointReports("FL-LAPTOP07", [module])
                           For i = 1 To 50
                               If Not Equals(latest(history, "id"), before) Then Exit For
                               Threading.Thread.Sleep(200)
                           Next
                           Return Not Equals(latest(history, "id"), before)
                       End Function
        Assert.True(reported("malware", "av"))
        Assert.True(reported("edr", "new-incident"))
        Assert.Equal("7824", latest("edr", "processPID")) ' the incident's process id, not its path
    End Sub

    <Fact>
    Public Sub InstallParamsScriptFunction_SetsTheParametersOfAMappedComputer_AndFailsForTheDummyId()
        Dim h = ConfiguredHost(), plugin = GetType(iPermissions).Assembly, name = "Ixrotix BridaTix - get Install Params"
        Dim sql = Sub(q As String) h.ParameterizedNonQuery(New ParameterizedQuery With {.Query = q})
        ' The current UseRmmIntegration value is kept so the Finally block can restore it, but
        ' only if a row existed.
        Dim rmm = h.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = "SELECT value FROM plugin_ixrotix_gz_settings WHERE name = 'UseRmmIntegration'"})
        sql("REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES ('UseRmmIntegration', '0');" & ' the plug-in's own mapping tables
            $"REPLACE INTO plugin_ixrotix_gz_clientmapping (ClientID, GZCustomerID, createGroups, LastUpdated) VALUES (1, '{Northwind}', 0, NOW());" &
            "REPLACE INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, Workstations, Servers, MacOS, Linux, PackageID) VALUES (1, 1, 0, 0, 0, 0, '5f1a00000000000000000401')")
        Try
            ' The script function is run for computer id 1, whose client and location are mapped
            ' above.
            Dim result = ScriptFunctions.Run(h, plugin, name, {"1"})
            Assert.StartsWith("Success" & vbLf & "@ixrotixinstallparams@ = ", result)
            ' The value after the first " = " is taken, with the split limited to two parts so any
            ' later " = " stays in it. It is URL-decoded, Base64-decoded and read as UTF-8.
            Dim params = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Web.HttpUtility.UrlDecode(result.Split({" = "}, 2, StringSplitOptions.None)(1))))
            Assert.Contains("/Packages/5f1a00000000000000000401/", params) ' the package mapped to the computer's location
            ' An id with no computer makes the same function return exactly "Failed".
            Assert.Equal("Failed", ScriptFunctions.Run(h, plugin, name, {"-999"}))
        Finally
            sql("DELETE FROM plugin_ixrotix_gz_deployment WHERE ClientID = 1 AND LocationID = 1")
            If rmm IsNot Nothing Then h.ParameterizedNonQuery(New ParameterizedQuery With {.Query = "UPDATE plugin_ixrotix_gz_settings SET value = @v WHERE name = 'UseRmmIntegration'",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@v", CStr(rmm))}})
        End Try
    End Sub

    <Fact>
    Public Sub KeyWithoutQuarantineApi_GetsTheErrorTheQuarantineTabMatches()
        ' This key is one that the quarantine API refuses, so the error details carry the refusal
        ' text.
        Dim r = CType(BridaTix_API.getQuarantineItemsList(Url, "ixr0stublimited7d3e9a1c0b5f", New getQuarantineItemsList_Params With {
            .companyId = Northwind, .perPage = 1, .page = 1}), bridatix_API_Response_getQuarantineItemsList)
        Assert.Contains("API Key is not allowed to access the selected API", r.error.data.details)
    End Sub
End Class
