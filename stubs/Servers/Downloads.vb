' Stand-in of the vendor download server (version files, the RMM tool stand-in built by stubs/Agent, placeholder
' installer kits), and of the cloud installer host that the console API's installation links point to (the
' package's installer XML, kits that carry it, and the registration of the agents installed from them).
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Module Downloads
    Public ToolDir As String

    Function Served(name As String, data As Byte()) As HttpResponse
        Return New HttpResponse(200, data, If(name.EndsWith(".dat") OrElse name.EndsWith(".xml"), "text/plain", "application/octet-stream"))
    End Function

    Function Placeholder(name As String) As Byte()
        Return Encoding.ASCII.GetBytes($"Placeholder of the installer kit {name} (download stand-in)." & vbLf)
    End Function

    Function Handle(req As HttpRequest) As HttpResponse
        Dim m = Regex.Match(req.Path, "^/SMB/RMM/Tools/(Win|macOS|Linux)/(?:(latest\.dat)|([^/]+)/(Win32/eps\.rmm\.exe|x64/eps\.rmm\.exe|eps\.rmm))$")
        If m.Success AndAlso IO.File.Exists(IO.Path.Combine(ToolDir, "epsrmm.exe")) Then
            Dim exe = IO.Path.Combine(ToolDir, "epsrmm.exe")
            Dim version = FileVersionInfo.GetVersionInfo(exe).FileVersion
            If m.Groups(2).Success Then Return Served("latest.dat", Encoding.ASCII.GetBytes(version))
            If m.Groups(3).Value = version AndAlso (m.Groups(1).Value = "Win") = m.Groups(4).Value.EndsWith(".exe") Then
                Return Served(m.Groups(4).Value, IO.File.ReadAllBytes(If(m.Groups(1).Value = "Win", exe, IO.Path.Combine(ToolDir, "eps.rmm"))))
            End If
        End If
        Dim kits = ConsoleApi.S("downloads")
        m = Regex.Match(req.Path, "^/SMB/Hydra/release/bst_win/(?:(latest\.dat)|([^/]+)/fullKit/(win32/epskit_x86\.exe|x64/epskit_x64\.exe))$")
        If m.Success AndAlso m.Groups(1).Success Then Return Served("latest.dat", Encoding.ASCII.GetBytes($"{kits("kitReleased")} {kits("kitVersion")}"))
        If m.Success AndAlso m.Groups(2).Value = CStr(kits("kitVersion")) Then Return Served(m.Groups(3).Value, Placeholder(m.Groups(3).Value))
        Return New HttpResponse(404, "Not found", "text/plain")
    End Function

    ''' <summary>/Packages/{package id}/…: installer.xml, the setup downloader, and the macOS/Linux kits (which carry the installer XML).</summary>
    Function Installer(req As HttpRequest) As HttpResponse
        Dim m = Regex.Match(req.Path, "^/Packages/([0-9a-f]+)/(.+)$")
        If req.Method = "GET" AndAlso m.Success AndAlso m.Groups(2).Value.StartsWith("endpoints/") Then ' an installed agent asks whether the console still holds it
            SyncLock ConsoleApi.Gate
                Dim hw = m.Groups(2).Value.Substring(10)
                Dim known = ConsoleApi.S("endpoints").Any(Function(e) String.Equals(CStr(e("hardwareId")), hw, StringComparison.OrdinalIgnoreCase))
                Return New HttpResponse(If(known, 200, 404), If(known, "Enrolled", "Not found"), "text/plain")
            End SyncLock
        End If
        Dim xml As String = Nothing
        If m.Success Then
            SyncLock ConsoleApi.Gate
                Dim pkg = ConsoleApi.Find("packages", m.Groups(1).Value)
                If pkg IsNot Nothing Then xml = InstallerXml(pkg)
            End SyncLock
        End If
        If xml Is Nothing Then Return New HttpResponse(404, "Not found", "text/plain")
        Dim name = m.Groups(2).Value
        If req.Method = "POST" AndAlso name = "endpoints" Then Return Enrolled(m.Groups(1).Value, JObject.Parse(req.Body))
        Select Case True
            ' Any name ending in .dmg gets the plain installer XML as text/plain, not a disk
            ' image.
            Case name = "installer.xml", name.EndsWith(".dmg") : Return Served("installer.xml", Encoding.UTF8.GetBytes(xml))
            Case name = "setup_downloader.tar" : Return Served(name, Tar("installer", Encoding.UTF8.GetBytes(xml)))
            ' A setupdownloader_ file comes back as a one-line ASCII placeholder, not a runnable
            ' downloader, and it does not carry the installer XML.
            Case name.StartsWith("setupdownloader_") : Return Served(name, Placeholder(name))
        End Select
        Return New HttpResponse(404, "Not found", "text/plain")
    End Function

    ''' <summary>An agent installed from the package (its registration URL) joins the console's inventory as "--event <hardware id> install" does: hardwareId, name, groupId, os.</summary>
    Function Enrolled(packageId As String, b As JObject) As HttpResponse
        SyncLock ConsoleApi.Gate
            Dim company = CStr(ConsoleApi.Find("packages", packageId)("companyId"))
            Dim key = CType(ConsoleApi.S("apiKeys").FirstOrDefault(Function(k) ConsoleApi.IsUnder(company, CStr(k("companyId")))), JObject)
            Dim ev = ConsoleApi.Report(New JObject From {{"endpoint", b("hardwareId")}, {"module", "install"}, {"fields", ConsoleApi.Pick(b, "name", "groupId", "os")}}, key)
            Return New HttpResponse(200, ev.ToString(Newtonsoft.Json.Formatting.None))
        End SyncLock
    End Function

    ''' <summary>The package's company and group, its modules as features, and the options the agent edits.</summary>
    Function InstallerXml(pkg As JObject) As String
        Dim companyId = CStr(pkg("companyId"))
        Dim groupId = ConsoleApi.Str(pkg("settings"), "customGroupId")
        If String.IsNullOrEmpty(groupId) Then groupId = ConsoleApi.Str(ConsoleApi.Children("groups", companyId).FirstOrDefault(), "id")
        Dim removeCompetitors = ConsoleApi.Str(pkg("settings"), "removeCompetitors") <> "0"
        Dim features = If(TryCast(pkg("modules"), JObject), New JObject).Properties.Where(Function(p) p.Value.Type = JTokenType.Integer AndAlso CInt(p.Value) = 1)
        Dim opt = Function(n As String, var As String, v As Integer) New XElement(n, New XAttribute("var", var), v)
        Return New XElement("config",
            New XElement("packageName", CStr(pkg("packageName"))), New XElement("companyId", companyId), New XElement("groupId", groupId),
            New XElement("registrationUrl", $"https://install.cloud.vendor.example/Packages/{pkg("id")}/endpoints"),
            opt("forceResumeAfterReboot", "ForceResumeAfterReboot", 0), opt("rebootIfNeeded", "RebootIfNeeded", 0),
            opt("skipRemOtherProducts", "SkipCompetitors", If(removeCompetitors, 0, 1)), opt("keepsettings", "KeepSettings", 1),
            New XElement("competitorRemoval", New XElement("execute", New XAttribute("mode", If(removeCompetitors, "always", "never")))),
            New XElement("features", features.Select(Function(f) New XElement("feature", New XAttribute("name", f.Name))))).ToString()
    End Function

    ''' <summary>A ustar archive holding one file.</summary>
    Function Tar(name As String, data As Byte()) As Byte()
        Dim h(511) As Byte
        Dim put = Sub(text As String, at As Integer) Encoding.ASCII.GetBytes(text).CopyTo(h, at)
        put(name, 0) : put("0000644", 100) : put("0000000", 108) : put("0000000", 116)
        put(Convert.ToString(data.Length, 8).PadLeft(11, "0"c), 124)
        put(Convert.ToString(CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds), 8).PadLeft(11, "0"c), 136)
        put("        ", 148) : put("0", 156) : put("ustar", 257) : put("00", 263)
        put(Convert.ToString(h.Sum(Function(b) CInt(b)), 8).PadLeft(6, "0"c) & ChrW(0) & " ", 148)
        Dim body(((data.Length + 511) \ 512) * 512 - 1) As Byte
        data.CopyTo(body, 0)
        Return h.Concat(body).Concat(New Byte(1023) {}).ToArray()
    End Function
End Module
