Imports System.Collections.Specialized
Imports System.Net
Imports LabTech.Interfaces

' The authorization service, PSA relay and download jobs through the plug-in's own code against the server
' stand-ins that test.sh starts, on the host database as ConsoleApiTests.ConfiguredHost leaves it.
<Collection("Server stand-ins")>
Public Class AuthPsaDownloadsTests
    <Fact>
    Public Sub StubToken_ValidatesThroughTheCallbackCheck_AndAForgedOneDoesNot()
        Dim h = ConsoleApiTests.ConfiguredHost()
        ' The token is requested with resource-server access permission and with this server's
        ' address as its identifier, which are what the callback check is run against.
        Dim token = AuthService_Functions.getAuthTokenForStub(h, New List(Of String) From {AuthService_API.Permission_ResourceServerAccess},
            New List(Of IdentifierRequest) From {New IdentifierRequest With {.Type = AuthService_API.Identifier_ResourceServerAddress, .Value = Functions._getServerAddress(h)}})
        Dim headers As New NameValueCollection From {{"X-AuthServer-Token", token.message}, {"X-AuthServer-Certificate", token.certificate}}
        ' Validate returns Nothing when the headers pass and an object when they do not.
        Assert.Null(New CallbackAuthorizationService(h).Validate(headers))
        ' The certificate header is replaced by zero-filled bytes of the same decoded length,
        ' re-encoded as Base64. Only its content differs from the real one, so a non-Nothing
        ' result shows that the content is checked.
        headers("X-AuthServer-Certificate") = Convert.ToBase64String(New Byte(Convert.FromBase64String(token.certificate).Length - 1) {})
        Assert.NotNull(New CallbackAuthorizationService(h).Validate(headers))
    End Sub

    <Fact>
    Public Sub OpsToken_AfterAConsoleKeyChange_ComesFromANewEnrolment_EvenWhenTheStubTenantEnrolledFirst()
        Dim h = ConsoleApiTests.ConfiguredHost(), permissions As New List(Of String) From {AuthService_API.Permission_Detect}
        ' This first call enrols the operations tenant under the current console key.
        AuthService_Functions.getEndpointOperationsAuthorizationToken(h, permissions)
        For Each row In {"AUTHGZAPIKEYHASH", "AUTHENDPOINTOPSGZAPIKEYHASH"} ' both tenants enrolled with an earlier console key
            ' Each hash row is overwritten with the encrypted hash of a different key. Both
            ' tenants then look as if they enrolled before the console key changed.
            Database.setSQLValue(h, "UPDATE plugin_ixrotix_gz_settings SET value = @v WHERE name = @n", New List(Of IQueryParameter) From {
                New QueryParameter("@v", Functions.AesEncrypt(h, AuthService_Functions.GetHash("an earlier key"))), New QueryParameter("@n", row)})
        Next
        ' The operations key is captured before the stub tenant re-enrols first and the operations
        ' token is requested again. The key must differ afterwards, which shows that a new
        ' enrolment took place.
        Dim opsKey = AuthService_Functions.getAuthEndpointOpsApiKey1(h)
        AuthService_Functions.getAuthTokenForStub(h, permissions)
        AuthService_Functions.getEndpointOperationsAuthorizationToken(h, permissions)
        Assert.NotEqual(opsKey, AuthService_Functions.getAuthEndpointOpsApiKey1(h))
    End Sub

    <Fact>
    Public Sub PsaCredentialsCheck_FalseForWrongKeys_TrueForTheRelaysOwn()
        Dim psa As New CWManageService(ConsoleApiTests.ConfiguredHost())
        ' Registration stores the URL, company id and key pair that CheckCredentials is compared
        ' against.
        psa.Register(New CWManageRegistrationDto With {.IsEnabled = True, .Url = "https://psa.rmm.example", .ManageCompanyId = "ixrotix_partner",
                                                        .PublicKey = "Puq6jxFjzrjXsUov", .PrivateKey = "Pr1vateStandInKey"})
        ' With the same URL, company and public key, only the private key decides the outcome: a
        ' wrong one fails and the registered one succeeds.
        Assert.False(psa.CheckCredentials("https://psa.rmm.example", "ixrotix_partner", "Puq6jxFjzrjXsUov", "wrong").IsSuccessful)
        Assert.True(psa.CheckCredentials("https://psa.rmm.example", "ixrotix_partner", "Puq6jxFjzrjXsUov", "Pr1vateStandInKey").IsSuccessful)
    End Sub

    <Fact>
    Public Sub RmmToolDownloadUrl_IsBuiltFromTheServedVersionFile_AndServesTheTool()
        ' The script function is driven as the host drives it: Initialize with the host, then
        ' Execute with a variables table that it fills.
        Dim f As New iFunction_getRMMToolDownladURL()
        f.Initialize(ConsoleApiTests.ConfiguredHost())
        Dim vars As New Hashtable
        ' Execute returns "Success" and stores the URL under the @ixrotixrmmtooldownloadurl@ key
        ' of the first Hashtable.
        Assert.Equal("Success", f.Execute("1", "", "", "", vars, New Hashtable))
        Dim url = CStr(vars("@ixrotixrmmtooldownloadurl@"))
        ' The version segment may contain only digits and dots, taken from the served version
        ' file. It sits between the fixed Win path and x64.
        Assert.Matches("^https://download\.ixrotix\.com/SMB/RMM/Tools/Win/[0-9.]+/x64/eps\.rmm\.exe$", url)
        Using wc As New WebClient()
            ' Downloading the built URL must return at least one byte, which shows that the URL
            ' points at a served file.
            Assert.NotEmpty(wc.DownloadData(url))
        End Using
    End Sub
End Class
