' Wraps the authorization service's JSON-over-HTTP endpoints as module functions. Each function
' builds a request body with Newtonsoft, either from a ListDictionary or from a response object,
' and creates an AuthService_API_Request bound to the base URL it is given. It then calls a fixed
' path and turns the reply into one of the small response classes at the end of the file. Calls
' that take an API key pass it on so it goes out as a request header; enrolment, validation and
' the health check send none. The constants supply the permission and identifier strings that
' callers put into token requests.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web
Imports System.Collections.Specialized
Imports System.Security.Cryptography
Imports System.Web.UI
Public Module AuthService_API

    ' Definitions of the identifiers and permissions used for Authentication Service Tokens.
    ' This should match the values in the [...]/authservice/api/authorization/identifierutils.go file.

    ' Permissions:
    Public Const Permission_Detect = "detect"
    Public Const Permission_RunInstaller = "runinstaller"
    Public Const Permission_RunSetupDownloader = "runsetupdownloader"
    Public Const Permission_Uninstall = "uninstall"

    Public Const Permission_CheckIfLegacyVersion = "checkiflegacyversion"
    Public Const Permission_CheckIs64BitOS = "checkis64bitos"
    Public Const Permission_CheckIfRebootRequired = "checkifrebootrequired"

    Public Const Permission_CheckForUpdateErrors = "checkforupdateerrors"
    Public Const Permission_GetUpdateStatus = "getupdatestatus"

    Public Const Permission_HasCriticalIssues = "hascriticalissues"

    Public Const Permission_IsUpToDate = "isuptodate"
    Public Const Permission_ResourceServerAccess = "resourceserveraccess"

    Public Const Permission_AddFeatures = "addfeatures"
    Public Const Permission_RemoveFeatures = "removefeatures"

    Public Const Permission_CompetitorsAssessment = "competitorproductsassessment"
    Public Const Permission_RemoveCompetitors = "competitorproductsremoval"

    ' Resource Location Identifiers:
    Public Const Identifier_ResourceServerAddress = "resourceserveraddress"

    ' Entity Identifiers:
    Public Const Identifier_UserId = "userId"
    ''' <summary>
    ''' selfEnrolment uses this as the identifier type that carries the server address.
    ''' </summary>
    Public Const Identifier_ClientServerAddress = "clientserveraddress"
    Public Const Identifier_CompanyId = "companyid"

    ''' <summary>
    ''' Enrols a tenant before any auth-service key exists, so the console key and server go in the
    ''' body rather than a header. The reply's primary and secondary keys are the result, and type
    ''' is forwarded unchanged as the tenant type.
    ''' </summary>
    Public Function selfEnrolment(authservice As String, gzserver As String, gzapikey As String, serverAddress As String, type As String) As AuthService_API_Response_ApiKeys
        LogEvent("DEBUG-ALL: SelfEnroll: " & authservice & " " & gzserver & " " & serverAddress, False)
        ' ListDictionary keeps insertion order, so the JSON object lists gzApiKey, gzServer and
        ' type, then identifiers.
        Dim data = New ListDictionary() From {{"gzApiKey", gzapikey}, {"gzServer", gzserver}, {"type", type}}
        Dim identifiers = New List(Of IdentifierRequest) From {
            New IdentifierRequest() With {
                .Type = Identifier_ClientServerAddress,
                .Value = serverAddress
            }
        }

        ' Added after the initializer because it is a list; it serializes as a JSON array holding
        ' one identifier object.
        data.Add("identifiers", identifiers)
        Dim jsonData = JsonConvert.SerializeObject(data)
        Dim request = New AuthService_API_Request(authservice)
        ' No API key is passed here, since this call is what produces the keys.
        Dim jsonResponse = request.Post("/api/enrolment", jsonData)
        Dim apiKeys = JsonConvert.DeserializeObject(Of AuthService_API_Response_ApiKeys)(jsonResponse)
        Return apiKeys
    End Function

    ''' <summary>
    ''' The expiry goes out as "minutes": the default 120 asks for a two-hour token, and a caller
    ''' passing 24 * 60 asks for 1440 minutes.
    ''' </summary>
    Public Function getAuthToken(authservice As String, apikey As String, permissions As List(Of String), Identifiers As List(Of IdentifierRequest), Optional tokenExpirationMinutes As Integer = 120) As AuthService_API_Response_AuthToken
        ' permissions must not be Nothing, or ToArray throws before any request is made;
        ' Identifiers may be Nothing and is serialized as JSON null.
        LogEvent("DEBUG-ALL: Get AuthToken: " & String.Join(",", permissions.ToArray()), False)
        Dim authTokenRequestJson = JsonConvert.SerializeObject(New ListDictionary() From {
            {"permissions", permissions},
            {"identifiers", Identifiers},
            {"minutes", tokenExpirationMinutes}
        })

        Dim request = New AuthService_API_Request(authservice)

        LogEvent("DEBUG-ALL: Authorization service server used: " & authservice, False)

        ' The API key selects the tenant, while the body says what the token may do and for which
        ' entities.
        Dim jsonResponse = request.Post("/api/authorize", authTokenRequestJson, apikey)

        ' The token's message and certificate are kept as returned, so ValidateAuthorization can
        ' send them back unchanged.
        Dim aToken = JsonConvert.DeserializeObject(Of AuthService_API_Response_AuthToken)(jsonResponse)
        Return aToken
    End Function

    ''' <summary>
    ''' Returns the code the service issues for a site; a caller stores it before calling
    ''' SiteVerification for the same site.
    ''' </summary>
    Public Function SiteVerificationCode(authservice As String, apikey As String, site As String) As AuthService_API_Response_SiteVerificationCode
        Dim jsonRequest = JsonConvert.SerializeObject(New ListDictionary() From {
            {"site", site}
        })

        Dim request = New AuthService_API_Request(authservice)
        Dim jsonResponse = request.Post("/api/siteverification/code", jsonRequest, apikey)
        Dim codeResponse = JsonConvert.DeserializeObject(Of AuthService_API_Response_SiteVerificationCode)(jsonResponse)
        Return codeResponse
    End Function

    ''' <summary>
    ''' Has no declared return type and always returns Nothing; the reply text is read but not
    ''' parsed, so only a failing status, raised inside Post, reports a problem.
    ''' </summary>
    Public Function SiteVerification(authservice As String, apikey As String, site As String, verificationUrl As String)
        Dim jsonRequest = JsonConvert.SerializeObject(New ListDictionary() From {
            {"site", site},
            {"verificationUrl", verificationUrl}
        })

        Dim request = New AuthService_API_Request(authservice)
        Dim jsonResponse As String = request.Post("/api/siteverification", jsonRequest, apikey)
        Return Nothing
    End Function

    ''' <summary>
    ''' Takes no tenant id: the API key alone names the tenant to delete. Always returns Nothing.
    ''' </summary>
    Public Function DeleteAuthTenant(authServiceUrl As String, apiKey As String)

        Dim request = New AuthService_API_Request(authServiceUrl)
        Dim jsonResponse As String = request.Delete("/api/tenants", apiKey)
        Return Nothing
    End Function

    ''' <summary>
    ''' Sends the token object back as-is, with no API key, and parses the service's answer into
    ''' DecodedAuthorization.
    ''' </summary>
    Public Function ValidateAuthorization(authServiceUrl As String, authToken As AuthService_API_Response_AuthToken) As DecodedAuthorization
        Dim request = New AuthService_API_Request(authServiceUrl)
        Dim jsonData = JsonConvert.SerializeObject(authToken)
        Dim result = request.Post("/api/validate", jsonData)
        Dim response = JsonConvert.DeserializeObject(Of DecodedAuthorization)(result)
        Return response
    End Function

    ''' <summary>
    ''' Returns the raw /healthz body; a non-success status throws instead of returning text.
    ''' </summary>
    Public Function CheckConnectivity(authservice As String) As String
        Dim request = New AuthService_API_Request(authservice)
        Return request.GetRequestContent("/healthz")
    End Function
End Module

''' <summary>
''' Keys from enrolment; primarykey is the one used for later requests and site verification, and
''' secondarykey is only stored.
''' </summary>
Public Class AuthService_API_Response_ApiKeys
    Public Property primarykey As String
    Public Property secondarykey As String
End Class

Public Class AuthService_API_Response_Tenant
    Public Property id As String
End Class

Public Class AuthService_API_Response_AuthToken
    Public Property message As String
    Public Property certificate As String
End Class

Public Class AuthService_API_Response_SiteVerificationCode
    Public Property code As String
End Class

Public Class AuthService_API_Response_Time
    Public Property time As String
End Class
