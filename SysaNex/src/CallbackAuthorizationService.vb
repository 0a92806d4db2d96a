' Checks the authorization headers of an incoming callback request. Validate returns Nothing when
' the request passes and otherwise returns an error message. It first has the auth server validate
' the token and certificate headers. ValidateIdentifiers then checks the decoded token's
' identifiers against this server's address and the company id returned by BridaTix_API.
Imports System.Collections.Specialized
Imports LabTech.Interfaces

Public Class CallbackAuthorizationService
    Private Property _controlCenter As IControlCenter
    Public Sub New(controlCenter As IControlCenter)
        _controlCenter = controlCenter
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: missing headers, auth server errors, then
    ''' identifier mismatches.
    ''' </summary>
    Public Function Validate(headers As NameValueCollection) As String
        Dim tokenXHeader = headers.Get("X-AuthServer-Token")   'Does not throw
        Dim certXHeader = headers.Get("X-AuthServer-Certificate") 'Does not throw

        If tokenXHeader Is Nothing OrElse certXHeader Is Nothing Then Return "Missing authorization headers!"

        Dim authorizationResponse = AuthService_API.ValidateAuthorization(_getAuthServerUrl(_controlCenter),
                                                                          New AuthService_API_Response_AuthToken With {.certificate = certXHeader, .message = tokenXHeader})

        ' All auth server error messages are joined with single spaces into one message.
        If authorizationResponse.HasErrors Then Return String.Join(" ", authorizationResponse.ErrorMessages)

        Dim identifiersValidationError = ValidateIdentifiers(authorizationResponse.DecodedToken.Identifiers)
        If identifiersValidationError IsNot Nothing Then Return identifiersValidationError

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing only when the token names this server's address and a verified company id
    ''' equal to the configured company's id.
    ''' </summary>
    Private Function ValidateIdentifiers(identifiers As List(Of Identifier)) As String
        LogEvent("DEBUG-ALL: START Validate Identifiers", False, Nothing)

        Dim GzServerAddress = _getServerAddress(_controlCenter)
        ' SingleOrDefault gives Nothing when no identifier of this type exists and throws when
        ' there is more than one.
        Dim resourceServerAddressIdentifier = identifiers.SingleOrDefault(Function(i) i.Type = "resourceserveraddress")
        ' Comparing Uri objects rather than raw strings means, for example, a host that differs
        ' only in letter case still matches.
        If resourceServerAddressIdentifier Is Nothing OrElse
           New Uri(resourceServerAddressIdentifier.Value) <> New Uri(GzServerAddress) Then
            LogEvent($"DEBUG: resourceServerAddressIdentifier {resourceServerAddressIdentifier?.Value} <> {GzServerAddress}", False, Nothing)
            Return "Invalid resource server address!"
        End If

        Dim apiKey = _getAPIKEY(_controlCenter)
        Dim companyDetails = BridaTix_API.getCompanyDetails(_getAPIACCESSURL(_controlCenter), apiKey, Nothing)

        If checkPropertyExists(companyDetails, "error") Then
            LogEvent("DEBUG: Failed getting Company details with error - " & companyDetails.error.data.details, False, Nothing)
            Return "Failed getting company details!"
        End If

        ' An identifier whose VerificationStatus was never set keeps its "none" default and fails
        ' this check.
        Dim companyIdIdentifier = identifiers.SingleOrDefault(Function(i) i.Type = "companyid")
        If companyIdIdentifier Is Nothing OrElse
            companyIdIdentifier.Value <> companyDetails.result.id OrElse
            companyIdIdentifier.VerificationStatus <> "AuthServiceVerified".ToLower() Then
            Return "Invalid company id!"
        End If

        Return Nothing
    End Function

End Class
