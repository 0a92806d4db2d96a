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

    ''' <summary>The stand-in's --event switch: the endpoint reports a malware event, which quarantines a file.</summary>
    Private Shared Sub EndpointReports(endpoint As String, <CallerFilePath> Optional here As String = "")
        Dim dir = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(here), "..", ".."))
        Using p = Process.Start(New ProcessStartInfo("mono", $"stubs/Servers/bin/Debug/net48/Servers.exe --event {endpoint} av") With {
                                .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True})
            p.StandardOutput.ReadToEnd() : p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub ClientMappingSave_CreatedCompanyIsListed_AndSameNameGivesTheErrorTheRetryMatches()
        Dim details As New createCompany_CompanyDetails With {.type = 1, .name = "Mapped client " & Guid.NewGuid.ToString("N").Substring(0, 8),
            .licenseSubscription = New licenseSubscription With {.type = BridaTixLicenseType.MONTHLY}}
        Dim created = BridaTix_API.createCompany(Url, Key, details)
        Assert.Null(created.error)
        Dim listed = BridaTix_API.getCompaniesList(Url, Key, New getCompaniesList_Params)
        Assert.Contains(listed.result, Function(c) c.id = created.result AndAlso c.name = details.name)
        Assert.Contains("Name already exist", BridaTix_API.createCompany(Url, Key, details).error.data.details)
    End Sub

    <Fact>
    Public Sub QuarantineRestoreTask_MarksTheItemPendingRestore()
        EndpointReports("NW-FRONTDESK")
        Dim list = Function() CType(BridaTix_API.getQuarantineItemsList(Url, Key, New getQuarantineItemsList_Params With {
            .companyId = Northwind, .perPage = 100, .page = 1}), bridatix_API_Response_getQuarantineItemsList).result.items
        Dim item = list().First(Function(i) i.actionStatus = "0")
        Dim task = CType(BridaTix_API.createRestoreQuarantineItemTask(Url, Key, New createRestoreQuarantineItemTask_Params With {
            .quarantineItemsIds = {item.id}}), bridatix_API_Response_createRestoreQuarantineItemTask)
        Assert.True(task.result)
        Assert.Equal("2", list().Single(Function(i) i.id = item.id).actionStatus)
    End Sub

    ''' <summary>The host database (stubs/db) with the plug-in's tables and the settings Plugin Settings saves for the stand-ins.</summary>
    Friend Shared Function ConfiguredHost() As ControlCenter.Host
        Dim h = ControlCenter.Host.FromConfig()
        Call New iPermissions().Initialize(h)
        Database.generateHash(h) ' the database agent's sync makes the key of the settings' encryption
        Dim settings = {"APIKEY", Functions.AesEncrypt(h, Key), "APIACCESSURL", Functions.AesEncrypt(h, Url), "APIVALIDATED", Functions.AesEncrypt(h, "True"),
                        "CallbackUrl", "https://ltweb.rmm.example:8443/Labtech/callback.aspx"}
        For i = 0 To settings.Length - 1 Step 2
            h.ParameterizedNonQuery(New ParameterizedQuery With {.Query = "INSERT INTO plugin_ixrotix_gz_settings (name, value) VALUES (@n, @v) ON DUPLICATE KEY UPDATE value = @v",
                .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@n", settings(i)), New QueryParameter("@v", settings(i + 1))}})
        Next
        Return h
    End Function

    <Fact>
    Public Sub PushedMalwareEvent_ReachesTheWebHost_AndLandsInTheHistory()
        Dim h = ConfiguredHost()
        Dim web As New WebHost(h, GetType(iPermissions).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
        BridaTix_API.setPushEventSettings(Url, Key, New setPushEventSettings_Params With {
            .serviceSettings = New PushEventSettings_ServiceSettings With {.requireValidSslCertificate = True,
                .url = $"https://ltweb.rmm.example:{web.Start(0)}/Labtech/callback.aspx?PluginID=76456&PluginData=PushEvent"},
            .subscribeToEventTypes = New PushEventSettings_SubscribeToEventTypes With {.av = True}})
        Call New iPermissions().Initialize(h) ' the database agent's start gives the push service the token the callback checks
        Dim count = Function() CInt(h.ParameterizedScalarQuery(New ParameterizedQuery With {
            .Query = "SELECT COUNT(*) FROM plugin_ixrotix_gz_history_malware WHERE endpointId = '5f1a00000000000000000304'"}))
        Dim before = count()
        EndpointReports("FL-LAPTOP07")
        For i = 1 To 50
            If count() > before Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Equal(before + 1, count())
    End Sub

    <Fact>
    Public Sub KeyWithoutQuarantineApi_GetsTheErrorTheQuarantineTabMatches()
        Dim r = CType(BridaTix_API.getQuarantineItemsList(Url, "ixr0stublimited7d3e9a1c0b5f", New getQuarantineItemsList_Params With {
            .companyId = Northwind, .perPage = 1, .page = 1}), bridatix_API_Response_getQuarantineItemsList)
        Assert.Contains("API Key is not allowed to access the selected API", r.error.data.details)
    End Sub
End Class
