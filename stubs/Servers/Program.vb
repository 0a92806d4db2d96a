' Stand-in of the outside HTTPS servers the plug-ins call, one listener on 127.0.0.1:443 (TcpListener + SslStream)
' telling them apart by the Host header: the console JSON-RPC API (ConsoleApi), the authorization service
' (AuthService), the PSA relay (PsaRelay), the download server and the cloud installer host (Downloads). Run with mono:
'   Servers.exe [--data seed.json] [--state <file>] [--cert server.pfx] [--port 443] [--tool-dir <RMM tool stand-in build>]
' Their state outlives a restart, as a real service's does: written to the state file (default state.json beside
' Servers.exe) after each request and read back on start; without that file they start from seed.json.
'   Servers.exe --event <endpoint id|name|hardware id> <module> [field=value ...]   (an endpoint reports an event)
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Public Class HttpRequest
    Public Method, Path, Query, Host, Body As String
    Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Function Header(name As String) As String
        Dim v As String = Nothing
        Return If(Headers.TryGetValue(name, v), v, Nothing)
    End Function
End Class

Public Class HttpResponse
    Public Status As Integer = 200
    Public ContentType As String = "application/json"
    Public Data As Byte()
    Public Sub New(status As Integer, body As String, Optional contentType As String = "application/json")
        Me.New(status, Encoding.UTF8.GetBytes(body), contentType)
    End Sub
    Public Sub New(status As Integer, data As Byte(), contentType As String)
        Me.Status = status : Me.Data = data : Me.ContentType = contentType
    End Sub
End Class

Module Program
    ReadOnly Routes As New Dictionary(Of String, Func(Of HttpRequest, HttpResponse))(StringComparer.OrdinalIgnoreCase)
    Const ApiHost As String = "bridatix-api.rmm.example"
    Dim stateFile As String

    Function Arg(args As String(), name As String, def As String) As String
        Dim i = Array.IndexOf(args, name)
        Return If(i >= 0 AndAlso i + 1 < args.Length, args(i + 1), def)
    End Function

    Function Main(args As String()) As Integer
        Dim baseDir = AppDomain.CurrentDomain.BaseDirectory
        Dim port = CInt(Arg(args, "--port", "443"))
        If args.Length >= 3 AndAlso args(0) = "--event" Then Return SendEvent(args, port)

        ConsoleApi.Load(Arg(args, "--data", Path.Combine(baseDir, "seed.json")))
        Routes(ApiHost) = AddressOf ConsoleApi.Handle
        Routes(ClientApi.HostName) = ClientApi.Start(args)
        stateFile = Arg(args, "--state", Path.Combine(baseDir, "state.json"))
        If File.Exists(stateFile) Then LoadState(JObject.Parse(File.ReadAllText(stateFile)))
        Dim cert As New X509Certificate2(Arg(args, "--cert", "/etc/ixrotix-stubs/server.pfx"), "")
        AuthService.Signer = CType(cert.PrivateKey, Security.Cryptography.RSA)
        For Each h In {"authorization-service.rmm.example", "authorization-service.vendor.example", "authorization-service.rmm.ixrotix.com"}
            Routes(h) = AddressOf AuthService.Handle
        Next
        Downloads.ToolDir = Arg(args, "--tool-dir", Path.Combine(baseDir, "../../../../Agent/EpsRmm/bin/Debug/net48"))
        Routes("cwpsa.rmm.example") = AddressOf PsaRelay.Handle
        Routes("download.ixrotix.com") = AddressOf Downloads.Handle
        Routes("download.vendor.example") = AddressOf Downloads.Handle
        Routes("install.cloud.vendor.example") = AddressOf Downloads.Installer
        Routes("install-ecs.cloud.vendor.example") = AddressOf Downloads.Installer
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"Servers listening on 127.0.0.1:{port} for {String.Join(", ", Routes.Keys)}")
        Do
            Dim client = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client, cert))
        Loop
    End Function

    Sub Serve(client As TcpClient, cert As X509Certificate2)
        Try
            Using ssl As New SslStream(client.GetStream(), False)
                ssl.AuthenticateAsServer(cert, False, Security.Authentication.SslProtocols.Tls12, False)
                Dim req = ReadRequest(ssl)
                If req Is Nothing Then Return
                Dim handler As Func(Of HttpRequest, HttpResponse) = Nothing
                Dim resp As HttpResponse
                Try
                    resp = If(Routes.TryGetValue(req.Host, handler), handler(req), New HttpResponse(404, "Unknown host", "text/plain"))
                Catch ex As Exception
                    resp = New HttpResponse(500, ex.ToString, "text/plain")
                End Try
                Console.WriteLine($"{req.Method} https://{req.Host}{req.Path} -> {resp.Status}")
                SaveState()
                Dim body = resp.Data
                Dim head = $"HTTP/1.1 {resp.Status} {If(resp.Status < 400, "OK", "Error")}{vbCrLf}Content-Type: {resp.ContentType}{vbCrLf}" &
                           $"Content-Length: {body.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}"
                ssl.Write(Encoding.ASCII.GetBytes(head))
                ssl.Write(body)
                ssl.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine("connection: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Sub SaveState()
        SyncLock ConsoleApi.Gate
            Dim o As New JObject From {{"console", ConsoleApi.S.DeepClone()}, {"client", JObject.FromObject(ClientApi.Tenants)}, {"lastId", ClientApi.lastId},
                {"auth", New JArray(AuthService.Tenants.Select(Function(t) t.DeepClone()))}, {"psa", New JArray(PsaRelay.Registrations.Select(Function(r) r.DeepClone()))}}
            File.WriteAllText(stateFile & ".part", o.ToString(Newtonsoft.Json.Formatting.None))
            If File.Exists(stateFile) Then File.Delete(stateFile)
            File.Move(stateFile & ".part", stateFile)
        End SyncLock
    End Sub

    Sub LoadState(o As JObject)
        ConsoleApi.S = CType(o("console"), JObject)
        For Each p In CType(o("client"), JObject).Properties
            ClientApi.Tenants(p.Name) = CType(p.Value.DeepClone(), JObject)
        Next
        ClientApi.lastId = CInt(o("lastId"))
        AuthService.Tenants.AddRange(o("auth").Select(Function(t) CType(t.DeepClone(), JObject)))
        PsaRelay.Registrations.AddRange(o("psa").Select(Function(r) CType(r.DeepClone(), JObject)))
    End Sub

    Function ReadLine(s As Stream) As String
        Dim sb As New StringBuilder
        Do
            Dim b = s.ReadByte()
            If b < 0 Then Return If(sb.Length = 0, Nothing, sb.ToString)
            If b = 10 Then Return sb.ToString.TrimEnd(ChrW(13))
            sb.Append(ChrW(b))
        Loop
    End Function

    Function ReadRequest(s As Stream) As HttpRequest
        Dim first = ReadLine(s)
        If String.IsNullOrEmpty(first) Then Return Nothing
        ' A request line without a space makes parts(1) throw; the outer handler in Serve then
        ' closes the connection with no response, where a standard HTTP server would answer 400.
        Dim parts = first.Split(" "c)
        Dim req As New HttpRequest With {.Method = parts(0)}
        Dim target = parts(1), q = target.IndexOf("?"c)
        req.Path = If(q >= 0, target.Substring(0, q), target)
        req.Query = If(q >= 0, target.Substring(q + 1), "")
        Do
            Dim line = ReadLine(s)
            If String.IsNullOrEmpty(line) Then Exit Do
            Dim c = line.IndexOf(":"c)
            If c > 0 Then req.Headers(line.Substring(0, c).Trim) = line.Substring(c + 1).Trim
        Loop
        req.Host = If(req.Header("Host"), "").Split(":"c)(0)
        If req.Header("Expect") = "100-continue" Then s.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
        ' Only a Content-Length body is read, so a chunked request body arrives here as an empty
        ' string, unlike a standard HTTP/1.1 server, which decodes chunked transfer encoding.
        Dim buf(CInt(If(req.Header("Content-Length"), "0")) - 1) As Byte, got = 0
        While got < buf.Length
            Dim n = s.Read(buf, got, buf.Length - got)
            If n <= 0 Then Exit While
            got += n
        End While
        req.Body = Encoding.UTF8.GetString(buf, 0, got)
        Return req
    End Function

    ''' <summary>Client side of --event: hands the event to the running stand-in, authenticated with the first API key of the data file.</summary>
    Function SendEvent(args As String(), port As Integer) As Integer
        Dim seed = JObject.Parse(File.ReadAllText(Arg(args, "--data", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json"))))
        Dim fields As New JObject
        For Each kv In args.Skip(3).TakeWhile(Function(a) Not a.StartsWith("--"))
            Dim i = kv.IndexOf("="c)
            If i > 0 Then fields(kv.Substring(0, i)) = ConsoleApi.Typed(kv.Substring(i + 1))
        Next
        Dim body As New JObject From {{"endpoint", args(1)}, {"module", args(2)}, {"fields", fields}}
        Return PostSwitch($"https://{ApiHost}:{port}/stub/events", seed("apiKeys")(0)("key").ToString, body.ToString)
    End Function

    ''' <summary>A command-line switch's request to the running stand-in (Basic auth with the API key); prints the answer.</summary>
    Function PostSwitch(url As String, apiKey As String, body As String) As Integer
        Using wc As New WebClient()
            wc.Headers("Authorization") = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(apiKey & ":"))
            wc.Headers("Content-Type") = "application/json"
            Try
                Console.WriteLine(wc.UploadString(url, body))
                Return 0
            Catch ex As WebException
                Dim r = TryCast(ex.Response, HttpWebResponse)
                Console.Error.WriteLine(If(r Is Nothing, ex.Message, New StreamReader(r.GetResponseStream).ReadToEnd))
                Return 1
            End Try
        End Using
    End Function
End Module
