' Stand-in for the vendor's RMM tool (epsrmm.exe / eps.rmm) on an endpoint. It keeps the endpoint's
' state in a file (EPSRMM_STATE, default <temp>/epsrmm.state: installed, features, company, group,
' hardware id, reboot needed, competitor products, pending challenge) and answers the switches the plug-ins use, with the
' output formats and exit codes they parse. "-runInstaller"/"-runSetupDownloader" take company and
' group from the installer XML (elements companyId, groupId) and the features from its <feature>
' elements (text or @name), unless -coreInstall is given; the installed agent then joins the console's inventory at the
' XML's registrationUrl, where each later run asks whether the console still holds it (one it deleted is uninstalled).
Imports System.Web.Script.Serialization

Public Module Tool
    Private Const Success = 0, AccessDenied = 5, InvalidParam = 87, UnknownProduct = 1605, BadArguments = 160
    Private Const AlreadyInstalled = 1638, PendingSystemRestart = 350 ' (Linux keeps the low 8 bits of an exit code)
    Private ReadOnly StatePath As String = If(Environment.GetEnvironmentVariable("EPSRMM_STATE"), Path.Combine(Path.GetTempPath(), "epsrmm.state"))
    Private ReadOnly State As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Function Main(args As String()) As Integer
        If File.Exists(StatePath) Then
            For Each l In File.ReadAllLines(StatePath).Where(Function(x) x.Contains("="))
                State(l.Substring(0, l.IndexOf("="c))) = l.Substring(l.IndexOf("="c) + 1)
            Next
        End If
        CheckRegistration()
        Dim o = Parse(args)
        Dim op = If(args.Length = 0, "", args(0).TrimStart("-"c).ToLowerInvariant())
        Dim code As Integer = Success
        Select Case op
            Case "detect" : Console.Write(DetectLine())
            Case "checkiflegacyversion"
                Console.Write(If(Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version < New Version(6, 1), 1, 0))
            Case "checkifrebootrequired" : Console.Write(If(S("reboot") = "1", 1, 0))
            Case "hascriticalissues" : Console.Write(String.Join("|", Issues()))
            Case "runinstaller", "runsetupdownloader" : code = Install(o, op)
            Case "getchallenge"
                If o(op).Count = 0 Then Return InvalidParam
                State("challenge") = Guid.NewGuid().ToString("N")
                State("challengeToken") = o(op)(0)
                Console.Write(State("challenge"))
            Case "editfeatures" : code = EditFeatures(o)
            Case "uninstall" : code = Uninstall(o)
            Case "competitorproductsremoval" : code = RemoveCompetitors(o)
            Case Else
                Console.Write("Unknown switch: " & String.Join(" ", args))
                Return InvalidParam
        End Select
        File.WriteAllLines(StatePath, State.Select(Function(kv) kv.Key & "=" & kv.Value))
        Return code
    End Function

    ''' <summary>Switches ("-name") with the values that follow each.</summary>
    Private Function Parse(args As String()) As Dictionary(Of String, List(Of String))
        Dim o As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Dim cur As List(Of String) = Nothing
        For Each a In args
            If a.Length > 1 AndAlso a(0) = "-"c AndAlso Char.IsLetter(a(1)) Then
                cur = New List(Of String) : o(a.Substring(1)) = cur
            ElseIf cur IsNot Nothing Then
                cur.Add(a)
            End If
        Next
        Return o
    End Function

    Private Function S(key As String) As String
        Dim v As String = Nothing
        Return If(State.TryGetValue(key, v), v, "")
    End Function

    Private Function Features() As List(Of String)
        Return S("features").Split({","c}, StringSplitOptions.RemoveEmptyEntries).ToList()
    End Function

    ''' <summary>0 not installed, 1 installed, 2 misconfigured (no company), 4 installed without features.</summary>
    Private Function InstallState() As Integer
        If S("installed") <> "1" Then Return 0
        If S("company") = "" Then Return 2
        Return If(Features().Count = 0, 4, 1)
    End Function

    Private Function DetectLine() As String
        Return String.Join("|", InstallState(), S("company"), S("group"), S("hardware"))
    End Function

    Private Function Issues() As List(Of String)
        Dim l As New List(Of String)
        If S("reboot") = "1" Then l.Add("RebootRequired")
        Select Case InstallState()
            Case 0 : l.Add("NotInstalled")
            Case 2 : l.Add("Misconfigured")
            Case 4 : l.Add("NoFeatures")
        End Select
        Return l
    End Function

    Private Function Install(o As Dictionary(Of String, List(Of String)), op As String) As Integer
        Dim kit = o(op).FirstOrDefault()
        Dim code As Integer = Success
        If String.IsNullOrEmpty(kit) OrElse Not (File.Exists(kit) OrElse Directory.Exists(kit)) Then
            code = InvalidParam
        ElseIf S("installed") = "1" Then
            code = AlreadyInstalled
        ElseIf S("reboot") = "1" Then
            code = PendingSystemRestart
        Else
            Dim xmlFiles = {If(o.ContainsKey("installerXml"), o("installerXml").FirstOrDefault(), Nothing), Path.Combine(kit, "installer.xml"),
                            Path.Combine(Path.GetDirectoryName(Path.GetFullPath(kit)), "installer.xml"), kit}
            Dim doc As XDocument = Nothing
            For Each f In xmlFiles.Where(Function(x) x IsNot Nothing AndAlso File.Exists(x))
                Try
                    doc = XDocument.Load(f) : Exit For
                Catch
                End Try
            Next
            Dim el = If(doc Is Nothing, New List(Of XElement), doc.Descendants().ToList())
            Dim text = Function(n As String) If(el.FirstOrDefault(Function(e) String.Equals(e.Name.LocalName, n, StringComparison.OrdinalIgnoreCase))?.Value, "").Trim()
            State("company") = text("companyId")
            State("group") = text("groupId")
            State("features") = If(o.ContainsKey("coreInstall"), "", String.Join(",", el.Where(Function(e) e.Name.LocalName.Equals("feature", StringComparison.OrdinalIgnoreCase)).
                                   Select(Function(e) If(e.Attribute("name")?.Value, e.Value).Trim()).Where(Function(f) f <> "")))
            If S("hardware") = "" Then State("hardware") = Guid.NewGuid().ToString("N").Substring(0, 24)
            State("installed") = "1"
            State("registration") = text("registrationUrl")
            If text("registrationUrl") <> "" Then Register(text("registrationUrl"))
        End If
        Console.Write(DetectLine())
        Return code
    End Function

    ''' <summary>The installed agent joins its company's inventory in the console (hardware id, group, name: state "name" or the machine's, COMPUTERNAME).</summary>
    Private Sub Register(url As String)
        Try
            Using wc As New Net.WebClient()
                wc.Headers("Content-Type") = "application/json"
                wc.UploadString(url, New JavaScriptSerializer().Serialize(New Dictionary(Of String, String) From {{"hardwareId", S("hardware")}, {"groupId", S("group")},
                    {"name", If(S("name") <> "", S("name"), If(Environment.GetEnvironmentVariable("COMPUTERNAME"), Environment.MachineName))}, {"os", Environment.OSVersion.VersionString}}))
            End Using
        Catch ex As Net.WebException ' the product is installed; it joins the console when it next reaches it (not here)
        End Try
    End Sub

    ''' <summary>The product leaves the endpoint; its hardware id stays.</summary>
    Private Sub RemoveProduct()
        For Each k In {"installed", "features", "company", "group", "registration"}
            State.Remove(k)
        Next
    End Sub

    ''' <summary>An endpoint whose console entry was deleted is uninstalled by the console: its registration URL answers 404 for the hardware id.</summary>
    Private Sub CheckRegistration()
        If S("installed") <> "1" OrElse S("registration") = "" Then Return
        Try
            Using wc As New Net.WebClient()
                wc.DownloadString(S("registration") & "/" & S("hardware"))
            End Using
        Catch ex As Net.WebException When TryCast(ex.Response, Net.HttpWebResponse)?.StatusCode = Net.HttpStatusCode.NotFound
            RemoveProduct()
        Catch ex As Net.WebException ' the console is not reached: the product stays as it is
        End Try
    End Sub

    ''' <summary>-authToken t -certificate c -executionTime time, after -getchallenge t: 0 when allowed, else the exit code.</summary>
    Private Function Authorize(o As Dictionary(Of String, List(Of String))) As Integer
        If {"authToken", "certificate", "executionTime"}.Any(Function(k) Not o.ContainsKey(k) OrElse o(k).FirstOrDefault() = "") Then Return BadArguments
        If S("installed") <> "1" Then Return UnknownProduct
        If S("challenge") = "" OrElse S("challengeToken") <> o("authToken")(0) Then Return AccessDenied
        State.Remove("challenge") : State.Remove("challengeToken")
        Return Success
    End Function

    ''' <summary>-editfeatures -set|-remove "f"… (authorized).</summary>
    Private Function EditFeatures(o As Dictionary(Of String, List(Of String))) As Integer
        Dim isSet = o.ContainsKey("set")
        Dim list = If(isSet, o("set"), If(o.ContainsKey("remove"), o("remove"), New List(Of String)))
        Dim code = If(list.Count = 0, BadArguments, Authorize(o))
        If code = Success Then State("features") = String.Join(",", If(isSet, list, Features().Where(Function(f) Not list.Contains(f, StringComparer.OrdinalIgnoreCase)).ToList()))
        Return code
    End Function

    ''' <summary>-uninstall (authorized): the product leaves the endpoint, its hardware id stays.</summary>
    Private Function Uninstall(o As Dictionary(Of String, List(Of String))) As Integer
        Dim code = Authorize(o)
        If code = Success Then
            RemoveProduct()
        End If
        Return code
    End Function

    ''' <summary>-competitorProductsRemoval (authorized): removes the endpoint's competitor products (state
    ''' "competitors", comma-separated names) and prints a JSON list of {Id, Name, Status}.</summary>
    Private Function RemoveCompetitors(o As Dictionary(Of String, List(Of String))) As Integer
        Dim code = Authorize(o)
        If code = Success Then
            Dim names = S("competitors").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Console.Write(New JavaScriptSerializer().Serialize(names.Select(Function(n, i) New Dictionary(Of String, String) From {
                {"Id", (i + 1).ToString()}, {"Name", n.Trim()}, {"Status", "Removed"}})))
            State.Remove("competitors")
        End If
        Return code
    End Function
End Module
