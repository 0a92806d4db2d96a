' Stand-in of the PSA relay (setting CWManageStubUrl): registrations of the plug-in, checked against the PSA
' credentials it holds; the PSA's companies, agreement types, agreements, products and service priorities
' (seed.json "psa"); the company mappings it is sent, shown with their issues; health, which tries the plug-in's
' presence callback 77454.
Module PsaRelay
    Const Address As String = "https://cwpsa.rmm.example"
    Friend ReadOnly Registrations As New List(Of JObject)

    Function Psa() As JObject
        Return CType(ConsoleApi.S("psa"), JObject)
    End Function

    Function Json(status As Integer, o As JToken) As HttpResponse
        Return New HttpResponse(status, o.ToString(Newtonsoft.Json.Formatting.None))
    End Function

    Function CredentialsOk(url As String, companyId As String, publicKey As String, privateKey As String) As Boolean
        Dim c = Psa()("credentials")
        Return url IsNot Nothing AndAlso String.Equals(url.Replace("https://", "").TrimEnd("/"c), CStr(c("url")), StringComparison.OrdinalIgnoreCase) AndAlso
            String.Equals(companyId, CStr(c("companyId")), StringComparison.OrdinalIgnoreCase) AndAlso
            publicKey = CStr(c("publicKey")) AndAlso privateKey = CStr(c("privateKey"))
    End Function

    Function Handle(req As HttpRequest) As HttpResponse
        If Not AuthService.Authorized(req, Address) Then Return Json(401, New JObject From {{"errors", New JArray("Missing or invalid authorization token")}})
        Dim route = req.Method & " " & req.Path.ToLowerInvariant
        Dim reg As JObject
        SyncLock ConsoleApi.Gate
            reg = Registrations.FirstOrDefault(Function(r) CStr(r("RegistrationId")) = req.Header("X-RegistrationId"))
        End SyncLock
        If route = "GET /api/health" Then Return Json(200, New JObject From {{"HealthStatus", 2}, {"CanConnectToCWAServer", reg IsNot Nothing AndAlso ReachesPlugin(reg)}})
        Dim body = If(String.IsNullOrWhiteSpace(req.Body), New JObject, JToken.Parse(req.Body))
        SyncLock ConsoleApi.Gate
            If route = "POST /api/registration" Then Return Register(CType(body, JObject))
            If reg Is Nothing AndAlso route.StartsWith("POST /api/companymappings") Then Return Json(404, New JObject From {{"errors", New JArray("Unknown registration")}})
            Dim credsOk = CredentialsOk(req.Header("ManageUrl"), req.Header("CompanyId"), req.Header("PublicKey"), req.Header("PrivateKey"))
            Select Case route
                Case "GET /api/configuration" ' before the panel registers: an empty, disabled configuration
                    Dim billing = reg?("DefaultBillingInfo")
                    Dim ok = reg IsNot Nothing AndAlso CBool(reg("AreCredentialsValid"))
                    If reg Is Nothing Then reg = New JObject From {{"IsEnabled", False}, {"AgreementStatuses", 0}, {"NotifyMissingActiveAgreementViaTicket", False}}
                    Return Json(200, New JObject From {{"DefaultAgreementTypeId", billing?("DefaultAgreementTypeId")}, {"DefaultProductId", billing?("DefaultProductId")},
                        {"PublicKey", reg("PublicKey")}, {"IsEnabled", reg("IsEnabled")}, {"AreCredentialsValid", ok},
                        {"AvailableProducts", If(ok, Psa()("products"), New JArray)}, {"AvailableAgreementTypes", If(ok, Psa()("agreementTypes"), New JArray)},
                        {"AvailableServicePriorities", If(ok, Psa()("servicePriorities"), New JArray)}, {"AgreementStatuses", reg("AgreementStatuses")},
                        {"NotifyMissingActiveAgreementViaTicket", reg("NotifyMissingActiveAgreementViaTicket")}, {"TicketPriorityId", reg("TicketPriorityId")}})
                Case "GET /api/configuration/agreements", "GET /api/configuration/products", "GET /api/configuration/servicepriorities"
                    If Not credsOk Then Return Json(400, New JObject From {{"errors", New JArray("The PSA credentials were rejected")}})
                    Return Json(200, Psa()(If(route.EndsWith("agreements"), "agreementTypes", If(route.EndsWith("products"), "products", "servicePriorities"))))
                Case "GET /api/configuration/testcredentials"
                    Return Json(200, New JObject From {{"IsSuccessful", credsOk}})
                Case "POST /api/companymappings"
                    Return Json(200, Mappings(reg, CType(body, JObject)))
                Case "POST /api/companymappings/save"
                    For Each m In body
                        Dim manageId = CInt(m("ManageId"))
                        CType(reg("Mappings"), JArray).Where(Function(x) CInt(x("ManageId")) = manageId).ToList.ForEach(Sub(x) x.Remove())
                        Dim saved = CType(m.DeepClone, JObject)
                        saved("BridaTixName") = ConsoleApi.Find("companies", CStr(m("BridaTixId")))?("name")
                        CType(reg("Mappings"), JArray).Add(saved)
                    Next
                    Return Json(200, New JObject)
            End Select
        End SyncLock
        Return New HttpResponse(404, "Not found", "text/plain")
    End Function

    ''' <summary>A new registration replaces the plug-in's earlier one (same callback URL and console).</summary>
    Function Register(dto As JObject) As HttpResponse
        Dim old = Registrations.FirstOrDefault(Function(r) CStr(r("CallbackUrl")) = CStr(dto("CallbackUrl")) AndAlso CStr(r("GzServerAddress")) = CStr(dto("GzServerAddress")))
        If String.IsNullOrEmpty(ConsoleApi.Str(dto, "PrivateKey")) Then dto("PrivateKey") = old?("PrivateKey") ' left blank: the stored one stays
        If {"Url", "ManageCompanyId", "PublicKey", "PrivateKey", "CallbackUrl"}.Any(Function(n) String.IsNullOrEmpty(ConsoleApi.Str(dto, n))) Then
            Return Json(400, New JObject From {{"errors", New JArray("Url, ManageCompanyId, PublicKey, PrivateKey and CallbackUrl are required")}})
        End If
        If old IsNot Nothing Then Registrations.Remove(old)
        dto("RegistrationId") = Guid.NewGuid.ToString
        dto("AreCredentialsValid") = CredentialsOk(CStr(dto("Url")), CStr(dto("ManageCompanyId")), CStr(dto("PublicKey")), CStr(dto("PrivateKey")))
        dto("Mappings") = If(old?("Mappings"), New JArray)
        Registrations.Add(dto)
        Return Json(200, New JObject From {{"RegistrationId", dto("RegistrationId")}})
    End Function

    ''' <summary>One row per PSA company (and per mapped PSA id the PSA lacks), with the issues the relay sees.</summary>
    Function Mappings(reg As JObject, automateByManage As JObject) As JObject
        Dim psaCompanies = Psa()("companies")
        Dim statuses = If(CInt(If(reg("AgreementStatuses"), 0)) = 0, 1, CInt(reg("AgreementStatuses")))
        Dim agreementType = reg("DefaultBillingInfo")?("DefaultAgreementTypeId")
        Dim ids = psaCompanies.Select(Function(c) CInt(c("id"))).Union(automateByManage.Properties.Select(Function(p) CInt(p.Name)))
        Dim items As New JArray, tenant As JObject = Nothing ' the RMM clients' console companies: the client API's associations of the registration's partner
        Dim key = ClientApi.KeyOf(ConsoleApi.Str(reg, "GzApiKey"))
        If key Is Nothing OrElse Not ClientApi.Tenants.TryGetValue(CStr(key("companyId")), tenant) Then tenant = New JObject
        For Each manageId In ids
            Dim c = psaCompanies.FirstOrDefault(Function(x) CInt(x("id")) = manageId)
            Dim automateId = CInt(If(automateByManage(manageId.ToString), 0))
            Dim saved = reg("Mappings").FirstOrDefault(Function(x) CInt(x("ManageId")) = manageId)
            Dim btId = If(ConsoleApi.Str(ClientApi.Association(tenant, automateId.ToString), "BridaTixCompanyId"), ConsoleApi.Str(saved, "BridaTixId"))
            Dim bt = If(btId Is Nothing, Nothing, ConsoleApi.Find("companies", btId))
            Dim issues = If(c Is Nothing, 2, 0) Or If(btId IsNot Nothing AndAlso bt Is Nothing, 1, 0) Or If(automateId = 0, 8, 0) Or
                If(automateId <> 0 AndAlso saved IsNot Nothing AndAlso CInt(saved("AutomateId")) <> automateId, 4, 0) Or
                If(c IsNot Nothing AndAlso CStr(c("status")) <> "Active", 16, 0)
            Dim billing = CInt(If(saved?("Usage"), 0)) = 1
            Dim hasAgreement = Psa()("agreements").Any(Function(a) CInt(a("companyId")) = manageId AndAlso (CInt(a("status")) And statuses) <> 0 AndAlso
                (agreementType Is Nothing OrElse agreementType.Type = JTokenType.Null OrElse CInt(a("typeId")) = CInt(agreementType)))
            items.Add(New JObject From {{"AutomateId", automateId}, {"ManageId", manageId}, {"ManageCompanyName", c?("name")},
                {"BridaTixId", btId}, {"BridaTixCompanyName", bt?("name")},
                {"BridaTixCompanyOldName", If(bt IsNot Nothing AndAlso saved IsNot Nothing AndAlso CStr(saved("BridaTixName")) <> CStr(bt("name")), saved("BridaTixName"), Nothing)},
                {"UsedForBilling", billing}, {"MappingIssues", issues}, {"BillingIssues", If(billing AndAlso Not hasAgreement, 1, 0)}})
        Next
        Dim product = reg("DefaultBillingInfo")?("DefaultProductId")
        Dim config = If(product IsNot Nothing AndAlso product.Type <> JTokenType.Null AndAlso Not Psa()("products").Any(Function(p) CInt(p("Id")) = CInt(product)), 1, 0) Or
            If(agreementType IsNot Nothing AndAlso agreementType.Type <> JTokenType.Null AndAlso Not Psa()("agreementTypes").Any(Function(p) CInt(p("Id")) = CInt(agreementType)), 2, 0)
        Return New JObject From {{"DisplayItems", items}, {"IsEnabled", reg("IsEnabled")}, {"ConfigurationIssues", config}}
    End Function

    ''' <summary>Whether the plug-in's presence callback (77454) answers at the registered callback URL.</summary>
    Function ReachesPlugin(reg As JObject) As Boolean
        Try
            Using wc As New WebClient()
                Return wc.DownloadString(CStr(reg("CallbackUrl")) & "?PluginID=77454&PluginData=none").Contains("Plugin presence is confirmed")
            End Using
        Catch
            Return False
        End Try
    End Function
End Module
