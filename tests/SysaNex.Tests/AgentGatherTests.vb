Imports System.IO
Imports LabTech.Interfaces

' iGather_SystemInfo on the agent stand-in reports the RMM tool's state through the host's web host to
' iGatherProcess_SystemInfo (needs MariaDB and the certificate of stubs/Servers/setup.sh).
Public Class AgentGatherTests
    ''' <summary>
    ''' One host is built from the test configuration and shared by the query helper and the test.
    ''' </summary>
    Private Shared ReadOnly H As ControlCenter.Host = ControlCenter.Host.FromConfig()

    Private Shared Function Q(sql As String, ParamArray values As Object()) As Object
        Return H.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = sql,
            .Parameters = values.Select(Function(v, i) CType(New QueryParameter("@p" & i, v), IQueryParameter)).ToList()})
    End Function

    <Fact>
    Public Sub GatherSystemInfo_InstalledTool_ItsStateIsStoredForTheComputer()
        Const Computer = 2
        ' The plug-in's tables must exist before the queries below read or replace rows in them.
        SysaNex.Database.BuildDatabaseTables(H)
        ' The current UseEndpointManagement value is kept so that the Finally block can put it
        ' back after this test forces it to '0'.
        Dim em = Q("SELECT value FROM plugin_ixrotix_gz_settings WHERE name = 'UseEndpointManagement'")
        Q("REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES ('UseEndpointManagement', '0')")
        ' The computer's row starts with installState 0 and an endpoint id but no company, group
        ' or hardware. The final assertion can then show which columns the gather filled in and
        ' that endpointId was kept.
        Q("REPLACE INTO plugin_ixrotix_gz_computers (computerId, installState, endpointId) VALUES (@p0, 0, 'ep-srv01')", Computer)
        Try
            ' The web host serves the plug-in assembly with the configured certificate, and the
            ' agent reports to it.
            Dim web As New ControlCenter.WebHost(H, GetType(SysaNex.iSync2).Assembly, ControlCenter.Host.Settings().AppSettings.Settings("Certificate").Value)
            ' RedirHostName may include a port. Only the part before the first ':' is kept, and
            ' the port returned by web.Start(0) is put in the URL instead.
            Dim name = CStr(Q("SELECT RedirHostName FROM config")).Split(":"c)(0)
            Dim dir = AppDomain.CurrentDomain.BaseDirectory
            ' The agent host type is loaded from Agent.exe by reflection. It is built from the
            ' computer id, the connection string, the plug-in assembly's path, a temp working
            ' folder and the web host's URL. Because agent is typed as Object, BasePath and
            ' GatherSystemInfo are bound late, which needs Option Strict Off.
            Dim agent = Activator.CreateInstance(Reflection.Assembly.LoadFrom(Path.Combine(dir, "Agent.exe")).GetType("Agent.AgentHost"),
                Computer, H.ConnectionString, GetType(PelnoVik.iPlugin).Assembly.Location, Path.Combine(Path.GetTempPath(), "agent-gather"), $"https://{name}:{web.Start(0)}")
            Directory.CreateDirectory(Path.Combine(agent.BasePath, "packages", "BridaTix"))
            File.Copy(Path.Combine(dir, "epsrmm.exe"), Path.Combine(agent.BasePath, "packages", "BridaTix", "epsrmm.exe"), True)
            ' The lines of the state file are what the gather is expected to report. installed=1
            ' and the company, group and hardware values reappear in the row.
            File.WriteAllLines(Path.Combine(agent.BasePath, "epsrmm.state"), {"installed=1", "company=gz-northwind", "group=grp-srv", "hardware=HW-SRV01", "features=Firewall"})

            agent.GatherSystemInfo()
            ' CONCAT_WS joins the five columns with single spaces. The hardware id written as
            ' HW-SRV01 is expected back in lower case, and the seeded endpoint id is unchanged.
            Assert.Equal("1 gz-northwind grp-srv hw-srv01 ep-srv01", Q("SELECT CONCAT_WS(' ', installState, customerId, groupId, hardwareId, endpointId) FROM plugin_ixrotix_gz_computers WHERE computerId = @p0", Computer))
        Finally
            ' The setting saved at the start is restored and the seeded computer row is removed,
            ' whether or not the assertion passed.
            Q("UPDATE plugin_ixrotix_gz_settings SET value = @p0 WHERE name = 'UseEndpointManagement'", em)
            Q("DELETE FROM plugin_ixrotix_gz_computers WHERE computerId = @p0", Computer)
        End Try
    End Sub
End Class
