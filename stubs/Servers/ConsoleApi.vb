' Stand-in of the console JSON-RPC API (`<APIACCESSURL>/v1.0/jsonrpc/<service>`, Basic auth with the API key):
' companies, folders, groups, licences, packages, endpoints, policies, quarantine items, custom rules and tasks kept
' in memory (seeded from seed.json), and push events posted to the URL set by setPushEventSettings.
Public Class RpcError
    Inherits Exception
    Public ReadOnly Code As Integer
    Public Status As Integer
    Public Sub New(code As Integer, message As String, details As String, Optional status As Integer = 200)
        MyBase.New(message & "|" & details)
        Me.Code = code : Me.Status = status
    End Sub
End Class

Module ConsoleApi
    Public S As JObject
    Public ReadOnly Gate As New Object
    Dim counter As Integer
    ReadOnly Services As New Dictionary(Of String, String) From {
        {"getCompanyDetails", "companies"}, {"createCompany", "companies"},
        {"getLicenseInfo", "licensing"}, {"setMonthlySubscription", "licensing"},
        {"getCompanyFoldersList", "network"}, {"getCompaniesList", "network"}, {"getCustomGroupsList", "network"},
        {"createCustomGroup", "network"}, {"getEndpointsList", "network"}, {"getManagedEndpointDetails", "network"},
        {"getNetworkInventoryItems", "network"}, {"createScanTask", "network"}, {"deleteEndpoint", "network"},
        {"getPackagesList", "packages"}, {"deletePackage", "packages"}, {"getPackageDetails", "packages"},
        {"getInstallationLinks", "packages"}, {"createPackage", "packages"},
        {"getPushEventSettings", "push"}, {"setPushEventSettings", "push"},
        {"getQuarantineItemsList", "quarantine/computers"}, {"createRemoveQuarantineItemTask", "quarantine/computers"},
        {"createRestoreQuarantineItemTask", "quarantine/computers"},
        {"getPolicyDetails", "policies"}, {"getPoliciesList", "policies"},
        {"getCustomRulesList", "incidents"}, {"createCustomRule", "incidents"}, {"deleteCustomRule", "incidents"}}

    Sub Load(file As String)
        S = JObject.Parse(IO.File.ReadAllText(file))
        For Each a In {"apiKeys", "companies", "groups", "policies", "packages", "endpoints", "quarantine", "rules", "tasks"}
            If S(a) Is Nothing Then S(a) = New JArray
        Next
    End Sub

    ''' <summary>24 hex digits like the console's ids: the time, then a counter.</summary>
    Function NewId() As String
        counter += 1
        Return CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString("x8") & counter.ToString("x16")
    End Function

    Function Stamp() As String
        Return DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
    End Function

    Function Typed(v As String) As JToken
        Dim n As Long, b As Boolean
        If Long.TryParse(v, n) Then Return n
        If Boolean.TryParse(v, b) Then Return b
        Return v
    End Function

    Function Fail(what As String, Optional details As String = Nothing) As RpcError
        If details Is Nothing Then Return New RpcError(-32602, "Invalid params", $"Invalid value for '{what}'")
        Return New RpcError(-32000, "Server error", details)
    End Function

    Function Str(p As JToken, name As String) As String
        Dim v = p?(name)
        Return If(v Is Nothing OrElse v.Type = JTokenType.Null, Nothing, v.ToString)
    End Function

    Sub Add(list As String, item As JObject)
        CType(S(list), JArray).Add(item)
    End Sub

    Function Find(list As String, id As String) As JObject
        Return CType(S(list).FirstOrDefault(Function(x) CStr(x("id")) = id), JObject)
    End Function

    Function ParentOf(id As String) As String
        Dim n = If(Find("companies", id), Find("groups", id))
        If n IsNot Nothing Then Return Str(n, "parentId")
        Return Str(Find("endpoints", id), "groupId")
    End Function

    Function IsUnder(id As String, ancestor As String) As Boolean
        Dim guard = 0
        While id IsNot Nothing AndAlso guard < 64
            If id = ancestor Then Return True
            id = ParentOf(id) : guard += 1
        End While
        Return False
    End Function

    ''' <summary>The company (not a folder) an item belongs to.</summary>
    Function CompanyOf(id As String) As JObject
        While id IsNot Nothing
            Dim c = Find("companies", id)
            If c IsNot Nothing AndAlso Not CBool(If(c("folder"), False)) Then Return c
            id = ParentOf(id)
        End While
        Return Nothing
    End Function

    Function Company(id As String, key As JObject) As JObject
        Dim c = Find("companies", If(id, CStr(key("companyId"))))
        If c Is Nothing OrElse CBool(If(c("folder"), False)) OrElse Not IsUnder(CStr(c("id")), CStr(key("companyId"))) Then
            Throw Fail("companyId", "Company not found")
        End If
        Return c
    End Function

    Function Endpoint(id As String, key As JObject, what As String) As JObject
        Dim e = Find("endpoints", id)
        If e Is Nothing OrElse Not IsUnder(id, CStr(key("companyId"))) Then Throw Fail(what)
        Return e
    End Function

    Function Page(items As IEnumerable(Of JToken), p As JObject, Optional perDefault As Integer = 30) As JObject
        Dim list = items.ToList
        Dim per = If(p?("perPage")?.Type = JTokenType.Integer, CInt(p("perPage")), perDefault)
        Dim pg = If(p?("page")?.Type = JTokenType.Integer, CInt(p("page")), 1)
        If per <= 0 Then per = perDefault
        If pg <= 0 Then pg = 1
        Return New JObject From {{"total", list.Count}, {"page", pg}, {"perPage", per},
            {"pagesCount", CInt(Math.Ceiling(list.Count / per))}, {"items", New JArray(list.Skip((pg - 1) * per).Take(per))}}
    End Function

    Function Pick(o As JObject, ParamArray names As String()) As JObject
        Dim r As New JObject
        For Each n In names
            If o(n) IsNot Nothing Then r(n) = o(n)
        Next
        Return r
    End Function

    Function Children(list As String, parentId As String) As IEnumerable(Of JToken)
        Return S(list).Where(Function(x) Str(x, "parentId") = parentId)
    End Function

    ''' <summary>Endpoints under a company/group: all levels, or those directly in it (for a company: in its root groups).</summary>
    Function EndpointsUnder(parentId As String, recursive As Boolean) As IEnumerable(Of JToken)
        Return S("endpoints").Where(Function(e) If(recursive, IsUnder(CStr(e("groupId")), parentId),
            CStr(e("groupId")) = parentId OrElse ParentOf(CStr(e("groupId"))) = parentId))
    End Function

    Function Handle(req As HttpRequest) As HttpResponse
        Dim id As JToken = Nothing
        Try
            Dim auth = If(req.Header("Authorization"), "")
            Dim user = ""
            If auth.StartsWith("Basic ") Then user = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6))).Split(":"c)(0)
            Dim key = CType(S("apiKeys").FirstOrDefault(Function(k) CStr(k("key")) = user), JObject)
            If key Is Nothing Then Throw New RpcError(-32001, "Unauthorized", "Invalid API key", 401)
            If req.Method = "POST" AndAlso req.Path = "/stub/events" Then
                SyncLock Gate
                    Try
                        Return New HttpResponse(200, Report(JObject.Parse(req.Body), key).ToString(Newtonsoft.Json.Formatting.None))
                    Catch ex As RpcError
                        ex.Status = 400 ' the switch's caller exits with an error
                        Throw
                    End Try
                End SyncLock
            End If
            Dim m = RegularExpressions.Regex.Match(req.Path, "^/api/v1\.0/jsonrpc/(.+)$")
            If Not m.Success OrElse req.Method <> "POST" Then Return New HttpResponse(404, "Not found", "text/plain")
            Dim body = JObject.Parse(req.Body)
            id = body("id")
            Dim method = Str(body, "method"), service As String = Nothing
            If method Is Nothing OrElse Not Services.TryGetValue(method, service) OrElse service <> m.Groups(1).Value Then
                Throw New RpcError(-32601, "Method not found", $"Method '{method}' does not exist in service '{m.Groups(1).Value}'")
            End If
            If Not key("apis").Any(Function(a) CStr(a) = service.Split("/"c)(0)) Then
                Throw New RpcError(-32000, "Server error", "API Key is not allowed to access the selected API", 403)
            End If
            Dim result As JToken
            SyncLock Gate
                result = Invoke(method, If(TryCast(body("params"), JObject), New JObject), key)
            End SyncLock
            Return New HttpResponse(200, New JObject From {{"id", id}, {"jsonrpc", "2.0"}, {"result", result}}.ToString(Newtonsoft.Json.Formatting.None))
        Catch ex As Exception
            Dim r = TryCast(ex, RpcError)
            If r Is Nothing Then r = New RpcError(-32603, "Internal error", ex.Message, 500) : Console.WriteLine(ex)
            Dim parts = r.Message.Split({"|"c}, 2)
            Dim err As New JObject From {{"code", r.Code}, {"message", parts(0)}, {"data", New JObject From {{"details", parts.Last}}}}
            Return New HttpResponse(r.Status, New JObject From {{"id", id}, {"jsonrpc", "2.0"}, {"error", err}}.ToString(Newtonsoft.Json.Formatting.None))
        End Try
    End Function

    Function Invoke(method As String, p As JObject, key As JObject) As JToken
        Dim partnerId = CStr(key("companyId"))
        Select Case method
            Case "getCompanyDetails"
                Return Pick(Company(Str(p, "companyId"), key), "id", "name", "type", "parentId")
            Case "getLicenseInfo"
                Dim c = Company(Str(p, "companyId"), key)
                Dim lic = CType(c("license").DeepClone, JObject)
                lic("usedSlots") = EndpointsUnder(CStr(c("id")), True).Count(Function(e) CBool(e("isManaged")))
                Return lic
            Case "setMonthlySubscription"
                Dim lic = CType(Company(Str(p, "companyId"), key)("license"), JObject)
                For Each f In p.Properties.Where(Function(x) x.Name <> "companyId")
                    lic(f.Name) = f.Value
                Next
                Return True
            Case "getCompanyFoldersList", "getCompaniesList"
                Dim parent = If(Str(p, "parentId"), partnerId)
                If Not IsUnder(parent, partnerId) Then Throw Fail("parentId")
                Dim folders = method = "getCompanyFoldersList"
                Return New JArray(Children("companies", parent).Where(Function(c) CBool(If(c("folder"), False)) = folders).
                    Select(Function(c) Pick(CType(c, JObject), "id", "name", "type")))
            Case "getCustomGroupsList"
                Dim parent = If(Str(p, "parentId"), partnerId)
                If Not IsUnder(parent, partnerId) OrElse Find("endpoints", parent) IsNot Nothing Then Throw Fail("parentId")
                Return New JArray(Children("groups", parent).Select(Function(g) Pick(CType(g, JObject), "id", "name")))
            Case "createCustomGroup"
                Dim parent = Str(p, "parentId"), name = Str(p, "groupName")
                If parent Is Nothing OrElse Not IsUnder(parent, partnerId) OrElse Find("endpoints", parent) IsNot Nothing Then Throw Fail("parentId")
                If String.IsNullOrEmpty(name) Then Throw Fail("groupName")
                If Find("companies", parent) IsNot Nothing Then ' a company's groups go under its "Computers and Groups"
                    parent = Str(Children("groups", parent).FirstOrDefault(Function(g) CStr(g("name")) = "Computers and Groups"), "id")
                    If parent Is Nothing Then Throw Fail("parentId")
                End If
                If Children("groups", parent).Any(Function(g) String.Equals(CStr(g("name")), name, StringComparison.OrdinalIgnoreCase)) Then
                    Throw Fail("groupName", "A group with the same name already exists")
                End If
                Dim gid = NewId()
                Add("groups", New JObject From {{"id", gid}, {"name", name}, {"parentId", parent}})
                Return gid
            Case "createCompany"
                Dim name = Str(p, "name"), parent = If(Str(p, "parentId"), partnerId)
                If String.IsNullOrWhiteSpace(name) Then Throw Fail("name")
                If Not IsUnder(parent, partnerId) Then Throw Fail("parentId")
                If S("companies").Any(Function(c) String.Equals(CStr(c("name")), name, StringComparison.OrdinalIgnoreCase)) Then
                    Throw Fail("name", "Name already exists")
                End If
                Dim ls = If(TryCast(p("licenseSubscription"), JObject), New JObject)
                Dim lic As New JObject From {{"subscriptionType", If(ls("type"), 0)}, {"expiryDate", DateTime.UtcNow.AddYears(1).ToString("yyyy-MM-ddTHH:mm:ssZ")},
                    {"usedSlots", 0}, {"reservedSlots", 0}, {"totalSlots", Nothing}, {"assignedProductType", If(ls("assignedProductType"), 0)}}
                lic("additionalProductTypes") = CompanyOf(parent)?("license")?("additionalProductTypes")?.DeepClone ' the product types the partner's licence offers
                For Each f In ls.Properties.Where(Function(x) x.Name.StartsWith("manage"))
                    lic(f.Name) = f.Value
                Next
                Dim cid = NewId()
                Add("companies", New JObject From {{"id", cid}, {"name", name}, {"type", If(p("type"), 1)}, {"parentId", parent}, {"license", lic}})
                Add("groups", New JObject From {{"id", NewId()}, {"name", "Computers and Groups"}, {"parentId", cid}})
                Return cid
            Case "getPackagesList"
                Dim c = Company(Str(p, "companyId"), key)
                Return Page(S("packages").Where(Function(x) CStr(x("companyId")) = CStr(c("id"))).
                    Select(Function(x) New JObject From {{"id", x("id")}, {"name", x("packageName")}, {"type", If(x("productType"), 0)}}), p, 50)
            Case "createPackage"
                Dim c = Company(Str(p, "companyId"), key), name = Str(p, "packageName")
                If String.IsNullOrEmpty(name) Then Throw Fail("packageName")
                If S("packages").Any(Function(x) CStr(x("companyId")) = CStr(c("id")) AndAlso CStr(x("packageName")) = name) Then
                    Throw Fail("packageName", "A package with the same name already exists")
                End If
                Dim pkg = CType(p.DeepClone, JObject)
                pkg("id") = NewId()
                Add("packages", pkg)
                Return New JObject From {{"success", True}, {"records", New JArray(pkg("id"))}}
            Case "deletePackage", "getPackageDetails"
                Dim pkg = Find("packages", Str(p, "packageId"))
                If pkg Is Nothing OrElse Not IsUnder(CStr(pkg("companyId")), partnerId) Then Throw Fail("packageId")
                If method = "deletePackage" Then pkg.Remove() : Return True
                Dim r = CType(pkg.DeepClone, JObject)
                For Each n In {"id", "companyId"} : r.Remove(n) : Next
                Dim st = If(TryCast(r("settings"), JObject), New JObject)
                For Each n In {"removeCompetitors", "scanBeforeInstall"}
                    st(n) = st(n) IsNot Nothing AndAlso st(n).ToString <> "0" AndAlso st(n).ToString <> "False"
                Next
                r("settings") = st
                Return r
            Case "getInstallationLinks"
                Dim c = Company(Str(p, "companyId"), key), name = Str(p, "packageName")
                Dim links = S("packages").Where(Function(x) CStr(x("companyId")) = CStr(c("id")) AndAlso (String.IsNullOrEmpty(name) OrElse CStr(x("packageName")) = name)).
                    Select(Function(x) InstallLinks(CType(x, JObject), c)).ToList
                If links.Count = 0 Then Throw Fail("packageName")
                Return New JArray(links)
            Case "getEndpointsList"
                Dim parent = If(Str(p, "parentId"), partnerId)
                If Not IsUnder(parent, partnerId) Then Throw Fail("parentId")
                Dim f = p("filters")
                Dim items = EndpointsUnder(parent, CBool(If(f?("depth")?("allItemsRecursively"), False))).
                    Where(Function(e) p("isManaged") Is Nothing OrElse CBool(e("isManaged")) = CBool(p("isManaged"))).
                    Where(Function(e) f?("details")?("macs") Is Nothing OrElse e("macs").Any(Function(x) String.Equals(CStr(x), CStr(f("details")("macs")), StringComparison.OrdinalIgnoreCase))).
                    Select(Function(e) Pick(CType(e, JObject), "id", "name", "label", "fqdn", "groupId", "isManaged", "machineType", "operatingSystemVersion", "ip", "macs", "ssid", "managedWithBest"))
                Return Page(items, p)
            Case "getNetworkInventoryItems"
                Dim parent = If(Str(p, "parentId"), partnerId)
                If Not IsUnder(parent, partnerId) Then Throw Fail("parentId")
                Dim f = p("filters"), mg = f?("security")?("management"), ty = f?("type"), hw = Str(f?("details"), "hardwareId")
                Dim items = EndpointsUnder(parent, CBool(If(f?("depth")?("allItemsRecursively"), False))).
                    Where(Function(e) hw Is Nothing OrElse String.Equals(CStr(e("hardwareId")), hw, StringComparison.OrdinalIgnoreCase)).
                    Where(Function(e) mg Is Nothing OrElse (CBool(If(mg("managedWithBest"), False)) AndAlso CBool(e("managedWithBest"))) OrElse
                        (CBool(If(mg("managedExchangeServers"), False)) AndAlso CBool(e("managedExchangeServer"))) OrElse
                        (CBool(If(mg("managedRelays"), False)) AndAlso CBool(e("managedRelay")))).
                    Where(Function(e) ty Is Nothing OrElse CBool(If(ty(CStr(e("kind"))), False))).
                    Select(Function(e) InventoryItem(CType(e, JObject)))
                Return Page(items, p)
            Case "getManagedEndpointDetails"
                Dim e = Endpoint(Str(p, "endpointId"), key, "endpointId")
                If Not CBool(e("isManaged")) Then Throw Fail("endpointId")
                Dim r = Pick(e, "id", "name", "operatingSystemVersion", "ip", "machineType", "lastSeen", "state", "moveState", "label",
                             "managedWithBest", "managedRelay", "managedExchangeServer", "agent", "malwareStatus", "modules")
                r("operatingSystem") = e("operatingSystemVersion")
                r("companyId") = CompanyOf(CStr(e("id")))("id")
                r("group") = Pick(Find("groups", CStr(e("groupId"))), "id", "name")
                r("policy") = PolicyRef(e)
                Return r
            Case "deleteEndpoint"
                Dim e = Endpoint(Str(p, "endpointId"), key, "endpointId")
                Dim grp = Pick(Find("groups", CStr(e("groupId"))), "id", "name")
                Push(EventFor(e, "uninstall"))
                For Each q In S("quarantine").Where(Function(x) CStr(x("endpointId")) = CStr(e("id"))).ToList : q.Remove() : Next
                e.Remove()
                Return New JArray(grp)
            Case "createScanTask"
                Dim targets = If(TryCast(p("targetIds"), JArray), New JArray)
                If targets.Count = 0 OrElse targets.Any(Function(t) Not IsUnder(CStr(t), partnerId)) Then Throw Fail("targetIds")
                If Not {1, 2, 3, 4}.Contains(CInt(If(p("type"), 0))) Then Throw Fail("type")
                Dim eps = S("endpoints").Where(Function(e) targets.Any(Function(t) IsUnder(CStr(e("id")), CStr(t)))).Select(Function(e) CStr(e("id")))
                NewTask(If(Str(p, "name"), "Scan task"), CInt(p("type")), eps, Nothing)
                Return True
            Case "getQuarantineItemsList"
                Dim c = Company(Str(p, "companyId"), key), ep = Str(p, "endpointId")
                Return Page(S("quarantine").Where(Function(q) IsUnder(CStr(q("endpointId")), CStr(c("id"))) AndAlso (ep Is Nothing OrElse CStr(q("endpointId")) = ep)).
                    OrderByDescending(Function(q) CStr(q("quarantinedOn"))).Select(Function(q) QuarantineItem(CType(q, JObject))), p)
            Case "createRemoveQuarantineItemTask", "createRestoreQuarantineItemTask"
                Dim restore = method = "createRestoreQuarantineItemTask"
                Dim ids = If(TryCast(p("quarantineItemsIds"), JArray), New JArray)
                Dim items = ids.Select(Function(i) Find("quarantine", CStr(i))).ToList
                If items.Count = 0 OrElse items.Any(Function(q) q Is Nothing OrElse Not IsUnder(CStr(q("endpointId")), partnerId) OrElse
                    Not CBool(q(If(restore, "canBeRestored", "canBeRemoved")))) Then Throw Fail("quarantineItemsIds")
                For Each q In items
                    q("actionStatus") = If(restore, 2, 1)
                    If restore AndAlso p("locationToRestore") IsNot Nothing Then q("restoreTo") = p("locationToRestore")
                Next
                NewTask(If(restore, "Restore quarantined items", "Remove quarantined items"), If(restore, 12, 11),
                        items.Select(Function(q) CStr(q("endpointId"))).Distinct, items.Select(Function(q) CStr(q("id"))))
                Return True
            Case "getPushEventSettings"
                If S("push") Is Nothing OrElse S("push").Type = JTokenType.Null Then Throw Fail("", "Settings for event push service were not set")
                Return S("push").DeepClone
            Case "setPushEventSettings"
                Dim url = Str(p("serviceSettings"), "url")
                If CInt(If(p("status"), 0)) = 1 AndAlso (url Is Nothing OrElse Not url.StartsWith("https://")) Then Throw Fail("serviceSettings.url")
                S("push") = p.DeepClone
                Return True
            Case "getPoliciesList"
                Return Page(S("policies").Where(Function(x) IsUnder(CStr(x("companyId")), partnerId)).Select(Function(x) New JObject From {
                    {"id", x("id")}, {"name", x("name")}, {"companyId", x("companyId")}, {"companyName", Find("companies", CStr(x("companyId")))("name")}}), p)
            Case "getPolicyDetails"
                Dim pol = Find("policies", Str(p, "policyId"))
                If pol Is Nothing OrElse Not IsUnder(CStr(pol("companyId")), partnerId) Then Throw Fail("policyId")
                Return Pick(pol, "id", "name", "createdBy", "createDate", "lastModifyDate", "settings")
            Case "getCustomRulesList"
                Dim c = Company(Str(p, "companyId"), key)
                Return Page(S("rules").Where(Function(r) CStr(r("companyId")) = CStr(c("id")) AndAlso CStr(r("type")) = Str(p, "type")), p, 100)
            Case "createCustomRule"
                Dim c = Company(Str(p, "companyId"), key), name = Str(p, "name")
                If Not {"1", "2"}.Contains(Str(p, "type")) Then Throw Fail("type")
                If String.IsNullOrEmpty(name) Then Throw Fail("name")
                If S("rules").Any(Function(r) CStr(r("companyId")) = CStr(c("id")) AndAlso CStr(r("type")) = Str(p, "type") AndAlso CStr(r("name")) = name) Then
                    Throw Fail("name", "A rule with the same name already exists")
                End If
                Dim rule = CType(p.DeepClone, JObject)
                rule("id") = NewId()
                Add("rules", rule)
                Return True
            Case "deleteCustomRule"
                Dim rule = S("rules").FirstOrDefault(Function(r) CStr(r("id")) = Str(p, "ruleId") AndAlso CStr(r("type")) = Str(p, "type") AndAlso IsUnder(CStr(r("companyId")), partnerId))
                If rule Is Nothing Then Throw Fail("ruleId")
                rule.Remove()
                Return True
        End Select
        Throw New RpcError(-32601, "Method not found", method)
    End Function

    Function PolicyRef(e As JObject) As JObject
        Dim pol = Find("policies", CStr(e("policyId")))
        Return New JObject From {{"id", e("policyId")}, {"name", pol?("name")}, {"applied", If(e("policyApplied"), True)}}
    End Function

    Function InventoryItem(e As JObject) As JObject
        Dim d = Pick(e, "label", "fqdn", "groupId", "isManaged", "machineType", "operatingSystemVersion", "ip", "macs", "ssid", "managedWithBest", "managedExchangeServer", "managedRelay")
        d("policy") = PolicyRef(e)
        d("macs") = String.Join(",", e("macs").Values(Of String)) ' one string here (getNetworkInventoryItems_Details.macs), a list in getEndpointsList
        Return New JObject From {{"id", e("id")}, {"name", e("name")}, {"type", If(CStr(e("kind")) = "virtualMachines", 6, 5)},
            {"parentId", e("groupId")}, {"companyId", CompanyOf(CStr(e("id")))("id")}, {"details", d}}
    End Function

    Function QuarantineItem(q As JObject) As JObject
        Dim e = Find("endpoints", CStr(q("endpointId")))
        Dim r = Pick(q, "id", "quarantinedOn", "actionStatus", "endpointId", "canBeRestored", "canBeRemoved", "threatName")
        r("companyId") = CompanyOf(CStr(e("id")))("id")
        r("endpointName") = e("name")
        r("endpointIP") = e("ip")
        r("details") = New JObject From {{"filePath", q("filePath")}}
        Return r
    End Function

    ''' <summary>Setup-downloader link carrying the installer-XML URL as [base64 with "/" written "-"], and the kits' links.</summary>
    Function InstallLinks(pkg As JObject, c As JObject) As JObject
        Dim root = $"https://install.cloud.vendor.example/Packages/{pkg("id")}"
        Dim xml = $"https://install-ecs.cloud.vendor.example/Packages/{pkg("id")}/installer.xml"
        Dim b64 = Convert.ToBase64String(Encoding.ASCII.GetBytes(xml)).Replace("/", "-")
        Return New JObject From {{"packageName", pkg("packageName")}, {"companyName", c("name")}, {"companyId", c("id")},
            {"installLinkWindows", $"{root}/setupdownloader_[{b64}].exe"}, {"installLinkMac", $"{root}/Ixrotix_for_MAC.dmg"},
            {"installLinkMacArm", $"{root}/Ixrotix_for_MAC_ARM.dmg"}, {"installLinkMacDownloader", $"{root}/Ixrotix_for_MAC_downloader.dmg"},
            {"installLinkLinux", $"{root}/setup_downloader.tar"}}
    End Function

    ''' <summary>A task waits for its endpoints to report (--event); creation and completion are pushed as task-status events.</summary>
    Sub NewTask(name As String, type As Integer, endpointIds As IEnumerable(Of String), itemIds As IEnumerable(Of String))
        Dim t As New JObject From {{"id", NewId()}, {"name", name}, {"type", type}, {"pending", New JArray(endpointIds.ToArray)},
            {"items", New JArray(If(itemIds, Enumerable.Empty(Of String)()).ToArray)}}
        Add("tasks", t)
        For Each eid In endpointIds
            Push(TaskEvent(t, Find("endpoints", eid), "pending"))
        Next
    End Sub

    Function TaskEvent(t As JObject, e As JObject, status As String) As JObject
        Dim ev = EventFor(e, "task-status")
        ev("taskId") = t("id") : ev("taskName") = t("name") : ev("taskType") = t("type")
        ev("targetName") = e("name") : ev("status") = status
        ev("isSuccessful") = If(status = "finished", 1, 0) : ev("errorCode") = 0 : ev("errorMessage") = ""
        Return ev
    End Function

    Function EventFor(e As JObject, [module] As String) As JObject
        Dim c = CompanyOf(CStr(e("id")))
        Dim at = Stamp(), unix = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
        Return New JObject From {{"module", [module]}, {"companyId", c("id")}, {"companyName", c("name")},
            {"computer_name", e("name")}, {"computer_fqdn", e("fqdn")}, {"computer_ip", e("ip")}, {"computer_id", e("id")},
            {"endpointId", e("id")}, {"computerId", e("id")}, {"computerName", e("name")}, {"computerIp", e("ip")},
            {"product_installed", "BEST"}, {"timestamp", at}, {"date", at}, {"last_blocked", at}, {"detection_time", at},
            {"detectionTime", unix}, {"detected_on", unix}, {"count", 1}}
    End Function

    ''' <summary>An endpoint reports (the --event switch): its pending tasks finish, and the event is kept and pushed.</summary>
    Function Report(body As JObject, key As JObject) As JObject
        Dim who = Str(body, "endpoint"), [module] = Str(body, "module")
        Dim e = CType(S("endpoints").FirstOrDefault(Function(x) {"id", "name", "hardwareId"}.Any(Function(n) String.Equals(CStr(x(n)), who, StringComparison.OrdinalIgnoreCase))), JObject)
        If e Is Nothing AndAlso [module] = "install" Then e = Enrol(who, If(TryCast(body("fields"), JObject), New JObject), key)
        If e Is Nothing OrElse Not IsUnder(CStr(e("id")), CStr(key("companyId"))) Then Throw Fail("endpoint")
        e("lastSeen") = Stamp()
        For Each t In S("tasks").Where(Function(x) x("pending").Any(Function(i) CStr(i) = CStr(e("id")))).ToList
            For Each q In t("items").Select(Function(i) Find("quarantine", CStr(i))).Where(Function(x) x IsNot Nothing AndAlso CStr(x("endpointId")) = CStr(e("id"))).ToList
                q.Remove() ' removed, or restored to its place on disk
            Next
            t("pending").FirstOrDefault(Function(i) CStr(i) = CStr(e("id"))).Remove()
            Push(TaskEvent(CType(t, JObject), e, "finished"))
        Next
        Dim ev = EventFor(e, [module])
        If [module] = "av" Then
            ev("malware_name") = "EICAR-Test-File (not a virus)" : ev("malware_type") = "file"
            ev("file_path") = "C:\Users\Public\Downloads\eicar.com" : ev("final_status") = "quarantined"
            ev("hash") = "275a021bbfb6489e54d471899f7db9d1663fc695ec2fe2a2c4538aabf651fd0f"
        End If
        Dim found As String = Nothing ' what the endpoint's module detected (the push fields iCallback reads of it)
        If Detections.TryGetValue([module], found) Then ev.Merge(JObject.Parse(found.Replace("{id}", NewId()).Replace("{user}", CStr(e("name")).ToLowerInvariant)))
        For Each f In If(TryCast(body("fields"), JObject), New JObject).Properties
            ev(f.Name) = f.Value
        Next
        For Each n In {"attack_types", "att_ck_id", "filePaths", "fileSizes", "remediationActions"}.Where(Function(x) ev(x) IsNot Nothing AndAlso ev(x).Type = JTokenType.String)
            ev(n) = New JArray(CStr(ev(n)).Split(","c)) ' field=a,b
        Next
        If [module] = "av" Then
            e("malwareStatus") = New JObject From {{"detection", True}, {"infected", Not {"quarantined", "deleted", "disinfected"}.Contains(CStr(ev("final_status")))}}
            If CStr(ev("final_status")) = "quarantined" Then
                Add("quarantine", New JObject From {{"id", NewId()}, {"endpointId", e("id")}, {"threatName", ev("malware_name")},
                    {"filePath", ev("file_path")}, {"quarantinedOn", ev("timestamp")}, {"actionStatus", 0}, {"canBeRestored", True}, {"canBeRemoved", True}})
            End If
        End If
        Push(ev)
        Return ev
    End Function

    ReadOnly Detections As New Dictionary(Of String, String) From {
        {"hd", "{malware_name:'Gen:Heur.Script.Dropper',malware_type:'file',attack_type:'targeted attack',is_fileless_attack:0,file_path:'C:\\Users\\{user}\\Downloads\\invoice.js'," &
            "hash:'9f86d081884c7d659a2feaa0c55ad015a3bf4f1b2b0b822cd15d6c15b0f00a08',command_line_parameters:'invoice.js',process_info_path:'C:\\Windows\\System32\\wscript.exe'," &
            "process_info_command_line:'wscript.exe invoice.js',final_status:'quarantined',detection_level:'normal',user:{id:'1001',sid:'S-1-5-21-1004336348-1177238915-1001',name:'{user}'}}"},
        {"new-incident", "{incident_id:'{id}',attack_entry:'powershell.exe',detection_name:'Suspicious PowerShell download',attack_types:['Execution','Command and Control']," &
            "severity:'high',severity_score:80,main_action:'reported',file_name:'stage.ps1',file_path:'C:\\Users\\{user}\\AppData\\Local\\Temp\\stage.ps1',file_hash_md5:'0cc175b9c0f1b6a831c399e269772661'," &
            "file_hash_sha256:'ca978112ca1bbdcafac231b39a23dc4da786eff8147c4e72b9807785afee48bb',url:'http://downloads.example.net/stage.ps1',port:80,protocol:'TCP',source_ip:'10.10.1.50'," &
            "process_path:'C:\\Windows\\System32\\WindowsPowerShell\\v1.0\\powershell.exe',process_pid:'7824',process_command_line:'powershell.exe -nop -w hidden -f stage.ps1',parent_process_path:'C:\\Windows\\explorer.exe'," &
            "parent_process_pid:4312,att_ck_id:['T1059.001','T1105'],username:'{user}',user_sid:'S-1-5-21-1004336348-1177238915-1001'}"},
        {"fw", "{status:'blocked',application_path:'C:\\Users\\{user}\\AppData\\Local\\Temp\\updater.exe',source_ip:'10.10.1.77',local_port:'445',protocol_id:'6'}"},
        {"network-sandboxing", "{threatType:'Ransomware',filePaths:['C:\\Users\\{user}\\Downloads\\report.docm'],fileSizes:['48128'],remediationActions:['quarantine']}"}}

    ''' <summary>A newly installed agent (hardware id; fields name, groupId or companyId, macs, ip, os) joins the inventory, managed with its company's policy.</summary>
    Function Enrol(hardwareId As String, f As JObject, key As JObject) As JObject
        Dim group = Str(f, "groupId")
        If group Is Nothing AndAlso Str(f, "companyId") IsNot Nothing Then
            group = Str(Children("groups", CStr(Company(Str(f, "companyId"), key)("id"))).FirstOrDefault(Function(g) CStr(g("name")) = "Computers and Groups"), "id")
        End If
        If Str(f, "name") Is Nothing OrElse Find("groups", group) Is Nothing OrElse Not IsUnder(group, CStr(key("companyId"))) Then Throw Fail("groupId")
        Dim c = CompanyOf(group)
        Dim pol = If(S("policies").FirstOrDefault(Function(x) CStr(x("companyId")) = CStr(c("id"))), S("policies").FirstOrDefault(Function(x) CStr(x("companyId")) = CStr(key("companyId"))))
        Dim e As New JObject From {{"id", NewId()}, {"name", f("name")}, {"label", ""}, {"fqdn", Str(f, "name").ToLowerInvariant}, {"ip", If(Str(f, "ip"), "")},
            {"macs", New JArray(If(Str(f, "macs"), "").Split({","c}, StringSplitOptions.RemoveEmptyEntries))}, {"ssid", ""}, {"hardwareId", hardwareId},
            {"groupId", group}, {"isManaged", True}, {"managedWithBest", True}, {"managedRelay", False}, {"managedExchangeServer", False},
            {"machineType", 1}, {"kind", "computers"}, {"operatingSystemVersion", If(Str(f, "os"), "")}, {"policyId", pol?("id")}, {"policyApplied", True},
            {"state", 1}, {"moveState", 0}, {"malwareStatus", New JObject From {{"detection", False}, {"infected", False}}},
            {"agent", New JObject From {{"type", 3}, {"productVersion", "7.9.12.336"}, {"engineVersion", "7.98571"}, {"lastUpdate", Stamp()}, {"licensed", 1}}},
            {"modules", New JObject From {{"antimalware", True}}}}
        Add("endpoints", e)
        For Each n In {"name", "groupId", "companyId", "macs", "ip", "os"} : f.Remove(n) : Next
        Return e
    End Function

    ''' <summary>Posts one event as a JSON-RPC push to the configured URL, when push is on and subscribed to the module and company.</summary>
    Sub Push(ev As JObject)
        Dim ps = TryCast(S("push"), JObject)
        If ps Is Nothing OrElse CInt(If(ps("status"), 0)) <> 1 Then Return
        If Not CBool(If(ps("subscribeToEventTypes")?(CStr(ev("module"))), False)) Then Return
        Dim comps = TryCast(ps("subscribeToCompanies"), JArray)
        If comps IsNot Nothing AndAlso comps.Count > 0 AndAlso Not comps.Any(Function(c) IsUnder(CStr(ev("companyId")), CStr(c))) Then Return
        Dim st = ps("serviceSettings")
        Dim url = CStr(st("url")), auth = Str(st, "authorization"), strict = CBool(If(st("requireValidSslCertificate"), True))
        Dim payload = New JObject From {{"jsonrpc", "2.0"}, {"method", "addEvents"}, {"params", New JObject From {{"events", New JArray(ev)}}}}.ToString(Newtonsoft.Json.Formatting.None)
        Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Try
                    Dim rq = CType(WebRequest.Create(url), HttpWebRequest)
                    rq.Method = "POST" : rq.ContentType = "application/json"
                    If auth IsNot Nothing Then rq.Headers("Authorization") = auth
                    If Not strict Then rq.ServerCertificateValidationCallback = Function(a, b, c, d) True
                    Dim bytes = Encoding.UTF8.GetBytes(payload)
                    Using rs = rq.GetRequestStream() : rs.Write(bytes, 0, bytes.Length) : End Using
                    Using r = CType(rq.GetResponse(), HttpWebResponse)
                        Console.WriteLine($"push {ev("module")} -> {url}: {CInt(r.StatusCode)}")
                    End Using
                Catch ex As Exception
                    Console.WriteLine($"push {ev("module")} -> {url}: {ex.Message}")
                End Try
            End Sub)
    End Sub
End Module
