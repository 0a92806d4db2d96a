' STAND-IN for the RMM host's web server: HTTPS on this machine at the port of config.RedirHostName.
'   /Labtech/callback.aspx?PluginID=N&PluginData=D -> the ICallbackProcessor2 whose CallbackProcessorNumber is N
'   /Labtech/gather.aspx?ComputerID=C&ConfigurationNumber=N (form body) -> the IGatherProcess whose ConfigurationNumber is N
' The plug-in gets System.Web's HttpRequest/HttpResponse built from the request; its returned string is the body.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Web
Imports System.Web.Hosting

Public Class WebHost
    Public ReadOnly Callbacks As New List(Of ICallbackProcessor2)
    Public ReadOnly Gathers As New List(Of IGatherProcess)
    Private ReadOnly _host As Host
    Private ReadOnly _cert As X509Certificate2
    Private _listener As TcpListener

    Public Sub New(host As Host, plugin As Assembly, certPath As String)
        _host = host
        _cert = New X509Certificate2(certPath, "")
        For Each c In Plugins.Create(Of ICallbackProcessor2)(plugin)
            If Init(c.Name, Sub() c.Initialize(host)) Then Callbacks.Add(c)
        Next
        For Each g In Plugins.Create(Of IGatherProcess)(plugin)
            If Init(g.Name, Sub() g.Initialize(host)) Then Gathers.Add(g)
        Next
    End Sub

    Private Shared Function Init(name As String, work As Action) As Boolean
        Try
            work()
            Return True
        Catch ex As Exception
            MainForm.Log(name, ex)
            Return False
        End Try
    End Function

    ''' <summary>The port of config.RedirHostName ("name:port"; 443 without one).</summary>
    Public Function ConfiguredPort() As Integer
        Dim name = CStr(_host.ParameterizedScalarQuery(New ParameterizedQuery With {.Query = "SELECT RedirHostName FROM config"}))
        Return If(name.Contains(":"), CInt(name.Split(":"c)(1)), 443)
    End Function

    ''' <summary>Listens on the loopback address (port 0 = any free port) and returns the port.</summary>
    Public Function Start(port As Integer) As Integer
        _listener = New TcpListener(IPAddress.Loopback, port)
        _listener.Start()
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Dim client = _listener.AcceptTcpClient()
                                              Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client))
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Return CType(_listener.LocalEndpoint, IPEndPoint).Port
    End Function

    ''' <summary>
    ''' Each connection carries one request only: the reply always says Connection: close and the
    ''' Finally closes the socket, whereas an HTTP/1.1 server normally keeps a connection open for
    ''' further requests.
    ''' </summary>
    Private Sub Serve(client As TcpClient)
        Try
            Using ssl As New SslStream(client.GetStream(), False)
                ssl.AuthenticateAsServer(_cert, False, System.Security.Authentication.SslProtocols.Tls12, False)
                Dim first = ReadLine(ssl)
                If String.IsNullOrEmpty(first) Then Return
                Dim headers As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
                Do
                    Dim line = ReadLine(ssl)
                    If String.IsNullOrEmpty(line) Then Exit Do
                    Dim c = line.IndexOf(":"c)
                    If c > 0 Then headers(line.Substring(0, c).Trim()) = line.Substring(c + 1).Trim()
                Loop
                If headers("Expect") = "100-continue" Then ssl.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf))
                ' The body is read by Content-Length only, so a chunked request without that
                ' header gets an empty body here, unlike in a full HTTP server, which decodes the
                ' chunks.
                Dim body(CInt(If(headers("Content-Length"), "0")) - 1) As Byte, got = 0
                While got < body.Length
                    Dim n = ssl.Read(body, got, body.Length - got)
                    If n <= 0 Then Exit While
                    got += n
                End While
                Dim parts = first.Split(" "c)
                Dim result = Handle(parts(0), parts(1), headers, body)
                Dim data = Encoding.UTF8.GetBytes(If(result.Item2, ""))
                System.Console.WriteLine("{0:u} {1} {2} -> {3}", Date.Now, parts(0), parts(1), result.Item1)
                ' Every code below 400 goes out with the phrase OK and every other with Error,
                ' instead of the standard phrase for the code (404 is sent as 404 Error).
                ssl.Write(Encoding.ASCII.GetBytes($"HTTP/1.1 {result.Item1} {If(result.Item1 < 400, "OK", "Error")}{vbCrLf}Content-Type: text/plain; charset=utf-8{vbCrLf}Content-Length: {data.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}"))
                ssl.Write(data)
                ssl.Flush()
            End Using
        Catch ex As Exception
            MainForm.Log("web host", ex)
        Finally
            client.Close()
        End Try
    End Sub

    Private Shared Function ReadLine(s As Stream) As String
        Dim sb As New StringBuilder
        Do
            Dim b = s.ReadByte()
            If b < 0 Then Return If(sb.Length = 0, Nothing, sb.ToString())
            If b = 10 Then Return sb.ToString().TrimEnd(ChrW(13))
            sb.Append(ChrW(b))
        Loop
    End Function

    ''' <summary>Runs one request through the page it names; returns the status code and the body.</summary>
    Public Function Handle(verb As String, target As String, headers As NameValueCollection, body As Byte()) As Tuple(Of Integer, String)
        Dim q = target.IndexOf("?"c)
        Dim path = If(q < 0, target, target.Substring(0, q)), query = If(q < 0, "", target.Substring(q + 1))
        Dim args = HttpUtility.ParseQueryString(query)
        Select Case path.ToLowerInvariant()
            Case "/labtech/callback.aspx"
                Dim processor = Callbacks.FirstOrDefault(Function(c) c.CallbackProcessorNumber.ToString() = args("PluginID"))
                If processor Is Nothing Then Return Tuple.Create(404, "Unknown PluginID")
                Dim context As New HttpContext(New WorkerRequest(path.TrimStart("/"c), query, verb, headers, body))
                Dim answer = processor.ProcessCallbackData2(args("PluginData"), context.Request, context.Response, _host)
                Return Tuple.Create(context.Response.StatusCode, answer)
            Case "/labtech/gather.aspx"
                Dim gather = Gathers.FirstOrDefault(Function(g) g.ConfigurationNumber.ToString() = args("ConfigurationNumber"))
                If gather Is Nothing Then Return Tuple.Create(404, "Unknown ConfigurationNumber")
                Dim internalUseOnly As Object = Nothing
                Return Tuple.Create(200, gather.ProcessGatheredData(CInt(args("ComputerID")), HttpUtility.ParseQueryString(Encoding.UTF8.GetString(body)), internalUseOnly))
        End Select
        Return Tuple.Create(404, "Not found")
    End Function

    ''' <summary>The request as System.Web reads it: verb, query, headers and the whole body.</summary>
    Private Class WorkerRequest
        Inherits SimpleWorkerRequest
        Private ReadOnly _verb As String, _headers As NameValueCollection, _body As Byte()

        Public Sub New(page As String, query As String, verb As String, headers As NameValueCollection, body As Byte())
            MyBase.New("/", AppDomain.CurrentDomain.BaseDirectory, page, query, New StringWriter())
            _verb = verb : _headers = headers : _body = body
        End Sub

        ''' <summary>
        ''' SimpleWorkerRequest alone reports every request as a GET with no headers or body; these
        ''' overrides pass on the verb, headers and body that Serve read.
        ''' </summary>
        Public Overrides Function GetHttpVerbName() As String
            Return _verb
        End Function

        Public Overrides Function GetKnownRequestHeader(index As Integer) As String
            Return _headers(GetKnownRequestHeaderName(index))
        End Function

        Public Overrides Function GetUnknownRequestHeader(name As String) As String
            Return _headers(name)
        End Function

        Public Overrides Function GetUnknownRequestHeaders() As String()()
            Return _headers.AllKeys.Where(Function(k) GetKnownRequestHeaderIndex(k) < 0).Select(Function(k) {k, _headers(k)}).ToArray()
        End Function

        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return _body
        End Function

        Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
            Return True
        End Function

        Public Overrides Function GetTotalEntityBodyLength() As Integer
            Return _body.Length
        End Function
    End Class
End Class
