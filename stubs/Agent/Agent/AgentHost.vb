' Stand-in for the RMM host's remote agent on one computer: loads the agent plug-in's ISvcCommand and
' IGather classes (on Windows computers), runs the commands queued for its computer in the host's `commands` table (plug-in
' commands through the class with that CommandNumber; the host's own GetFile / RunShellCommand / 123
' itself), downloads files for EnqueueCommand and posts gathered data to the web host's gather endpoint.
Imports System.Collections.Specialized
Imports System.Net
Imports System.Reflection
Imports MySqlConnector

Public Class AgentHost
    Implements IServiceHost5

    Public ReadOnly Property ComputerID As Integer
    Public ReadOnly Property BasePath As String Implements IServiceHost5.BasePath
    Public ReadOnly Property Commands As New Dictionary(Of Integer, ISvcCommand)
    Public ReadOnly Property Gathers As New List(Of IGather)
    Private ReadOnly _cs, _server As String

    Public Sub New(computerId As Integer, connectionString As String, pluginPath As String, agentRoot As String, serverUrl As String)
        Me.ComputerID = computerId
        _cs = connectionString
        _server = serverUrl.TrimEnd("/"c)
        BasePath = Path.Combine(agentRoot, computerId.ToString())
        Directory.CreateDirectory(BasePath)
        ' the RMM tool run by this agent keeps this endpoint's state here
        Environment.SetEnvironmentVariable("EPSRMM_STATE", Path.Combine(BasePath, "epsrmm.state"))
        ' The host's agent loads .NET plug-ins only on Windows; macOS/Linux get shell commands from the server side.
        Dim os As String, types As Type() = {}
        Using cmd = Sql("SELECT OS, Name FROM computers WHERE ComputerID = @p0", computerId), cn = cmd.Connection, r = cmd.ExecuteReader()
            Dim found = r.Read()
            os = If(found, $"{r(0)}", "")
            Environment.SetEnvironmentVariable("COMPUTERNAME", If(found, $"{r(1)}", Nothing)) ' the machine name the tool registers its endpoint with
        End Using
        Try
            If os.Contains("Windows") Then types = Assembly.LoadFrom(pluginPath).GetTypes()
        Catch ex As ReflectionTypeLoadException
            types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
        End Try
        For Each t In types.Where(Function(x) x.IsClass AndAlso Not x.IsAbstract)
            If GetType(ISvcCommand).IsAssignableFrom(t) Then
                Dim c = CType(Activator.CreateInstance(t), ISvcCommand)
                c.Initialize(Me)
                Commands(c.CommandNumber) = c
            ElseIf GetType(IGather).IsAssignableFrom(t) Then
                Dim g = CType(Activator.CreateInstance(t), IGather)
                g.Initialize(Me)
                Gathers.Add(g)
            End If
        Next
        Log($"computer {computerId} ({os}): commands {String.Join(", ", Commands.Keys)}; gathers {String.Join(", ", Gathers.Select(Function(g) g.Name))}")
    End Sub

    Public Shared Sub Log(message As String)
        Console.WriteLine($"{Date.Now:HH:mm:ss} {message}")
    End Sub

    Private Function Sql(query As String, ParamArray values As Object()) As MySqlCommand
        Dim cn As New MySqlConnection(_cs)
        cn.Open()
        Dim cmd As New MySqlCommand(query, cn)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Private Function Exec(query As String, ParamArray values As Object()) As Integer
        Using cmd = Sql(query, values), cn = cmd.Connection
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The ids of the commands waiting for this computer, oldest first.</summary>
    Public Function PendingCommands() As List(Of Integer)
        Dim ids As New List(Of Integer)
        Using cmd = Sql("SELECT CmdID FROM commands WHERE ComputerID = @p0 AND Status = 0 ORDER BY CmdID", ComputerID), cn = cmd.Connection, r = cmd.ExecuteReader()
            While r.Read()
                ids.Add(r.GetInt32(0))
            End While
        End Using
        Return ids
    End Function

    ''' <summary>Checks in (the computer's LastContact, as the host's agent reports it) and runs its pending commands.</summary>
    Public Sub PollOnce()
        Exec("UPDATE computers SET LastContact = NOW() WHERE ComputerID = @p0", ComputerID)
        For Each id In PendingCommands()
            RunQueued(id)
        Next
    End Sub

    ''' <summary>Claims a pending command (Status 2), runs it and writes Output and Status 3 (done) or 4 (failed).</summary>
    Public Sub RunQueued(cmdId As Integer)
        If Exec("UPDATE commands SET Status = 2, DateUpdated = NOW() WHERE CmdID = @p0 AND Status = 0", cmdId) = 0 Then Return
        Dim command As Integer, parameters As String
        Using cmd = Sql("SELECT Command, Parameters FROM commands WHERE CmdID = @p0", cmdId), cn = cmd.Connection, r = cmd.ExecuteReader()
            r.Read()
            command = r.GetInt32(0)
            parameters = If(r.IsDBNull(1), "", r.GetString(1))
        End Using
        Log($"command {cmdId}: {command} {parameters}")
        Dim ok As Boolean, output As String
        Try
            output = Run(command, parameters, ok)
        Catch ex As Exception
            output = ex.Message
        End Try
        Exec("UPDATE commands SET Output = @p0, Status = @p1, DateUpdated = NOW() WHERE CmdID = @p2", output, If(ok, 3, 4), cmdId)
        Log($"command {cmdId}: {If(ok, "done", "failed")}: {output}")
    End Sub

    Private Function Run(command As Integer, parameters As String, ByRef ok As Boolean) As String
        If Commands.ContainsKey(command) Then
            Dim errorLevel As Integer = 1
            Dim output = Commands(command).ExecuteCommand(parameters, errorLevel)
            ok = errorLevel = 0
            Return output
        End If
        Select Case command
            Case HostCommand.RunShellCommand
                Return HostCommands.Shell(parameters, ok)
            Case HostCommand.GetFile
                Dim p = parameters.Split({"|"c}, 2)
                Dim target = HostCommands.LocalPath(p(1))
                If File.Exists(target) Then Return "File already exists: " & target
                HostCommands.Copy(ShareFile(p(0)), target)
                ok = True
                Return "File copied to " & target
            Case 123
                GatherSystemInfo()
                ok = True
                Return "System information sent."
        End Select
        Return $"Command {command} is not supported by this agent."
    End Function

    ''' <summary>A file of the host's share (config.LocalLTShare), relative to its Transfer folder.</summary>
    Private Function ShareFile(relative As String) As String
        Using cmd = Sql("SELECT LocalLTShare FROM config"), cn = cmd.Connection
            Return HostCommands.LocalPath(Path.Combine(cmd.ExecuteScalar().ToString(), "Transfer", relative))
        End Using
    End Function

    ''' <summary>The agent's queue: 10102 download a URL, 10101 a share file ("src|dst", "src|!dst" to overwrite), 8 create a folder, 123 system info.</summary>
    Public Sub EnqueueCommand(command As Integer, parameters As String) Implements IServiceHost4.EnqueueCommand
        Log($"queued {command} {parameters}")
        Threading.Tasks.Task.Run(
            Sub()
                Try
                    Select Case command
                        Case 10101, 10102
                            Dim p = parameters.Split({"|"c}, 2)
                            Dim target = HostCommands.LocalPath(p(1).TrimStart("!"c))
                            If File.Exists(target) AndAlso Not p(1).StartsWith("!") Then Return
                            If command = 10102 Then HostCommands.Download(p(0), target) Else HostCommands.Copy(ShareFile(p(0)), target)
                        Case CommandTypes.CREATEDIR
                            Directory.CreateDirectory(HostCommands.LocalPath(parameters))
                        Case 123
                            GatherSystemInfo()
                        Case Else
                            Log($"queued {command}: nothing to do here")
                            Return
                    End Select
                    Log($"queued {command}: done")
                Catch ex As Exception
                    Log($"queued {command}: {ex.Message}")
                End Try
            End Sub)
    End Sub

    ''' <summary>POSTs the values to the web host's gather endpoint and returns its reply.</summary>
    Private Function PostGather(data As NameValueCollection, configurationNumber As Integer) As String
        Using wc As New WebClient()
            Dim reply = wc.UploadValues($"{_server}/Labtech/gather.aspx?ComputerID={ComputerID}&ConfigurationNumber={configurationNumber}", "POST", data)
            Return Text.Encoding.UTF8.GetString(reply)
        End Using
    End Function

    Public Sub IGatherProcessSendData(data As NameValueCollection, configurationNumber As Integer) Implements IServiceHost5.IGatherProcessSendData
        Try
            Log($"sent {configurationNumber}: {PostGather(data, configurationNumber)}")
        Catch ex As Exception
            Log($"sending {configurationNumber} failed: {ex.Message}")
        End Try
    End Sub

    ''' <summary>The inventory pass: each IGather's data goes to the gather endpoint and the reply back to its ProcessReturn.
    ''' (Replies to IGatherProcessSendData are not handed back: iGather_SystemInfo.ProcessReturn sends its detect
    ''' result to its own number, whose reply would start it again without end.) A GatherData that throws (here at
    ''' wintrust) leaves the host's status collection to be sent as it stands.</summary>
    Public Sub GatherSystemInfo()
        For Each g In Gathers
            Try
                Dim status As New NameValueCollection()
                Try
                    status = g.GatherData(status)
                Catch ex As Exception
                    Log($"gather {g.Name}: {ex.Message}")
                End Try
                Dim reply = PostGather(status, g.ConfigurationNumber)
                Log($"gathered {g.ConfigurationNumber}: {reply}")
                g.ProcessReturn(reply)
            Catch ex As Exception
                Log($"gather {g.Name} failed: {ex.Message}")
            End Try
        Next
    End Sub
End Class
