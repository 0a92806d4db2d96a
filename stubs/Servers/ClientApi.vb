' Stand-in of the client API the plug-in reaches at its CWStubUrl (https://cwautomate-api.rmm.example): one state
' per partner (the console company named by the auth-service token), kept in the servers' state: tenant, inventory, computers,
' company and computer associations, exclusions, install states, package defaults and mappings, deployment infos,
' alerts, events, logs. It calls back into the plug-in's callback page (the URL the plug-in sent with its tenant):
' 77455 tenant activation, 77458 endpoint-management tenant, 77457 execute commands; 77456 statistics and 78010 PSA
' mappings on request:   Servers.exe --callback statistics | --callback mappings <PSA company id> ...
' The service admin sets the tenant's status (77455) or the endpoint-management tenant's (77458):
'   Servers.exe --tenant-status | --em-status RdOnly|Active|Disabled|Uninstalled|NoIntegration
Imports System.Text.RegularExpressions

Module ClientApi
    Public Const HostName As String = "cwautomate-api.rmm.example"
    Friend ReadOnly Tenants As New Dictionary(Of String, JObject)
    ReadOnly Gate As Object = ConsoleApi.Gate
    Friend lastId As Integer
    Dim webPort As String = "8443"
    ReadOnly StatusNames As New Dictionary(Of Integer, String) From {{0, "RdOnly"}, {1, "Active"}, {2, "Disabled"}, {3, "Uninstalled"}, {-1, "NoIntegration"}}
    Const ActAuto = 1, ActManual = 2, ActIgnore = 3

    ''' <summary>Registration from Program: the --callback switch runs its client side and ends the process; else the handler.</summary>
    Function Start(args As String()) As Func(Of HttpRequest, HttpResponse)
        Dim i = Array.IndexOf(args, "--callback")
        If i >= 0 Then Environment.Exit(AskPlugin(args.Skip(i + 1).TakeWhile(Function(a) Not a.StartsWith("--")).ToArray, Program.Arg(args, "--port", "443")))
        For Each sw In {"--tenant-status", "--em-status"}.Where(Function(x) args.Contains(x))
            Environment.Exit(PostSwitch($"https://{HostName}:{Program.Arg(args, "--port", "443")}/stub/callback", ConsoleApi.S("apiKeys")(0)("key").ToString,
                New JObject From {{"kind", sw.Substring(2)}, {"ids", New JArray(Program.Arg(args, sw, ""))}}.ToString))
        Next
        webPort = Program.Arg(args, "--web-port", webPort)
        Return AddressOf Handle
    End Function

    Function Json(status As Integer, o As JToken) As HttpResponse
        Return New HttpResponse(status, If(o Is Nothing, "null", o.ToString(Newtonsoft.Json.Formatting.None)))
    End Function

    Function Text(status As Integer, s As String) As HttpResponse
        Return New HttpResponse(status, s, "text/plain")
    End Function

    Function NextId() As Integer
        lastId += 1
        Return lastId
    End Function

    Function At() As DateTime
        Return DateTime.UtcNow
    End Function

    Function Query(req As HttpRequest, name As String) As String
        For Each p In If(req.Query, "").Split("&"c)
            Dim kv = p.Split({"="c}, 2)
            If kv.Length = 2 AndAlso String.Equals(kv(0), name, StringComparison.OrdinalIgnoreCase) Then Return Uri.UnescapeDataString(kv(1).Replace("+", " "))
        Next
        Return Nothing
    End Function

    Function Arr(t As JObject, name As String) As JArray
        If TryCast(t(name), JArray) Is Nothing Then t(name) = New JArray
        Return CType(t(name), JArray)
    End Function

    Function Obj(t As JObject, name As String) As JObject
        If TryCast(t(name), JObject) Is Nothing Then t(name) = New JObject
        Return CType(t(name), JObject)
    End Function

    Function S(o As JToken, name As String) As String
        Return ConsoleApi.Str(o, name)
    End Function

    Function Same(a As String, b As String) As Boolean
        Return a IsNot Nothing AndAlso String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>What the plug-in logged or reported, and the callbacks made (the latest 1000).</summary>
    Sub Log(t As JObject, what As String, body As JToken)
        Dim logs = Arr(t, "logs")
        logs.Add(New JObject From {{"At", At()}, {"Path", what}, {"Body", body}})
        If logs.Count > 1000 Then logs.First.Remove()
    End Sub

    ''' <summary>A partner's state; a new one asks the plug-in to send all its computers again.</summary>
    Function Tenant(partner As String) As JObject
        If Not Tenants.ContainsKey(partner) Then Tenants(partner) = New JObject From {{"partner", partner}, {"status", New JObject From {{"ResetComputerSync", True}, {"StopComputerSync", False}}}}
        Return Tenants(partner)
    End Function

    Function KeyOf(apiKey As String) As JObject
        Return CType(ConsoleApi.S("apiKeys").FirstOrDefault(Function(k) CStr(k("key")) = apiKey), JObject)
    End Function

    Function Handle(req As HttpRequest) As HttpResponse
        Try
            Dim path = req.Path.TrimEnd("/"c).ToLowerInvariant, route = req.Method & " " & path
            Dim body = If(String.IsNullOrWhiteSpace(req.Body), Nothing, JToken.Parse(req.Body))
            If route = "GET /api/verifyconnection" Then Return Json(200, Probe(Query(req, "callbackUrl")))
            If route = "POST /stub/callback" Then Return AskPluginServer(req, body)
            If route = "POST /api/apikey/validatewitholdkey" Then
                SyncLock Gate
                    Return Json(200, ValidateKey(CType(body, JObject), Nothing))
                End SyncLock
            End If
            If Not AuthService.Authorized(req, "https://" & req.Header("Host")) Then Return Text(401, "Missing or invalid auth-service token")
            Dim ids = AuthService.Validate(req.Header("X-AuthServer-Token"), req.Header("X-AuthServer-Certificate"))("DecodedToken")("Identifiers")
            Dim partner = S(CType(ids, JArray).FirstOrDefault(Function(i) CStr(i("Type")) = "companyid" AndAlso CStr(i("VerificationStatus")) = "authserviceverified"), "Value")
            If partner Is Nothing Then Return Text(401, "The token names no verified company")
            SyncLock Gate
                Return Dispatch(req, route, path, body, Tenant(partner))
            End SyncLock
        Catch ex As Exception
            Console.WriteLine(ex)
            Return Text(400, ex.Message)
        End Try
    End Function

    Function Dispatch(req As HttpRequest, route As String, path As String, body As JToken, t As JObject) As HttpResponse
        Select Case route
            Case "GET /api/health"
                Return Json(200, New JObject From {{"HealthStatus", 2}, {"CanConnectToCWAServer", If(t("reachable"), CType(Nothing, JToken))}})
            Case "POST /api/tenant" : Return RegisterTenant(t, CType(body, JObject))
            Case "GET /api/tenant"
                Dim reg = TryCast(t("tenant"), JObject)
                If reg Is Nothing Then Return Text(404, "No tenant")
                ' The settings as the plug-in reads them back: its level, and each event's handling (1 automatic, 0 manual) from the flags it sent
                Dim sync = CType(If(reg("SynchronizeInventorySettings"), New JObject).DeepClone, JObject)
                sync("SyncLevel") = CInt(If(sync("SynchronizeInventoryMode"), 0))
                For Each n In {"PrefixBasedAssociationMissing=EligibleForUpgradeAuto", "AssociationMissing=MissingAssociationFoundAuto", "DestinationDeleted=DestinationDeletedAuto", "DestinationMoved=DestinationMovedAuto"}
                    sync(n.Split("="c)(0)) = If(CBool(If(sync(n.Split("="c)(1)), False)), 1, 0)
                Next
                Return Json(200, New JObject From {{"IntegrationId", t("integrationId")}, {"RmmServerAddress", t("callbackUrl")}, {"RmmApiUri", "https://" & HostName},
                    {"RmmApiAuthType", "AuthServerToken"}, {"RmmTenantId", t("integrationId")}, {"GzRootCompanyId", t("partner")}, {"AdminId", "0"},
                    {"SynchronizeInventorySettings", sync}})
            Case "PUT /api/tenant", "PATCH /api/tenant"
                Dim reg = TryCast(t("tenant"), JObject)
                If reg Is Nothing Then Return Text(404, "No tenant")
                If route.StartsWith("PATCH") Then t("callbackUrl") = CallbackSite(S(body, "ServerAddress")) : Return Json(200, Nothing)
                For Each n In {"GzApiKey", "GzServerAddress", "SynchronizeInventorySettings"}
                    If body(n) IsNot Nothing Then reg(n) = body(n)
                Next
                Return Json(200, Nothing)
            Case "GET /api/tenant/datatransfer"
                Return Json(200, New JObject From {
                    {"ClientMappings", New JArray(Arr(t, "associations").Select(Function(a) New JObject From {{"ClientId", a("RmmCompanyId")}, {"BridaTixId", a("BridaTixCompanyId")},
                        {"CreateGroups", a("CreateGroups")}, {"PackageConfiguration", a("PackageConfiguration")}, {"LastUpdated", If(a("LastModifiedDate"), a("CreatedDate"))}, {"FeaturesSyncMode", a("FeaturesSyncMode")}}))},
                    {"PackageDefaults", If(t("packageDefaults"), New JObject)},
                    {"Packages", New JArray(Arr(t, "packageMappings").Select(Function(m) New JObject From {{"PackageId", m("PackageId")}, {"PackageName", m("PackageName")},
                        {"BridaTixClientId", S(Association(t, S(m, "RmmCompanyId")), "BridaTixCompanyId")}, {"ClientId", m("RmmCompanyId")}, {"LocationId", m("RmmGroupId")}}))}})
            Case "POST /api/apikey/validatewithtenant" : Return Json(200, ValidateKey(CType(body, JObject), CStr(t("partner"))))
            Case "POST /api/logging/pluginlog", "POST /api/logging/fastinstall", "POST /api/logging/competitors", "POST /api/integrationstatistics"
                Log(t, path, body)
                Return Json(200, Nothing)
            Case "POST /api/computercommandresult" : Return CommandResult(t, CType(body, JObject))
            Case "GET /api/alerts"
                If t("alerts") Is Nothing Then Return Text(404, "No alerts configuration")
                Return Json(200, t("alerts"))
            Case "POST /api/alerts"
                t("alerts") = body
                Dim cb = S(body("PushEvents"), "CallbackUrl")
                If cb IsNot Nothing Then t("callbackUrl") = CallbackSite(cb)
                SetPush(t, body("PushEvents"))
                Return Json(200, Nothing)
            Case "GET /api/clientmappings"
                Dim companies = ConsoleApi.S("companies").Where(Function(c) Not CBool(If(c("folder"), False)) AndAlso CStr(c("id")) <> CStr(t("partner")) AndAlso ConsoleApi.IsUnder(CStr(c("id")), CStr(t("partner"))))
                Dim maps As New JArray(Arr(t, "associations").Select(Function(a) New JObject From {{"ClientId", a("RmmCompanyId")}, {"BridaTixId", a("BridaTixCompanyId")}, {"ExclusionId", Nothing}, {"CreateGroups", a("CreateGroups")}}))
                For Each x In Arr(t, "exclusions")
                    maps.Add(New JObject From {{"ClientId", x("ExcludedEntityId")}, {"BridaTixId", Nothing}, {"ExclusionId", x("Id")}, {"CreateGroups", False}})
                Next
                Return Json(200, New JObject From {{"BridaTixCompanies", New JArray(companies.Select(Function(c) New JObject From {{"Id", c("id")}, {"Name", c("name")}}))}, {"ClientMappings", maps}})
            Case "POST /api/clientmappings" : Return SaveClientMappings(t, CType(body, JObject))
            Case "GET /api/auditinfos"
                Dim since = DateTime.Parse(Query(req, "startTaskTimestamp"), Nothing, Globalization.DateTimeStyles.AdjustToUniversal)
                Return Json(200, New JArray(Arr(t, "audit").Where(Function(a) CDate(a("At")) >= since.AddSeconds(-1)).Select(Function(a) ConsoleApi.Pick(CType(a, JObject), "ClientId", "OriginalValue", "CurrentValue"))))
            Case "GET /api/clientsubscriptions"
                Return Json(200, New JArray(Arr(t, "associations").Select(Function(a) ConsoleApi.Find("companies", CStr(a("BridaTixCompanyId")))).Where(Function(c) c IsNot Nothing).
                    Select(Function(c) Subscription(t, c))))
            Case "PUT /api/clientsubscriptions"
                For Each sub1 In CType(body, JArray)
                    Dim lic = License(t, S(sub1, "ClientId"))
                    For Each kv In SubscriptionFields.Where(Function(f) f.Value.StartsWith("manage")) ' the add-on flags; subscription and product stay
                        If sub1(kv.Key) IsNot Nothing AndAlso sub1(kv.Key).Type <> JTokenType.Null Then lic(kv.Value) = sub1(kv.Key)
                    Next
                Next
                Return Json(200, Nothing)
            Case "GET /api/clientassociations" : Return Json(200, New JArray(Arr(t, "associations").Select(Function(a) Association(a))))
            Case "POST /api/inventory"
                t("inventory") = body
                For Each a In Arr(t, "associations").Where(Function(x) CBool(If(x("CreateGroups"), False))).ToList ' a new location gets its group and package
                    ProvidePackages(t, CType(a, JObject), KeyOf(S(t("tenant"), "GzApiKey")))
                Next
                Return Json(200, Nothing)
            Case "GET /api/inventory/events", "GET /api/computers/events"
                Refresh(t)
                Dim kind = If(path.Contains("inventory"), "inventoryEvents", "computerEvents")
                Return Json(200, New JArray(Arr(t, kind).Where(Function(e) Not CBool(e("Handled"))).Select(Function(e) Shown(CType(e, JObject)))))
            Case "POST /api/inventory/events/handle", "POST /api/computers/events/handle"
                Refresh(t)
                Return HandleEvents(t, If(path.Contains("inventory"), "inventoryEvents", "computerEvents"), CType(body, JArray))
            Case "GET /api/computers/status" : Return Json(200, t("status"))
            Case "PUT /api/computers/status"
                t("status")("ResetComputerSync") = body
                Return Json(200, Nothing)
            Case "POST /api/computers"
                Dim computers = Obj(t, "computers")
                For Each c In If(TryCast(body("Added"), JArray), New JArray).Concat(If(TryCast(body("Updated"), JArray), New JArray))
                    computers(CStr(c("ComputerId"))) = c
                Next
                For Each id In If(TryCast(body("RemovedComputerIds"), JArray), New JArray)
                    computers.Remove(CStr(id))
                Next
                Return Json(200, Nothing)
            Case "GET /api/v2/endpoints/takeover"
                Dim last = Arr(t, "takeover").OrderByDescending(Function(x) CDate(x("LastUpdated"))).FirstOrDefault
                If last Is Nothing Then Return Text(404, "No takeover yet")
                Return Json(200, New JObject From {{"ComputerId", last("ComputerId")}, {"LatestChangeTime", last("LastUpdated")}})
            Case "PUT /api/endpoints/takeover"
                For Each x In CType(body, JArray)
                    Dim id = S(x, "ComputerId")
                    Upsert(Arr(t, "takeover"), "ComputerId", x)
                    If If(x("InstallState")?.Type, JTokenType.Null) <> JTokenType.Null Then Obj(t, "installStates")(id) = CInt(x("InstallState"))
                    If Not String.IsNullOrEmpty(S(x, "BridaTixEndpointId")) Then Associate(t, id, S(x, "BridaTixHardwareId"), S(x, "BridaTixEndpointId"))
                    If CBool(If(x("IsExcluded"), False)) Then
                        Exclude(t, id)
                    Else
                        Arr(t, "computerExclusions").Where(Function(e) CStr(e("RmmEndpointId")) = id).ToList.ForEach(Sub(e) e.Remove())
                    End If
                Next
                Return Json(200, Nothing)
            Case "GET /api/v2/deploymentinfos/latest"
                Dim last = Arr(t, "deployments").OrderByDescending(Function(x) CDate(x("LastUpdated"))).FirstOrDefault
                If last Is Nothing Then Return Text(404, "No deployment infos yet")
                Return Json(200, New JObject From {{"LatestChangeTime", last("LastUpdated")}, {"LocationId", last("LocationId")}})
            Case "POST /api/deploymentinfos"
                For Each x In CType(body, JArray)
                    Upsert(Arr(t, "deployments"), "LocationId", x)
                Next
                Return Json(200, Nothing)
            Case "GET /api/deploymentinfos"
                Return Json(200, New JArray(Arr(t, "deployments").Select(Function(d)
                                                                            Dim r = ConsoleApi.Pick(CType(d, JObject), "ClientId", "LocationId", "Workstations", "Servers", "MacOS", "Linux")
                                                                            r("GzCompanyId") = S(Association(t, S(d, "ClientId")), "BridaTixCompanyId")
                                                                            r("PackageName") = S(PackageOf(t, S(d, "ClientId"), S(d, "LocationId")), "PackageName")
                                                                            Return r
                                                                        End Function)))
            Case "GET /api/computers/exclusions" : Return Json(200, Arr(t, "computerExclusions"))
            Case "POST /api/computers/exclusions"
                For Each id In CType(body, JArray) : Exclude(t, CStr(id)) : Next
                Return Json(200, Nothing)
            Case "DELETE /api/computers/exclusions"
                For Each id In CType(body, JArray)
                    Arr(t, "computerExclusions").Where(Function(e) CStr(e("RmmEndpointId")) = CStr(id)).ToList.ForEach(Sub(e) e.Remove())
                Next
                Return Json(200, Nothing)
            Case "GET /api/computers/installstates"
                Return Json(200, New JArray(Obj(t, "installStates").Properties.Select(Function(p) New JObject From {{"ComputerId", p.Name}, {"InstallState", p.Value}})))
            Case "GET /api/computers/associations" : Return Json(200, Arr(t, "computerAssociations"))
            Case "GET /api/endpoints/tenant"
                If t("em") Is Nothing Then Return Text(404, "No endpoint-management tenant")
                Return Json(200, t("em"))
            Case "POST /api/endpoints/tenant"
                Dim status = If(S(t("em"), "IntegrationStatus"), StatusNames(CInt(body("IntegrationStatus")))) ' a status the service holds stays (--em-status)
                t("em") = New JObject From {{"IntegrationId", If(t("em")?("IntegrationId"), CType(Guid.NewGuid.ToString, JToken))}, {"RmmApiUri", "https://" & HostName},
                    {"IntegrationStatus", status}, {"RmmApiAuthType", "AuthServerToken"}, {"SynchronizeEndpointSettings", body("SynchronizeEndpointSettings")}}
                Activate(t, 77458, "emActivated", status, True)
                Return Json(200, Nothing)
            Case "PATCH /api/endpoints/tenant"
                If t("em") Is Nothing Then Return Text(404, "No endpoint-management tenant")
                For Each p In CType(body, JObject).Properties
                    Obj(CType(t("em"), JObject), "SynchronizeEndpointSettings")(p.Name) = p.Value
                Next
                Return Json(200, Nothing)
            Case "POST /api/endpoints/ondemandsync"
                Dim computers As New List(Of String)
                For Each item In CType(body("SyncItemIdentifiers"), JArray)
                    Dim type = CInt(item("ItemType")), id = S(item, "ItemId")
                    computers.AddRange(Obj(t, "computers").Properties.Select(Function(p) p.Value).
                        Where(Function(c) If(type = 3, S(c, "ComputerId") = id, If(type = 2, S(c, "LocationId") = id, S(c, "ClientId") = id))).Select(Function(c) S(c, "ComputerId")))
                Next
                For Each id In computers.Distinct.Where(Function(c) Not Excluded(t, c))
                    Dim state = If(Obj(t, "installStates")(id), CType(0, JToken))
                    Execute(t, id, If({1, 2, 4}.Contains(CInt(state)), "DetectInstall", "Install"))
                Next
                Return Json(200, New JObject From {{"TaskIdentifier", Guid.NewGuid.ToString}})
            Case "POST /api/endpoints/uninstall"
                For Each id In CType(body, JArray)
                    Execute(t, CStr(id), "Uninstall")
                Next
                Return Json(200, New JObject From {{"TaskIdentifier", Guid.NewGuid.ToString}})
            Case "POST /api/installparameter/adjustinstallerxmlurl"
                Return Text(200, New Regex("-ecs\.").Replace(CStr(body), ".", 1)) ' the installer host redirects its ECS name
            Case "GET /api/packagedefaults" ' the partner's defaults until the plug-in saves its own
                Dim defaults = If(t("packageDefaults"), ConsoleApi.Find("companies", CStr(t("partner")))?("packageDefaults"))
                If defaults Is Nothing Then Return Text(404, "No package defaults")
                Return Json(200, defaults)
            Case "PUT /api/packagedefaults"
                t("packageDefaults") = body
                Return Json(200, Nothing)
            Case "GET /api/packagemappings"
                Dim client = Query(req, "clientid"), location = Query(req, "locationid")
                Return Json(200, New JArray(Arr(t, "packageMappings").Where(Function(m) client Is Nothing OrElse S(m, "RmmCompanyId") = client).
                    Where(Function(m) location Is Nothing OrElse {location, "", "0", Nothing}.Contains(S(m, "RmmGroupId"))).OrderBy(Function(m) If(S(m, "RmmGroupId") = location, 0, 1))))
            Case "POST /api/packagemappings"
                For Each m In CType(body, JArray)
                    Arr(t, "packageMappings").Where(Function(x) S(x, "RmmCompanyId") = S(m, "RmmCompanyId") AndAlso S(x, "RmmGroupId") = S(m, "RmmGroupId")).ToList.ForEach(Sub(x) x.Remove())
                    Arr(t, "packageMappings").Add(m)
                Next
                Return Json(200, Nothing)
            Case "POST /api/packagemappings/refresh"
                For Each m In Arr(t, "packageMappings").ToList
                    Dim pkg = ConsoleApi.Find("packages", S(m, "PackageId"))
                    If pkg Is Nothing Then m.Remove() Else m("PackageName") = pkg("packageName")
                Next
                For Each a In Arr(t, "associations").ToList : ProvidePackages(t, CType(a, JObject), KeyOf(S(t("tenant"), "GzApiKey"))) : Next
                Return Json(200, Nothing)
            Case "GET /api/packages"
                Dim company = S(Association(t, Query(req, "clientid")), "BridaTixCompanyId")
                Return Json(200, New JArray(ConsoleApi.S("packages").Where(Function(p) company IsNot Nothing AndAlso CStr(p("companyId")) = company).
                    Select(Function(p) New JObject From {{"Id", p("id")}, {"Name", p("packageName")}})))
        End Select
        Return RouteWithId(req, path, body, t)
    End Function

    Function RouteWithId(req As HttpRequest, path As String, body As JToken, t As JObject) As HttpResponse
        Dim m = Regex.Match(path, "^/api/(computers/events|inventory/events|computers/exclusions|clientassociations|clientassociations/rmmcompanyid|clientassociations/bridatixcompanyid|" &
                            "computers/associations/getbyrmmendpointid|computers/associations/getbybridatixendpointid|clientsubscriptions|computers/([^/]+)/installstate)(?:/([^/]+))?$")
        If Not m.Success Then Return Text(404, "Not found")
        Dim id = If(m.Groups(3).Success, m.Groups(3).Value, m.Groups(2).Value)
        Dim found As JToken = Nothing
        Select Case req.Method & " " & Regex.Replace(m.Groups(1).Value, "^computers/[^/]+/installstate$", "computers/{id}/installstate")
            Case "GET computers/events", "GET inventory/events"
                Refresh(t)
                found = Arr(t, If(path.Contains("inventory"), "inventoryEvents", "computerEvents")).FirstOrDefault(Function(e) S(e, "Id") = id AndAlso Not CBool(e("Handled")))
                If found IsNot Nothing Then found = Shown(CType(found, JObject))
            Case "GET computers/exclusions" : found = Arr(t, "computerExclusions").FirstOrDefault(Function(e) S(e, "RmmEndpointId") = id)
            Case "GET clientassociations/rmmcompanyid"
                found = Association(t, id)
                If found IsNot Nothing Then found = Association(CType(found, JObject))
            Case "GET clientassociations/bridatixcompanyid"
                found = Arr(t, "associations").FirstOrDefault(Function(a) S(a, "BridaTixCompanyId") = id)
                If found IsNot Nothing Then found = Association(CType(found, JObject))
            Case "PATCH clientassociations"
                found = Arr(t, "associations").FirstOrDefault(Function(a) S(a, "Id") = id)
                If found IsNot Nothing Then found("FeaturesSyncMode") = CInt(body) : found("LastModifiedDate") = At() : found = JValue.CreateNull
            Case "GET computers/associations/getbyrmmendpointid" : found = Arr(t, "computerAssociations").FirstOrDefault(Function(a) S(a, "RmmEndpointId") = id)
            Case "GET computers/associations/getbybridatixendpointid" : found = Arr(t, "computerAssociations").FirstOrDefault(Function(a) S(a, "BridaTixEndpointId") = id)
            Case "PUT clientsubscriptions"
                Dim a = Association(t, id), model = TryCast(body("ProductTypeModel"), JObject)
                If a IsNot Nothing Then
                    License(t, id)("assignedProductType") = If(body("ProductTypeModel")?("ProductType"), CType(0, JToken))
                    If model IsNot Nothing Then ' the product's package: the association's configuration, and the client's packages rebuilt from it
                        ApplyProduct(License(t, id), model)
                        a("PackageConfiguration") = model.ToString(Newtonsoft.Json.Formatting.None) : a("LastModifiedDate") = At()
                        For Each pkg In Arr(t, "packageMappings").Where(Function(x) S(x, "RmmCompanyId") = id).Select(Function(x) ConsoleApi.Find("packages", S(x, "PackageId"))).Where(Function(p) p IsNot Nothing)
                            Dim made = NewPackage(t, a, CStr(pkg("companyId")), CStr(pkg("packageName")), S(pkg("settings"), "customGroupId"))
                            For Each n In {"language", "modules", "roles", "settings", "deploymentOptions"} : pkg(n) = made(n) : Next
                        Next
                    End If
                    found = JValue.CreateNull
                End If
            Case "GET computers/{id}/installstate"
                Dim state = Obj(t, "installStates")(id)
                If state IsNot Nothing Then found = New JObject From {{"ComputerId", id}, {"InstallState", state}}
        End Select
        Return If(found Is Nothing, Text(404, "Not found"), Json(200, found))
    End Function

    ''' <summary>Console API key check: the key, its company being the partner, the APIs it may use, and that an old key is of the same partner.</summary>
    Function ValidateKey(b As JObject, partner As String) As JObject
        Dim key = KeyOf(S(b, "ApiKey")), old = KeyOf(S(b, "OldApiKey"))
        Dim missing = {"companies", "licensing", "network", "packages", "push", "quarantine", "policies", "incidents"}.Where(Function(a) key IsNot Nothing AndAlso Not key("apis").Any(Function(x) CStr(x) = a)).ToArray
        Dim result = 0
        If key Is Nothing OrElse Not If(S(b, "ServerAddress"), "").StartsWith("https://") Then
            result = 1
        ElseIf CInt(If(ConsoleApi.Find("companies", CStr(key("companyId")))?("type"), 1)) <> 0 Then
            result = 3
        ElseIf (partner IsNot Nothing AndAlso CStr(key("companyId")) <> partner) OrElse (old IsNot Nothing AndAlso CStr(old("companyId")) <> CStr(key("companyId"))) Then
            result = 4
        ElseIf missing.Length > 0 Then
            result = 2
        End If
        Return New JObject From {{"ApiKeyValidationResultType", result}, {"MissingEnabledApis", New JArray(missing)}}
    End Function

    ''' <summary>Takes the tenant's registration; a status not yet confirmed is activated through the plug-in's callback 77455.</summary>
    Function RegisterTenant(t As JObject, b As JObject) As HttpResponse
        If KeyOf(S(b, "GzApiKey")) Is Nothing OrElse CStr(KeyOf(S(b, "GzApiKey"))("companyId")) <> CStr(t("partner")) Then Return Text(400, "The console API key does not belong to this partner")
        If t("tenant") Is Nothing Then t("integrationId") = Guid.NewGuid.ToString
        t("tenant") = b
        Dim cb = S(b("PushEvents"), "CallbackUrl")
        If cb IsNot Nothing Then t("callbackUrl") = CallbackSite(cb)
        SetPush(t, b("PushEvents"))
        Dim assoc As New JArray
        For Each a In If(TryCast(b("CompanyAssociations"), JArray), New JArray)
            Dim was = Association(t, S(a, "RmmCompanyId"))
            Dim n = ConsoleApi.Pick(CType(a, JObject), "RmmCompanyId", "BridaTixCompanyId", "CreatedDate", "LastModifiedDate", "CreateGroups", "PackageConfiguration", "FeaturesSyncMode")
            n("Id") = If(was?("Id"), CType(NextId(), JToken))
            If n("CreatedDate") Is Nothing Then n("CreatedDate") = At()
            If n("CreateGroups") Is Nothing Then n("CreateGroups") = False
            If n("FeaturesSyncMode") Is Nothing Then n("FeaturesSyncMode") = 0
            assoc.Add(n)
        Next
        t("associations") = assoc
        t("exclusions") = New JArray(If(TryCast(b("CompanyExclusions"), JArray), New JArray).Select(Function(x)
                                                                                                     Dim e = CType(x.DeepClone, JObject)
                                                                                                     e("Id") = NextId()
                                                                                                     Return e
                                                                                                 End Function))
        t("groups") = b("Groups")
        If b("PackageDefaults")?.Type = JTokenType.Object Then t("packageDefaults") = b("PackageDefaults")
        t("packageMappings") = If(TryCast(b("PackageMappings"), JArray), New JArray)
        t("alerts") = New JObject From {{"KeepHistoryDays", If(t("alerts")?("KeepHistoryDays"), CType(30, JToken))}, {"PushEvents", b("PushEvents")}}
        Dim asked = StatusNames(CInt(b("IntegrationStatus")))
        If t("tenantStatus") Is Nothing Then t("tenantStatus") = asked ' the first registration sets the status the service holds; then only its admin does (--tenant-status)
        Dim status = CStr(t("tenantStatus"))
        t("status")("StopComputerSync") = status = "Disabled" OrElse status = "Uninstalled"
        Activate(t, 77455, "activated", status, asked = status) ' one asking for another status isn't answered (the plug-in would register again from the callback)
        Return Json(200, Nothing)
    End Function

    ''' <summary>Calls back (77455/77458) the status the service holds when it changed since the plug-in last confirmed one, or to confirm a
    ''' registration; not while that status is on its way already (the plug-in registers again from it).</summary>
    Sub Activate(t As JObject, pluginId As Integer, field As String, status As String, Optional confirm As Boolean = False)
        If S(t, field & "Pending") = status OrElse (Not confirm AndAlso S(t, field) = status) Then Return
        t(field & "Pending") = status
        Later(Sub()
                  Dim r = CallPlugin(t, pluginId, status, "")
                  SyncLock Gate
                      If r.Item1 = 200 Then t(field) = status
                      t.Remove(field & "Pending")
                  End SyncLock
              End Sub)
    End Sub

    Sub Later(work As Action)
        Threading.ThreadPool.QueueUserWorkItem(Sub()
                                                   Threading.Thread.Sleep(1000)
                                                   work()
                                               End Sub)
    End Sub

    ''' <summary>The plug-in's site (scheme, host, port) from a callback URL or server address.</summary>
    Function CallbackSite(url As String) As String
        If url Is Nothing Then Return Nothing
        Return Regex.Replace(url.Split("?"c)(0), "/Labtech/callback\.aspx$", "", RegexOptions.IgnoreCase).TrimEnd("/"c)
    End Function

    ReadOnly PushModules As New Dictionary(Of String, String) From {{"EvtModules", "modules"}, {"EvtSVA", "sva"}, {"EvtRegistration", "registration"},
        {"EvtSupaUpdateStatus", "supa-update-status"}, {"EvtAntivirus", "av"}, {"EvtAntiphishing", "aph"}, {"EvtFirewall", "fw"}, {"EvtAdvancedThreatControl", "avc"},
        {"EvtUserControl", "uc"}, {"EvtDataProtection", "dp"}, {"EvtSvaLoad", "sva-load"}, {"EvtTaskStatus", "task-status"}, {"EvtExchangeMalware", "exchange-malware"},
        {"EvtNetworkSandboxing", "network-sandboxing"}, {"EvtActiveDirectoryCloudIntegration", "adcloud"}, {"EvtExchangeUserCredentials", "exchange-user-credentials"},
        {"EvtRansomwareMitigation", "ransomware-mitigation"}, {"EvtNetworkMonitor", "network-monitor"}, {"EvtAntiexploit", "antiexploit"}, {"EvtInstall", "install"},
        {"EvtNewIncident", "new-incident"}, {"EvtHyperDetect", "hd"}}

    ''' <summary>Sets the partner's push in the console API for the plug-in: its callback URL and token, and the modules it keeps alerts of (on
    ''' while any is); a configuration without subscriptions (a new callback URL) changes only the URL and token.</summary>
    Sub SetPush(t As JObject, pe As JToken)
        If TryCast(pe, JObject) Is Nothing Then Return
        Dim push = If(TryCast(ConsoleApi.S("push"), JObject), New JObject From {{"status", 0}, {"serviceType", "jsonRPC"}, {"subscribeToEventTypes", New JObject}})
        Dim url = S(pe, "CallbackUrl") ' a registration names the callback page; events go to its push handler
        If url IsNot Nothing AndAlso Not url.Contains("?") Then url &= "?PluginID=76456&PluginData=PushEvent"
        push("serviceSettings") = New JObject From {{"url", url}, {"authorization", pe("AuthorizationHeader")}, {"requireValidSslCertificate", True}}
        Dim subs = TryCast(pe("EventsSubscriptions"), JObject)
        If subs IsNot Nothing Then
            push("subscribeToEventTypes") = New JObject(PushModules.Select(Function(m) New JProperty(m.Value, CInt(If(subs(m.Key), 0)) <> 0)))
            push("status") = If(push("subscribeToEventTypes").Values.Any(Function(v) CBool(v)), 1, 0)
            push("subscribeToCompanies") = New JArray(t("partner"))
        End If
        ConsoleApi.S("push") = push
    End Sub

    ''' <summary>A token of the auth service for calling the site: this service enrols there with the partner's console key.</summary>
    Function CallbackToken(t As JObject, site As String) As JObject
        For attempt = 1 To 2
            Dim key As String
            SyncLock Gate
                key = S(t, "authKey")
                If key Is Nothing Then
                    Dim reg = t("tenant")
                    Dim r = AuthService.Handle(New HttpRequest With {.Method = "POST", .Path = "/api/enrolment", .Body = New JObject From {
                        {"gzApiKey", reg("GzApiKey")}, {"gzServer", reg("GzServerAddress")}, {"type", "clientapi"},
                        {"identifiers", New JArray(New JObject From {{"Type", "clientserveraddress"}, {"Value", "https://" & HostName}})}}.ToString})
                    If r.Status <> 200 Then Throw New Exception("Enrolment refused: " & Encoding.UTF8.GetString(r.Data))
                    key = CStr(JObject.Parse(Encoding.UTF8.GetString(r.Data))("primarykey"))
                    t("authKey") = key
                End If
            End SyncLock
            Dim rq As New HttpRequest With {.Method = "POST", .Path = "/api/authorize", .Body = New JObject From {{"permissions", New JArray("resourceserveraccess")},
                {"identifiers", New JArray(New JObject From {{"Type", "resourceserveraddress"}, {"Value", site}})}, {"minutes", 120}}.ToString}
            rq.Headers("X-API-KEY") = key
            Dim a = AuthService.Handle(rq)
            If a.Status = 200 Then Return JObject.Parse(Encoding.UTF8.GetString(a.Data))
            SyncLock Gate
                t.Remove("authKey")
            End SyncLock
        Next
        Throw New Exception("No token from the auth service")
    End Function

    ''' <summary>Calls the plug-in's callback page with a token; returns its status and body (0 when it can't be reached).</summary>
    Function CallPlugin(t As JObject, pluginId As Integer, data As String, extra As String) As Tuple(Of Integer, String)
        Dim site As String
        SyncLock Gate
            site = S(t, "callbackUrl")
        End SyncLock
        Dim result As Tuple(Of Integer, String)
        Try
            If site Is Nothing Then Throw New Exception("the plug-in sent no callback URL")
            Dim token = CallbackToken(t, site)
            Dim rq = CType(WebRequest.Create($"{site}/Labtech/callback.aspx?PluginID={pluginId}&PluginData={Uri.EscapeDataString(data)}{extra}"), HttpWebRequest)
            rq.Method = "POST" : rq.ContentLength = 0 : rq.Timeout = 600000
            rq.Headers("X-AuthServer-Token") = CStr(token("message"))
            rq.Headers("X-AuthServer-Certificate") = CStr(token("certificate"))
            Try
                Using r = CType(rq.GetResponse(), HttpWebResponse), sr As New StreamReader(r.GetResponseStream)
                    result = Tuple.Create(CInt(r.StatusCode), sr.ReadToEnd)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using r = CType(ex.Response, HttpWebResponse), sr As New StreamReader(r.GetResponseStream)
                    result = Tuple.Create(CInt(r.StatusCode), sr.ReadToEnd)
                End Using
            End Try
        Catch ex As Exception
            result = Tuple.Create(0, ex.Message)
        End Try
        SyncLock Gate
            t("reachable") = result.Item1 <> 0
            Log(t, $"callback {pluginId} {data}", $"{result.Item1} {result.Item2}")
        End SyncLock
        Console.WriteLine($"callback {pluginId} {data} -> {result.Item1} {result.Item2}")
        Return result
    End Function

    ''' <summary>/api/verifyconnection: the plug-in's presence page (77454) answers on the site (or its web port when the host alone is given).</summary>
    Function Probe(site As String) As Boolean
        If site Is Nothing Then Return False
        SyncLock Gate
            Dim known = Tenants.Values.Select(Function(x) S(x, "callbackUrl")).FirstOrDefault(Function(u) u IsNot Nothing AndAlso New Uri(u).Host = New Uri(site).Host)
            site = If(known, If(New Uri(site).IsDefaultPort, $"{site.TrimEnd("/"c)}:{webPort}", site))
        End SyncLock
        Try
            Using wc As New WebClient()
                Return wc.DownloadString($"{site}/Labtech/callback.aspx?PluginID=77454&PluginData=none").Contains("Plugin presence is confirmed")
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function Association(t As JObject, rmmCompanyId As String) As JObject
        Return CType(Arr(t, "associations").FirstOrDefault(Function(a) S(a, "RmmCompanyId") = rmmCompanyId), JObject)
    End Function

    Function Association(a As JObject) As JObject
        Return ConsoleApi.Pick(a, "Id", "RmmCompanyId", "BridaTixCompanyId", "CreatedDate", "LastModifiedDate", "PackageConfiguration", "FeaturesSyncMode")
    End Function

    Function PackageOf(t As JObject, client As String, location As String) As JToken
        Return Arr(t, "packageMappings").Where(Function(m) S(m, "RmmCompanyId") = client AndAlso {location, "", "0", Nothing}.Contains(S(m, "RmmGroupId"))).
            OrderBy(Function(m) If(S(m, "RmmGroupId") = location, 0, 1)).FirstOrDefault
    End Function

    Sub Upsert(list As JArray, keyName As String, item As JToken)
        list.Where(Function(x) S(x, keyName) = S(item, keyName)).ToList.ForEach(Sub(x) x.Remove())
        list.Add(item)
    End Sub

    Sub Exclude(t As JObject, computerId As String)
        If Not Excluded(t, computerId) Then Arr(t, "computerExclusions").Add(New JObject From {{"Id", NextId()}, {"RmmEndpointId", computerId}})
    End Sub

    Function Excluded(t As JObject, computerId As String) As Boolean
        Return Arr(t, "computerExclusions").Any(Function(e) S(e, "RmmEndpointId") = computerId)
    End Function

    Sub Associate(t As JObject, computerId As String, hardwareId As String, endpointId As String)
        Upsert(Arr(t, "computerAssociations"), "RmmEndpointId", New JObject From {{"RmmEndpointId", computerId}, {"BridaTixHardwareId", hardwareId}, {"BridaTixEndpointId", endpointId}})
    End Sub

    ReadOnly SubscriptionFields As New Dictionary(Of String, String) From {{"SubscriptionType", "subscriptionType"}, {"AssignedProductType", "assignedProductType"},
        {"EmailSecurity", "manageEmailSecurity"}, {"PatchManagement", "managePatchManagement"}, {"Edr", "manageEventCorrelator"}, {"SecurityForExchange", "manageExchange"},
        {"SandboxAnalyzer", "manageSandboxAnalyzer"}, {"FullDiskEncryption", "manageEncryption"}, {"HyperDetect", "manageHyperDetect"}, {"SecurityForVirtualizedEnvironments", "manageRemoteEnginesScanning"}}

    ''' <summary>A product choice (ProductTypeModel) on a licence: its product type and the add-ons it sets.</summary>
    Sub ApplyProduct(lic As JObject, model As JToken)
        If TryCast(model, JObject) Is Nothing Then Return
        If model("ProductType") IsNot Nothing Then lic("assignedProductType") = model("ProductType")
        For Each f In If(TryCast(model("ProductAddons"), JObject), New JObject).Properties.Where(Function(x) x.Value.Type <> JTokenType.Null)
            lic("manage" & f.Name) = f.Value
        Next
    End Sub

    ''' <summary>The console licence of the company a client is associated with.</summary>
    Function License(t As JObject, clientId As String) As JObject
        Dim c = ConsoleApi.Find("companies", S(Association(t, clientId), "BridaTixCompanyId"))
        If c Is Nothing Then Throw New Exception($"Client {clientId} has no associated company")
        Return Obj(c, "license")
    End Function

    Function Subscription(t As JObject, c As JObject) As JObject
        Dim r As New JObject From {{"ClientId", Arr(t, "associations").FirstOrDefault(Function(a) S(a, "BridaTixCompanyId") = CStr(c("id")))("RmmCompanyId")}}
        For Each kv In SubscriptionFields
            r(kv.Key) = If(c("license")?(kv.Value), JValue.CreateNull)
        Next
        Return r
    End Function

    ''' <summary>Client mappings from the dashboard: associate, create the company (-2), exclude (-3) or drop (-1); the changes are audited.</summary>
    Function SaveClientMappings(t As JObject, b As JObject) As HttpResponse
        Dim started = DateTime.UtcNow, key = KeyOf(S(t("tenant"), "GzApiKey")), errors As New List(Of String)
        If key Is Nothing Then Return Text(400, "No tenant registered")
        Dim config = If(b("ProductType")?.Type = JTokenType.Object, b("ProductType").ToString(Newtonsoft.Json.Formatting.None), Nothing)
        For Each m In CType(b("ClientMappings"), JArray)
            Dim client = S(m, "ClientId"), target = S(m, "BridaTixId"), was = Association(t, client)
            Dim before = If(S(was, "BridaTixCompanyId"), If(Arr(t, "exclusions").Any(Function(x) S(x, "ExcludedEntityId") = client), "-3", "-1"))
            Try
                If target = "-2" Then
                    Dim lic = ConsoleApi.Find("companies", CStr(key("companyId")))("license")
                    Dim ls As New JObject From {{"type", lic("subscriptionType")}, {"assignedProductType", lic("assignedProductType")}}
                    ApplyProduct(ls, b("ProductType"))
                    Dim create = Function(name As String) CStr(ConsoleApi.Invoke("createCompany", New JObject From {{"type", 1}, {"name", name}, {"licenseSubscription", ls}}, key))
                    Try
                        target = create(S(m, "Name"))
                    Catch ex As RpcError When ex.Message.Contains("Name already exists") ' retried as the plug-in's own creation does
                        target = create(S(m, "Name") & "_" & AuthService.Secret(3))
                    End Try
                End If
                If target <> "-1" AndAlso target <> "-3" AndAlso (ConsoleApi.Find("companies", target) Is Nothing OrElse Not ConsoleApi.IsUnder(target, CStr(key("companyId")))) Then
                    Throw New Exception($"Company {target} not found")
                End If
                Arr(t, "exclusions").Where(Function(x) S(x, "ExcludedEntityId") = client).ToList.ForEach(Sub(x) x.Remove())
                was?.Remove()
                If target = "-3" Then
                    Arr(t, "exclusions").Add(New JObject From {{"Id", NextId()}, {"ExcludedEntityId", client}, {"ExclusionType", 1}, {"CreatedDate", At()}})
                ElseIf target <> "-1" Then
                    Arr(t, "associations").Add(New JObject From {{"Id", If(was?("Id"), CType(NextId(), JToken))}, {"RmmCompanyId", client}, {"BridaTixCompanyId", target},
                        {"CreatedDate", If(was?("CreatedDate"), CType(At(), JToken))}, {"LastModifiedDate", At()}, {"CreateGroups", m("CreateGroups")},
                        {"PackageConfiguration", If(config IsNot Nothing, CType(config, JToken), was?("PackageConfiguration"))}, {"FeaturesSyncMode", m("FeaturesSyncMode")}})
                    ProvidePackages(t, Association(t, client), key)
                End If
                If before <> target Then Arr(t, "audit").Add(New JObject From {{"At", At()}, {"ClientId", client}, {"OriginalValue", before}, {"CurrentValue", target}})
            Catch ex As Exception
                errors.Add($"{client}: {ex.Message.Split("|"c).Last}")
            End Try
        Next
        Dim generated = Refresh(t)
        Return Json(200, New JObject From {{"Id", NextId()}, {"CreatedDate", started}, {"TaskType", 1}, {"TaskRunType", 1}, {"TaskStatusType", If(errors.Count = 0, 4, 5)},
            {"AdminId", "0"}, {"StartTime", started}, {"EndTime", DateTime.UtcNow}, {"Result", If(errors.Count = 0, "Client mappings saved", String.Join("; ", errors))},
            {"Timestamp", DateTime.UtcNow}, {"GeneratedEvents", generated}, {"HandledEvents", 0}})
    End Function

    ReadOnly PackageModules As New Dictionary(Of String, String) From {{"AdvancedThreatControl", "atc"}, {"AdvancedAntiExploit", "advancedAntiExploit"}, {"DeviceControl", "deviceControl"},
        {"EdrSensor", "edrSensor"}, {"Encryption", "encryption"}, {"Firewall", "firewall"}, {"ContentControl", "contentControl"}, {"NetworkAttackDefense", "networkAttackDefense"},
        {"PowerUser", "powerUser"}, {"PatchManagement", "patchManagement"}}

    ''' <summary>A console package for a mapped client: modules, roles and settings from the client's product configuration, else from the package defaults.</summary>
    Function NewPackage(t As JObject, a As JObject, company As String, name As String, groupId As String) As JObject
        Dim conf = If(S(a, "PackageConfiguration") Is Nothing, Nothing, TryCast(JObject.Parse(S(a, "PackageConfiguration"))("ProductPackage"), JObject))
        Dim defaults = TryCast(t("packageDefaults"), JObject)
        Dim part = Function(n As String) If(TryCast(conf?(n), JObject), defaults)
        Dim flag = Function(o As JObject, n As String) If(CStr(o?(n)) = "True", 1, 0)
        Dim modules As New JObject From {{"antimalware", 1}}
        For Each kv In PackageModules : modules(kv.Value) = flag(part("Modules"), kv.Key) : Next
        Dim dep = TryCast(conf?("DeploymentOptions"), JObject), proxy = TryCast(dep?("ProxySettings"), JObject)
        Return New JObject From {{"companyId", company}, {"packageName", name}, {"description", name & " [made by the client API]"}, {"language", If(S(part("Settings"), "Language"), "en_US")},
            {"modules", modules}, {"roles", New JObject From {{"exchange", flag(part("Roles"), "Exchange")}}}, {"settings", New JObject From {
            {"removeCompetitors", flag(part("Settings"), "RemoveCompetitors")}, {"uninstallPassword", If(S(part("Settings"), "UninstallPassword"), "")}, {"customGroupId", groupId}}},
            {"deploymentOptions", New JObject From {{"type", If(dep?("Type"), 1)}, {"relayId", dep?("RelayId")}, {"useCommunicationProxy", If(dep?("UseCommunicationProxy"), False)},
            {"proxyServer", proxy?("ProxyServer")}, {"proxyPort", proxy?("ProxyPort")}, {"proxyUsername", proxy?("ProxyUsername")}, {"proxyPassword", proxy?("ProxyPassword")}}}}
    End Function

    ''' <summary>The service's side of a mapped client (client mappings saved, package mappings refreshed): with "Create Location based Groups"
    ''' a console group and package for each of the client's locations, else one package for the client, each mapped; the company's existing
    ''' packages are used where they fit, mappings to packages gone from the company are dropped.</summary>
    Sub ProvidePackages(t As JObject, a As JObject, key As JObject)
        Dim client = S(a, "RmmCompanyId"), company = S(a, "BridaTixCompanyId"), maps = Arr(t, "packageMappings")
        Dim owned = ConsoleApi.S("packages").Where(Function(p) CStr(p("companyId")) = company).ToList
        maps.Where(Function(m) S(m, "RmmCompanyId") = client AndAlso Not owned.Any(Function(p) CStr(p("id")) = S(m, "PackageId"))).ToList.ForEach(Sub(m) m.Remove())
        If ConsoleApi.Find("companies", company) Is Nothing Then Return
        Dim inv = If(TryCast(t("inventory"), JObject), New JObject)
        Dim clientName = If(S(If(inv("Companies"), New JArray).FirstOrDefault(Function(c) S(c, "Id") = client), "Name"), client)
        Dim targets = New List(Of JToken) From {New JObject From {{"Id", "0"}}}
        If CBool(If(a("CreateGroups"), False)) Then targets = If(TryCast(inv("Groups"), JArray), Arr(t, "groups")).Where(Function(g) S(g, "CompanyId") = client).ToList
        For Each target In targets
            Dim location = S(target, "Id"), m = maps.FirstOrDefault(Function(x) S(x, "RmmCompanyId") = client AndAlso S(x, "RmmGroupId") = location)
            If m IsNot Nothing Then m("PackageName") = owned.First(Function(p) CStr(p("id")) = S(m, "PackageId"))("packageName") : Continue For
            Dim group = "", name = "Deployment Package - " & clientName & If(location = "0", "", "\" & S(target, "Name"))
            If location <> "0" Then
                Dim root = ConsoleApi.Children("groups", company).FirstOrDefault(Function(g) CStr(g("name")) = "Computers and Groups")
                group = S(ConsoleApi.Children("groups", S(root, "id")).FirstOrDefault(Function(g) Same(S(g, "name"), S(target, "Name"))), "id")
                If group Is Nothing Then group = CStr(ConsoleApi.Invoke("createCustomGroup", New JObject From {{"parentId", company}, {"groupName", target("Name")}}, key))
            End If
            Dim pkg = owned.FirstOrDefault(Function(p) If(S(p("settings"), "customGroupId"), "") = group OrElse CStr(p("packageName")) = name)
            If pkg Is Nothing Then pkg = ConsoleApi.Find("packages", CStr(ConsoleApi.Invoke("createPackage", NewPackage(t, a, company, name, group), key)("records")(0)))
            maps.Add(New JObject From {{"PackageId", pkg("id")}, {"PackageName", pkg("packageName")}, {"RmmCompanyId", client}, {"RmmGroupId", location},
                {"Workstations", False}, {"Servers", False}, {"MacOS", False}, {"Linux", False}})
        Next
    End Sub

    ''' <summary>An agent's outcome: "state|company|group|hardware id" sets the install state and the computer's association.</summary>
    Function CommandResult(t As JObject, b As JObject) As HttpResponse
        Log(t, "/api/computercommandresult", b)
        Dim id = S(b, "ComputerId"), parts = If(S(b, "Output"), "").Trim.Split("|"c)
        Dim ok = Same(S(b, "IsSuccessful"), "True")
        Dim state As Integer
        If parts.Length >= 4 AndAlso Integer.TryParse(parts(0), state) Then
            Obj(t, "installStates")(id) = state
            Dim hw = parts(3).Trim
            If state = 0 OrElse hw = "" Then
                Arr(t, "computerAssociations").Where(Function(a) S(a, "RmmEndpointId") = id).ToList.ForEach(Sub(a) a.Remove())
            Else
                Dim ep = ConsoleApi.S("endpoints").FirstOrDefault(Function(e) Same(S(e, "hardwareId"), hw))
                Associate(t, id, hw, S(ep, "id"))
            End If
        ElseIf CInt(If(b("OperationType"), 0)) = 3 AndAlso ok Then
            Obj(t, "installStates")(id) = 0
            Arr(t, "computerAssociations").Where(Function(a) S(a, "RmmEndpointId") = id).ToList.ForEach(Sub(a) a.Remove())
        End If
        Return Json(200, Nothing)
    End Function

    ''' <summary>Install parameters from the console package mapped to the computer's location (its installation links).</summary>
    Function InstallParams(t As JObject, computer As JToken) As JObject
        Dim pkg = ConsoleApi.Find("packages", S(PackageOf(t, S(computer, "ClientId"), S(computer, "LocationId")), "PackageId"))
        If pkg Is Nothing Then Return Nothing
        Dim links = ConsoleApi.InstallLinks(pkg, ConsoleApi.Find("companies", CStr(pkg("companyId"))))
        Dim win = CStr(links("installLinkWindows")), b64 = Regex.Match(win, "\[(.+)\]").Groups(1).Value.Replace("-", "/")
        Dim defaults = If(TryCast(t("packageDefaults"), JObject), New JObject)
        Return New JObject From {{"downloadURLWindowsSetupDownloader", win}, {"xmlURL", Encoding.ASCII.GetString(Convert.FromBase64String(b64))},
            {"downloadURLMAC", links("installLinkMac")}, {"downloadURLMACARM", links("installLinkMacArm")}, {"downloadURLMACDownloader", links("installLinkMacDownloader")},
            {"downloadURLLinux", links("installLinkLinux")}, {"ForceResumeAfterReboot", 1}, {"RebootIfNeeded", 0},
            {"SkipCompetitors", If(CBool(If(defaults("RemoveCompetitors"), False)), 0, 1)}, {"KeepSettings", 0}, {"automaticDeployment", False},
            {"isEndpointManagementRegistrationActive", True}}
    End Function

    ''' <summary>Has the plug-in run an operation on a computer through its callback 77457.</summary>
    Sub Execute(t As JObject, computerId As String, operation As String)
        Dim data As JObject
        If operation = "Uninstall" Then
            data = New JObject From {{"HardwareId", S(Arr(t, "computerAssociations").FirstOrDefault(Function(a) S(a, "RmmEndpointId") = computerId), "BridaTixHardwareId")}}
        Else
            data = InstallParams(t, Obj(t, "computers")(computerId))
            If data Is Nothing Then
                Log(t, "ondemandsync", $"Computer {computerId}: no package mapped to its location")
                Return
            End If
        End If
        Obj(t, "installStates")(computerId) = If(operation = "Install", 21, If(operation = "Uninstall", 20, 99))
        Dim json = data.ToString(Newtonsoft.Json.Formatting.None)
        Later(Sub() CallPlugin(t, 77457, computerId, $"&operationType={operation}&data={Uri.EscapeDataString(json)}"))
    End Sub

    ''' <summary>Raises the events the kept state calls for (one per condition), drops those whose condition is gone; returns how many were raised.</summary>
    Function Refresh(t As JObject) As Integer
        Dim raised = 0
        For Each kind In {"inventoryEvents", "computerEvents"}
            Dim current = If(kind = "inventoryEvents", InventoryConditions(t), ComputerConditions(t)).ToList
            Dim list = Arr(t, kind)
            For Each e In list.Where(Function(x) Not current.Any(Function(c) CStr(c("Key")) = CStr(x("Key")))).ToList : e.Remove() : Next
            For Each c In current.Where(Function(x) Not list.Any(Function(e) CStr(e("Key")) = CStr(x("Key"))))
                c("Id") = NextId() : c("Handled") = False
                c(If(kind = "inventoryEvents", "CreatedDate", "Timestamp")) = At()
                list.Add(c) : raised += 1
            Next
        Next
        Return raised
    End Function

    Function Actions(autoText As String, descriptionName As String) As JArray
        Return New JArray(New JObject From {{"ActionType", ActAuto}, {descriptionName, autoText}, {"ShowDetails", False}, {"IsDefault", True}},
                          New JObject From {{"ActionType", ActManual}, {descriptionName, "Handle it manually"}, {"ShowDetails", True}, {"IsDefault", False}},
                          New JObject From {{"ActionType", ActIgnore}, {descriptionName, "Ignore the event"}, {"ShowDetails", False}, {"IsDefault", False}})
    End Function

    ''' <summary>Company events: the associated company was deleted in the console, the client left the inventory, or an unassociated client has a console company of its name.</summary>
    Iterator Function InventoryConditions(t As JObject) As IEnumerable(Of JObject)
        Dim companies = TryCast(t("inventory")?("Companies"), JArray)
        Dim nameFor = Function(id As String) S(companies?.FirstOrDefault(Function(c) S(c, "Id") = id), "Name")
        For Each a In Arr(t, "associations")
            Dim c = ConsoleApi.Find("companies", S(a, "BridaTixCompanyId")), rmm = S(a, "RmmCompanyId")
            Dim type = If(c Is Nothing, "Destination Deleted", If(companies IsNot Nothing AndAlso nameFor(rmm) Is Nothing, "Source Deleted", Nothing))
            If type Is Nothing Then Continue For
            Yield New JObject From {{"Key", type & ":" & rmm}, {"EventTypeName", type}, {"EntityType", 1}, {"RmmItemId", rmm}, {"RmmItemName", If(nameFor(rmm), rmm)},
                {"BridaTixItemId", a("BridaTixCompanyId")}, {"BridaTixItemName", If(c?("name"), a("BridaTixCompanyId"))}, {"Title", $"{type}: client {If(nameFor(rmm), rmm)}"},
                {"Description", If(c Is Nothing, "The associated company no longer exists in the console.", "The client is no longer in the RMM inventory.")},
                {"HandlingActions", Actions("Delete the association", "ActionDescription")}, {"ChildrenEvents", New JArray}}
        Next
        For Each rc In If(companies, New JArray)
            Dim id = S(rc, "Id")
            If Association(t, id) IsNot Nothing OrElse Arr(t, "exclusions").Any(Function(x) S(x, "ExcludedEntityId") = id) Then Continue For
            Dim match = ConsoleApi.S("companies").FirstOrDefault(Function(c) Same(S(c, "name"), S(rc, "Name")) AndAlso Not CBool(If(c("folder"), False)) AndAlso ConsoleApi.IsUnder(CStr(c("id")), CStr(t("partner"))))
            If match Is Nothing OrElse Arr(t, "associations").Any(Function(a) S(a, "BridaTixCompanyId") = CStr(match("id"))) Then Continue For
            Yield New JObject From {{"Key", "Missing Association Found:" & id}, {"EventTypeName", "Missing Association Found"}, {"EntityType", 1}, {"RmmItemId", id},
                {"RmmItemName", rc("Name")}, {"BridaTixItemId", match("id")}, {"BridaTixItemName", match("name")}, {"Title", $"Client {rc("Name")} matches a console company"},
                {"Description", "The client has no association; a console company has its name."}, {"HandlingActions", Actions("Associate the client with the company", "ActionDescription")},
                {"ChildrenEvents", New JArray}}
        Next
    End Function

    ''' <summary>Computer events for computers of associated clients: no association (an endpoint of that name exists, or none does), the endpoint deleted, or moved to another company.</summary>
    Iterator Function ComputerConditions(t As JObject) As IEnumerable(Of JObject)
        For Each p In Obj(t, "computers").Properties
            Dim c = p.Value, id = p.Name, a = Association(t, S(c, "ClientId"))
            If a Is Nothing OrElse Excluded(t, id) Then Continue For
            Dim target = S(a, "BridaTixCompanyId"), ca = Arr(t, "computerAssociations").FirstOrDefault(Function(x) S(x, "RmmEndpointId") = id)
            Dim ep As JObject, type As String
            If ca Is Nothing OrElse String.IsNullOrEmpty(S(ca, "BridaTixEndpointId")) Then
                ep = CType(ConsoleApi.S("endpoints").FirstOrDefault(Function(e) Same(S(e, "name"), S(c, "Name")) AndAlso ConsoleApi.IsUnder(CStr(e("id")), target)), JObject)
                type = If(ep Is Nothing, "Destination Creation", "Missing Association Found")
            Else
                ep = ConsoleApi.Find("endpoints", S(ca, "BridaTixEndpointId"))
                type = If(ep Is Nothing, "Destination Deleted", If(ConsoleApi.IsUnder(CStr(ep("id")), target), Nothing, "Destination Moved"))
            End If
            If type Is Nothing OrElse (type = "Destination Creation" AndAlso {1, 20, 21, 99}.Contains(CInt(If(Obj(t, "installStates")(id), 0)))) Then Continue For
            Dim auto = If(type = "Destination Creation", "Install the endpoint", If(type = "Missing Association Found", "Associate the endpoint",
                       If(type = "Destination Moved", "Move the endpoint back to its company", "Delete the association")))
            Yield New JObject From {{"Key", type & ":" & id}, {"EventTypeName", type}, {"RmmEndpointId", id}, {"RmmEndpointName", c("Name")},
                {"BridaTixEndpointId", ep?("id")}, {"BridaTixEndpointName", ep?("name")}, {"CurrentCompanyId", If(ep Is Nothing, Nothing, ConsoleApi.CompanyOf(CStr(ep("id")))?("id"))},
                {"TargetCompanyId", target}, {"CurrentGroupId", ep?("groupId")}, {"TargetGroupId", c("LocationId")}, {"Title", $"{type}: {c("Name")}"},
                {"Description", $"Computer {c("Name")} of client {c("ClientId")}"}, {"HandlingActions", Actions(auto, "ActionDetails")}}
        Next
    End Function

    Function Shown(e As JObject) As JObject
        Dim r = CType(e.DeepClone, JObject)
        For Each n In {"Key", "Handled", "HandledWith"} : r.Remove(n) : Next
        Return r
    End Function

    ''' <summary>Handles events: the automatic action does what the event proposes; every handled event leaves the list.</summary>
    Function HandleEvents(t As JObject, kind As String, requests As JArray) As HttpResponse
        Dim events = requests.Select(Function(h) Arr(t, kind).FirstOrDefault(Function(e) S(e, "Id") = S(h, "EventId") AndAlso Not CBool(e("Handled")))).ToList
        If events.Any(Function(e) e Is Nothing) Then Return Text(404, "Event not found or already handled")
        For i = 0 To events.Count - 1
            Dim e = events(i), info = requests(i)("EventOptions")?("EventHandleInfo")
            If CInt(If(info?("ActionType"), 0)) = ActAuto Then
                Dim type = S(e, "EventTypeName"), key = KeyOf(S(t("tenant"), "GzApiKey"))
                If kind = "inventoryEvents" Then
                    If type = "Missing Association Found" Then
                        Arr(t, "associations").Add(New JObject From {{"Id", NextId()}, {"RmmCompanyId", e("RmmItemId")}, {"BridaTixCompanyId", e("BridaTixItemId")},
                            {"CreatedDate", At()}, {"CreateGroups", False}, {"FeaturesSyncMode", 0}})
                    Else
                        Association(t, S(e, "RmmItemId"))?.Remove()
                    End If
                Else
                    Dim id = S(e, "RmmEndpointId")
                    Select Case type
                        Case "Missing Association Found" : Associate(t, id, S(ConsoleApi.Find("endpoints", S(e, "BridaTixEndpointId")), "hardwareId"), S(e, "BridaTixEndpointId"))
                        Case "Destination Creation" : Execute(t, id, "Install")
                        Case "Destination Deleted" : Arr(t, "computerAssociations").Where(Function(a) S(a, "RmmEndpointId") = id).ToList.ForEach(Sub(a) a.Remove())
                        Case "Destination Moved"
                            Dim root = ConsoleApi.Children("groups", S(e, "TargetCompanyId")).FirstOrDefault(Function(g) CStr(g("name")) = "Computers and Groups")
                            If root IsNot Nothing Then ConsoleApi.Find("endpoints", S(e, "BridaTixEndpointId"))("groupId") = root("id")
                    End Select
                End If
            End If
            e("Handled") = True : e("HandledWith") = info
        Next
        Return Json(200, Nothing)
    End Function

    ''' <summary>Server side of --callback: asks the plug-in of the partner whose console key authenticates the request.</summary>
    Function AskPluginServer(req As HttpRequest, body As JToken) As HttpResponse
        Dim auth = If(req.Header("Authorization"), "")
        Dim key = If(auth.StartsWith("Basic "), KeyOf(Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6))).Split(":"c)(0)), Nothing)
        If key Is Nothing Then Return Text(401, "Invalid API key")
        Dim t As JObject = Nothing
        SyncLock Gate
            If Not Tenants.TryGetValue(CStr(key("companyId")), t) OrElse t("tenant") Is Nothing Then Return Text(404, "The plug-in has registered no tenant")
            If S(body, "kind").EndsWith("-status") Then Return SetStatus(t, S(body, "kind"), CStr(body("ids")(0)))
        End SyncLock
        Dim r = If(S(body, "kind") = "statistics", CallPlugin(t, 77456, "statistics", ""),
                   CallPlugin(t, 78010, New JArray(body("ids").Select(Function(i) CInt(i))).ToString(Newtonsoft.Json.Formatting.None), ""))
        Return Text(If(r.Item1 = 0, 502, r.Item1), r.Item2)
    End Function

    ''' <summary>The service admin's action (--tenant-status / --em-status): the status the service holds for the tenant; a change is called back.</summary>
    Function SetStatus(t As JObject, kind As String, name As String) As HttpResponse
        Dim status = StatusNames.Values.FirstOrDefault(Function(n) Same(n, name))
        If status Is Nothing Then Return Text(400, "Status: " & String.Join(" | ", StatusNames.Values))
        If kind = "em-status" Then
            If t("em") Is Nothing Then Return Text(404, "No endpoint-management tenant")
            t("em")("IntegrationStatus") = status
            Activate(t, 77458, "emActivated", status)
        Else
            t("tenantStatus") = status
            t("status")("StopComputerSync") = status = "Disabled" OrElse status = "Uninstalled"
            Activate(t, 77455, "activated", status)
        End If
        Return Text(200, $"{kind} {status}")
    End Function

    ''' <summary>Client side of --callback: statistics | mappings id...</summary>
    Function AskPlugin(args As String(), port As String) As Integer
        If args.Length = 0 OrElse Not {"statistics", "mappings"}.Contains(args(0)) Then Console.Error.WriteLine("--callback statistics | --callback mappings <PSA company id> ...") : Return 2
        Return PostSwitch($"https://{HostName}:{port}/stub/callback", ConsoleApi.S("apiKeys")(0)("key").ToString, New JObject From {{"kind", args(0)}, {"ids", New JArray(args.Skip(1).ToArray)}}.ToString)
    End Function
End Module
