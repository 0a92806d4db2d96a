Imports System.Web.Script.Serialization

' Install job: the server part (001) serialises the install parameters, the agent part (002) reads
' them back with its own class (same file compiled into both, over each part's own GZParams base).
Partial Public Class OwnJoinsTests
    <Fact>
    Public Sub InstallParams_WrittenBy001_AreReadBy002()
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
End Class
