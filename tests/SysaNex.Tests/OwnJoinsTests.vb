Imports System.Web.Script.Serialization

' Install job: the server part (SysaNex) serialises the install parameters, the agent part (PelnoVik) reads
' them back with its own class (same file compiled into both, over each part's own GZParams base).
Public Class OwnJoinsTests
    <Fact>
    Public Sub InstallParams_WrittenBySysaNex_AreReadByPelnoVik()
        Dim js As New JavaScriptSerializer()
        Dim sent As New SysaNex.GZInstallParams With {
            .DownloadURLRMMTool = "https://dl/epsrmm.exe", .AuthToken = "tok", .Certificate = "cert", .xmlURL = "https://dl/installer.xml",
            .downloadURLx64 = "https://dl/x64.exe", .RebootIfNeeded = "1", .downloadtimeoutMS = CUInt(90000),
            .useSetupDownloader = True, .automaticDeployment = True, .IsEndpointManagementRegistrationActive = True}

        Dim read = js.Deserialize(Of PelnoVik.GZInstallParams)(js.Serialize(sent))

        Assert.Equal({"https://dl/epsrmm.exe", "tok", "cert", "https://dl/installer.xml", "https://dl/x64.exe"},
                     {read.DownloadURLRMMTool, read.AuthToken, read.Certificate, read.xmlURL, read.downloadURLx64})
        Assert.Equal(1, read.RebootIfNeeded)
        Assert.Equal(90000UL, read.downloadtimeoutMS)
        Assert.True(read.useSetupDownloader AndAlso read.automaticDeployment AndAlso read.isEndpointManagementRegistrationActive)
    End Sub

    ' Scan job: the targets go to the console API as a JSON array.
    <Fact>
    Public Sub CreateScanTask_SendsTargetIdsAsArray()
        Using api As New RpcCapture("{""id"":""1"",""jsonrpc"":""2.0"",""result"":true}")
            SysaNex.BridaTix_API.createScanTask(api.Url, "key", New SysaNex.createScanTask_Params With {.targetIds = {"e1", "e2"}, .type = 1, .name = "scan"})

            Assert.Equal({"e1", "e2"}, api.Body("params")("targetIds").Select(Function(t) CStr(t)))
        End Using
    End Sub
End Class
