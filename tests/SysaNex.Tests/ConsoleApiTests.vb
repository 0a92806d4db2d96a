Imports System.Diagnostics
Imports System.IO
Imports System.Runtime.CompilerServices

' The console API jobs through the plug-in's own client (BridaTix_API) against the server stand-ins that
' test.sh starts (stubs/Servers/start.sh; names and key as in the README).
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

    <Fact>
    Public Sub KeyWithoutQuarantineApi_GetsTheErrorTheQuarantineTabMatches()
        Dim r = CType(BridaTix_API.getQuarantineItemsList(Url, "ixr0stublimited7d3e9a1c0b5f", New getQuarantineItemsList_Params With {
            .companyId = Northwind, .perPage = 1, .page = 1}), bridatix_API_Response_getQuarantineItemsList)
        Assert.Contains("API Key is not allowed to access the selected API", r.error.data.details)
    End Sub
End Class
