Imports System.IO
Imports System.Web
Imports MySqlConnector

' The agent stand-in (stubs/Agent) against the host database of stubs/db/start.sh. Run apart from the
' other tests: some register the product in Mono's registry, which the command below reads.
<CollectionDefinition("agent host", DisableParallelization:=True)>
Public Class AgentHostCollection
End Class

<Collection("agent host")>
Public Class AgentHostTests
    Private Const Db = "Server=localhost;Port=3306;Database=labtech;User ID=labtech;Password=labtech;SslMode=None"

    <Fact>
    Public Sub QueuedRemoveFeaturesCommandRunsThroughThePluginClassAndItsOutputIsWrittenBack()
        Dim agent As New Agent.AgentHost(4, Db, GetType(PelnoVik.iPlugin).Assembly.Location, Path.Combine(Path.GetTempPath(), "agenthost-tests"), "https://ltweb.rmm.example:8443")
        Dim json = "{""Features"":[""Firewall""],""AuthToken"":""t"",""Certificate"":""c"",""DownloadURLRMMTool"":""https://download.vendor.example/SMB/RMM/Tools/Win/1.0/x64/eps.rmm.exe""}"
        Dim id As Integer
        Using cn As New MySqlConnection(Db), cmd As New MySqlCommand("INSERT INTO commands (ComputerID, Command, Parameters, Status) VALUES (4, 1073, @p, 0)", cn)
            cn.Open()
            cmd.Parameters.AddWithValue("@p", HttpUtility.UrlEncode(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(json))))
            cmd.ExecuteNonQuery()
            id = CInt(cmd.LastInsertedId)
            Assert.Contains(id, agent.PendingCommands())
            agent.RunQueued(id)
            cmd.CommandText = "SELECT CONCAT(Status, ' ', Output) FROM commands WHERE CmdID = " & id
            ' Windows keeps the product's uninstall entry in the registry; on this machine there is none.
            Assert.Equal("4 Ixrotix agent is not installed.", cmd.ExecuteScalar())
        End Using
    End Sub
End Class
