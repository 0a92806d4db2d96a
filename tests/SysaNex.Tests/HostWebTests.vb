Imports System.Net
Imports ControlCenter
Imports LabTech.Interfaces

' The web host and database agent of the host stand-in reaching the plug-in's classes
' (needs MariaDB, the server stand-ins and the certificate of stubs/Servers/setup.sh).
Public Class HostWebTests
    ''' <summary>
    ''' Each call starts a fresh WebHost over the plug-in's assembly, builds the URL from the
    ''' configured redirect host and the port that Start returns, posts the body form-encoded and
    ''' returns the response text.
    ''' </summary>
    Private Shared Function Post(target As String, body As String) As String
        Dim host = ControlCenter.Host.FromConfig()
        Dim web As New WebHost(host, GetType(iSync2).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
        ' RedirHostName may carry a port after a colon; only the host part is kept, so
        ' "server:8443" gives "server".
        Dim name = CStr(host.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = "SELECT RedirHostName FROM config"})).Split(":"c)(0)
        Using wc As New WebClient()
            wc.Headers("Content-Type") = "application/x-www-form-urlencoded"
            ' The port in the URL is whatever Start(0) returns, so the test never fixes one
            ' itself.
            Return wc.UploadString($"https://{name}:{web.Start(0)}{target}", body)
        End Using
    End Function

    <Fact>
    Public Sub CallbackPage_PluginId77454_AnswersPresence()
        ' The plug-in ID and its data travel in the query string; the body stays empty.
        Assert.Equal("Plugin presence is confirmed.", Post("/Labtech/callback.aspx?PluginID=77454&PluginData=none", ""))
    End Sub

    <Fact>
    Public Sub GatherEndpoint_LogResult_ReachesItsProcess()
        ' The configuration number in the query selects the process, and LOGRESULT comes as a form
        ' field in the body.
        Assert.Equal("OK", Post("/Labtech/gather.aspx?ComputerID=1&ConfigurationNumber=2008181732", "LOGRESULT=done"))
    End Sub

    <Fact>
    Public Sub DbAgent_InitializesAndSyncs_TheSyncClassesRecordTheirVersion()
        Dim h = ControlCenter.Host.FromConfig()
        Dim agent As New DbAgent(h, GetType(iSync2).Assembly)
        ' The DBAGENT row is removed first, so the version assertion below can only pass if this
        ' run's Start and Sync write it again.
        h.ParameterizedNonQuery(New ParameterizedQuery With {.Query = "DELETE FROM plugin_ixrotix_gz_settings WHERE name = 'DBAGENT'"})
        agent.Start(0)
        agent.Sync()
        ' Concat puts the iSync names before the iSync2 ones, which fixes the expected order.
        Assert.Equal({"IxrotixGZ-iSync", "IxrotixGZ-iSync2"}, agent.Syncs.Select(Function(s) s.Name).Concat(agent.Syncs2.Select(Function(s) s.Name)))
        Assert.Equal(GetType(iSync).Assembly.GetName().Version.ToString(),
                     h.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = "SELECT value FROM plugin_ixrotix_gz_settings WHERE name = 'DBAGENT'"}))
    End Sub
End Class
