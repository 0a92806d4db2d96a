' Stand-in for the RMM host's remote agent program: `mono Agent.exe <computer id>` runs the agent for
' that computer (settings in Agent.exe.config): system information on start, then it polls its commands.
Imports System.Configuration

Public Module Program
    Public Sub Main(args As String())
        Dim id As Integer
        If args.Length = 0 OrElse Not Integer.TryParse(args(0), id) Then
            Console.Error.WriteLine("usage: mono Agent.exe <computer id>")
            Environment.Exit(2)
        End If
        Dim s = ConfigurationManager.AppSettings
        Dim plugin = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, s("PluginPath"))
        Dim host As New AgentHost(id, ConfigurationManager.ConnectionStrings("labtech").ConnectionString, plugin, s("AgentRoot"), s("ServerUrl"))
        Threading.Tasks.Task.Run(AddressOf host.GatherSystemInfo)
        Do
            Try
                host.PollOnce()
            Catch ex As Exception
                AgentHost.Log("poll failed: " & ex.Message)
            End Try
            Threading.Thread.Sleep(CInt(s("PollSeconds")) * 1000)
        Loop
    End Sub
End Module
