Imports System.Net
Imports ControlCenter
Imports LabTech.Interfaces

' The web host and script-function runner of the host stand-in reaching the plug-in's classes (needs MariaDB
' and the certificate of stubs/Servers/setup.sh).
Public Class HostWebTests
    Private Shared Function Post(target As String, body As String) As String
        Dim host = ControlCenter.Host.FromConfig()
        Dim web As New WebHost(host, GetType(iSync2).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
        Dim name = CStr(host.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = "SELECT RedirHostName FROM config"})).Split(":"c)(0)
        Using wc As New WebClient()
            wc.Headers("Content-Type") = "application/x-www-form-urlencoded"
            Return wc.UploadString($"https://{name}:{web.Start(0)}{target}", body)
        End Using
    End Function

    <Fact>
    Public Sub CallbackPage_PluginId77454_AnswersPresence()
        Assert.Equal("Plugin presence is confirmed.", Post("/Labtech/callback.aspx?PluginID=77454&PluginData=none", ""))
    End Sub

    <Fact>
    Public Sub GatherEndpoint_LogResult_ReachesItsProcess()
        Assert.Equal("OK", Post("/Labtech/gather.aspx?ComputerID=1&ConfigurationNumber=2008181732", "LOGRESULT=done"))
    End Sub
End Class
