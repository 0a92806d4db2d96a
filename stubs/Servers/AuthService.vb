' Stand-in of the authorization (sign-in) service: tenants enrolled with a console API key, site verification
' through the plug-in's callback 75457, tokens (message = claims, certificate = signature by the stand-ins' key)
' that /api/validate decodes and checks, and the agent's /api/time.
Imports System.Security.Cryptography

Module AuthService
    Public Signer As RSA
    Friend ReadOnly Tenants As New List(Of JObject)
    ReadOnly Gate As Object = ConsoleApi.Gate
    ReadOnly Rng As New RNGCryptoServiceProvider

    Function Secret(bytes As Integer) As String
        Dim b(bytes - 1) As Byte
        Rng.GetBytes(b)
        Return String.Concat(b.Select(Function(x) x.ToString("x2")))
    End Function

    Function Json(status As Integer, o As JToken) As HttpResponse
        Return New HttpResponse(status, o.ToString(Newtonsoft.Json.Formatting.None))
    End Function

    Function SameSite(a As String, b As String) As Boolean
        Return a IsNot Nothing AndAlso b IsNot Nothing AndAlso String.Equals(a.TrimEnd("/"c), b.TrimEnd("/"c), StringComparison.OrdinalIgnoreCase)
    End Function

    Function Handle(req As HttpRequest) As HttpResponse
        Try
            Dim body = If(String.IsNullOrWhiteSpace(req.Body), New JObject, JObject.Parse(req.Body))
            Dim route = req.Method & " " & req.Path.ToLowerInvariant
            If route = "GET /healthz" Then Return New HttpResponse(200, "Healthy", "text/plain")
            If route = "POST /api/time" Then
                If String.IsNullOrEmpty(ConsoleApi.Str(body, "challenge")) Then Return Json(400, New JObject From {{"errors", New JArray("challenge is required")}})
                Return Json(200, New JObject From {{"time", DateTime.UtcNow.ToString("o")}})
            End If
            If route = "POST /api/validate" Then Return Json(200, Validate(ConsoleApi.Str(body, "message"), ConsoleApi.Str(body, "certificate")))
            SyncLock Gate
                If route = "POST /api/enrolment" Then Return Enrol(body)
                Dim key = req.Header("X-API-KEY")
                Dim t = Tenants.FirstOrDefault(Function(x) key IsNot Nothing AndAlso (CStr(x("primarykey")) = key OrElse CStr(x("secondarykey")) = key))
                If t Is Nothing Then Return Json(401, New JObject From {{"errors", New JArray("Invalid API key")}})
                Dim site = ConsoleApi.Str(body, "site")
                Select Case route
                    Case "POST /api/siteverification/code"
                        If Not SameSite(site, CStr(t("site"))) Then Return Json(400, New JObject From {{"errors", New JArray("Unknown site")}})
                        t("code") = Secret(8)
                        Return Json(200, New JObject From {{"code", t("code")}})
                    Case "POST /api/siteverification"
                        Dim url = ConsoleApi.Str(body, "verificationUrl")
                        If Not SameSite(site, CStr(t("site"))) OrElse url Is Nothing OrElse Not url.StartsWith(CStr(t("site")), StringComparison.OrdinalIgnoreCase) OrElse t("code") Is Nothing Then
                            Return Json(400, New JObject From {{"errors", New JArray("Unknown site or no code requested")}})
                        End If
                        Threading.ThreadPool.QueueUserWorkItem(Sub() VerifySite(t, url))
                        Return Json(200, New JObject From {{"site", site}, {"status", "pending"}})
                    Case "POST /api/authorize"
                        Return Json(200, Issue(t, body("permissions"), TryCast(body("identifiers"), JArray), If(body("minutes")?.Type = JTokenType.Integer, CInt(body("minutes")), 120)))
                    Case "DELETE /api/tenants"
                        Tenants.Remove(t)
                        Return Json(200, New JObject From {{"id", t("id")}})
                End Select
            End SyncLock
            Return New HttpResponse(404, "Not found", "text/plain")
        Catch ex As Exception
            Return Json(400, New JObject From {{"errors", New JArray(ex.Message)}})
        End Try
    End Function

    ''' <summary>A tenant of the given type for the partner whose console API key is given; a new enrolment replaces the old one.</summary>
    Function Enrol(body As JObject) As HttpResponse
        Dim apiKey = ConsoleApi.Str(body, "gzApiKey"), type = ConsoleApi.Str(body, "type"), server = ConsoleApi.Str(body, "gzServer")
        Dim key = ConsoleApi.S("apiKeys").FirstOrDefault(Function(k) CStr(k("key")) = apiKey)
        Dim site = ConsoleApi.Str(If(TryCast(body("identifiers"), JArray), New JArray).FirstOrDefault(Function(i) CStr(i("Type")) = "clientserveraddress"), "Value")
        If key Is Nothing OrElse server Is Nothing OrElse Not server.StartsWith("https://") Then Return Json(401, New JObject From {{"errors", New JArray("The console API key was not accepted")}})
        If String.IsNullOrEmpty(type) OrElse site Is Nothing Then Return Json(400, New JObject From {{"errors", New JArray("type and a clientserveraddress identifier are required")}})
        Tenants.RemoveAll(Function(x) CStr(x("companyId")) = CStr(key("companyId")) AndAlso CStr(x("type")) = type AndAlso SameSite(CStr(x("site")), site))
        Dim t As New JObject From {{"id", Guid.NewGuid.ToString}, {"type", type}, {"companyId", key("companyId")}, {"gzServer", server},
            {"site", site}, {"verified", False}, {"primarykey", Secret(24)}, {"secondarykey", Secret(24)}}
        Tenants.Add(t)
        Return Json(200, New JObject From {{"primarykey", t("primarykey")}, {"secondarykey", t("secondarykey")}})
    End Function

    ''' <summary>Calls the site's verification URL; the site is verified when it answers the code it was given.</summary>
    Sub VerifySite(t As JObject, url As String)
        Try
            Using wc As New WebClient()
                Dim answer = JObject.Parse(wc.DownloadString(url))
                SyncLock Gate
                    t("verified") = CStr(answer("Code")) = CStr(t("code"))
                End SyncLock
            End Using
            Console.WriteLine($"site verification {t("site")}: {t("verified")}")
        Catch ex As Exception
            Console.WriteLine($"site verification {t("site")}: {ex.Message}")
        End Try
    End Sub

    ''' <summary>A token for a tenant: the requested identifiers, verified where the tenant proves them, and the tenant's company.</summary>
    Public Function Issue(t As JObject, permissions As JToken, identifiers As JArray, minutes As Integer) As JObject
        Dim ids As New JArray
        For Each i In If(identifiers, New JArray)
            Dim type = CStr(i("Type")), value = CStr(i("Value"))
            Dim ok = (type = "companyid" AndAlso value IsNot Nothing AndAlso ConsoleApi.IsUnder(value, CStr(t("companyId")))) OrElse
                     (type = "clientserveraddress" AndAlso CBool(t("verified")) AndAlso SameSite(value, CStr(t("site"))))
            ids.Add(New JObject From {{"Type", type}, {"Value", value}, {"VerificationStatus", If(ok, "authserviceverified", "none")}})
        Next
        If Not ids.Any(Function(i) CStr(i("Type")) = "companyid") Then
            ids.Add(New JObject From {{"Type", "companyid"}, {"Value", t("companyId")}, {"VerificationStatus", "authserviceverified"}})
        End If
        Dim now = DateTimeOffset.UtcNow
        Dim claims As New JObject From {{"tenant", t("id")}, {"NotBefore", now}, {"NotAfter", now.AddMinutes(Math.Max(1, Math.Min(minutes, 1440)))},
            {"Permissions", If(TryCast(permissions, JArray)?.DeepClone, New JArray)}, {"Identifiers", ids}, {"nonce", Secret(8)}}
        Dim message = Convert.ToBase64String(Encoding.UTF8.GetBytes(claims.ToString(Newtonsoft.Json.Formatting.None)))
        Dim sig = Signer.SignData(Encoding.ASCII.GetBytes(message), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
        Return New JObject From {{"message", message}, {"certificate", Convert.ToBase64String(sig)}}
    End Function

    ''' <summary>True when a request carries a valid token of this service with resource server access to the given address.</summary>
    Public Function Authorized(req As HttpRequest, resource As String) As Boolean
        Dim message = req.Header("X-AuthServer-Token"), certificate = req.Header("X-AuthServer-Certificate")
        If message Is Nothing OrElse certificate Is Nothing Then Return False
        Dim v = Validate(message, certificate)
        If CBool(v("HasErrors")) Then Return False
        Return v("DecodedToken")("Permissions").Any(Function(p) CStr(p) = "resourceserveraccess") AndAlso
            v("DecodedToken")("Identifiers").Any(Function(i) CStr(i("Type")) = "resourceserveraddress" AndAlso SameSite(CStr(i("Value")), resource))
    End Function

    ''' <summary>Decodes a token; it has errors unless this service signed it, its tenant still exists and it is valid now.</summary>
    Public Function Validate(message As String, certificate As String) As JObject
        Dim errors As New JArray
        Dim decoded As JObject = Nothing
        Try
            decoded = JObject.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(message)))
            If Not Signer.VerifyData(Encoding.ASCII.GetBytes(message), Convert.FromBase64String(certificate), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then
                errors.Add("The token was not issued by this service.")
            End If
        Catch ex As Exception
            errors.Add("The token is malformed.")
        End Try
        If decoded IsNot Nothing Then
            SyncLock Gate
                If Not Tenants.Any(Function(x) CStr(x("id")) = CStr(decoded("tenant"))) Then errors.Add("The token's tenant is not enrolled.")
            End SyncLock
            If DateTimeOffset.UtcNow < decoded("NotBefore").ToObject(Of DateTimeOffset) Then errors.Add("The token is not valid yet.")
            If DateTimeOffset.UtcNow > decoded("NotAfter").ToObject(Of DateTimeOffset) Then errors.Add("The token has expired.")
        End If
        Return New JObject From {{"HasErrors", errors.Count > 0}, {"ErrorMessages", errors},
            {"DecodedToken", If(decoded Is Nothing, Nothing, New JObject From {
                {"Validity", New JObject From {{"NotBefore", decoded("NotBefore")}, {"NotAfter", decoded("NotAfter")}}},
                {"Permissions", decoded("Permissions")}, {"Identifiers", decoded("Identifiers")}})}}
    End Function
End Module
