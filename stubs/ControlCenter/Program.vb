' STAND-IN for the RMM host program's start-up: reads its settings and loads the plug-in, then runs it
' where the host does: database agent, web server and console window.
'   ControlCenter.exe                                 everything, with the console window
'   ControlCenter.exe --sync                          one database-agent run (Initialize, Syncronize), no window
'   ControlCenter.exe --function <name> <computer id> [p2 p3 p4]   runs a script function, prints its result
Public Module Program
    <STAThread>
    Public Sub Main(args As String())
        Dim host = ControlCenter.Host.FromConfig()
        Dim settings = ControlCenter.Host.Settings().AppSettings.Settings
        Dim plugin = Plugins.Load(settings("PluginPath").Value)
        host.LoadControlCommands(Plugins.Load(settings("AgentPluginPath").Value))
        If args.Length >= 2 AndAlso args(0) = "--function" Then
            System.Console.WriteLine(ScriptFunctions.Run(host, plugin, args(1), args.Skip(2).ToArray()))
            Return
        End If
        Dim agent As New DbAgent(host, plugin)
        If args.Contains("--sync") Then
            agent.Start(0)
            agent.Sync()
            Return
        End If
        Threading.ThreadPool.QueueUserWorkItem(Sub() agent.Start(CInt(settings("SyncMinutes").Value)))
        Try
            Dim web As New WebHost(host, plugin, settings("Certificate").Value)
            DbAgent.Log("web host listening on port " & web.Start(web.ConfiguredPort()))
        Catch ex As Exception
            MainForm.Log("web host", ex)
        End Try
        Application.EnableVisualStyles()
        Application.Run(New MainForm(host, plugin) With {.DbAgent = agent})
    End Sub
End Module
