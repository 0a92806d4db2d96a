' The authorization service jobs through the plug-in's own client (AuthService_API) against the server stand-ins that
' test.sh starts: the tenant enrolment with the console API key, a token, and the validation the callbacks rely on.
Public Class AuthServiceTests
    Const AuthUrl As String = "https://authorization-service.rmm.example"
    Const Site As String = "https://ltweb.rmm.example:8443"

    <Fact>
    Public Sub TokenOfTheEnrolledTenant_Validates_WithTheVerifiedCompany_AndFailsWhenForeignOrRevoked()
        Dim keys = AuthService_API.selfEnrolment(AuthUrl, "https://bridatix-api.rmm.example/api", "ixr0stub4f9c2a7e5b1d8c3f6a0e9b2d7c4f1a85", Site, "stub")
        Dim token = AuthService_API.getAuthToken(AuthUrl, keys.primarykey, New List(Of String) From {AuthService_API.Permission_ResourceServerAccess},
            New List(Of IdentifierRequest) From {New IdentifierRequest With {.Type = AuthService_API.Identifier_ResourceServerAddress, .Value = Site}})
        Dim ok = AuthService_API.ValidateAuthorization(AuthUrl, token)
        Assert.False(ok.HasErrors)
        Assert.Contains(ok.DecodedToken.Identifiers, Function(i) i.Type = "companyid" AndAlso i.Value = "5f1a00000000000000000001" AndAlso i.VerificationStatus = "authserviceverified")
        Dim forged = New AuthService_API_Response_AuthToken With {.message = token.message,
            .certificate = Convert.ToBase64String(New Byte(Convert.FromBase64String(token.certificate).Length - 1) {})}
        Assert.True(AuthService_API.ValidateAuthorization(AuthUrl, forged).HasErrors)
        AuthService_API.DeleteAuthTenant(AuthUrl, keys.primarykey)
        Assert.True(AuthService_API.ValidateAuthorization(AuthUrl, token).HasErrors)
    End Sub
End Class
