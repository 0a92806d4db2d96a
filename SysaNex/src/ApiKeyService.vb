' Validates an API key by posting it to one of two client API endpoints, chosen by whether RMM
' unification registration is active for the host. Any exception is logged and turns into a
' Nothing result, as does a Nothing input.
Imports LabTech.Interfaces

Public Class ApiKeyService
    Private ReadOnly _controlCenter As IControlCenter

    Public Sub New(controlCenter As IControlCenter)
        _controlCenter = controlCenter
    End Sub
    Public Function ValidateApiKey(apiKeyValidate As ApiKeyValidateDto) As ApiKeyValidateResponseDto
        Try
            If apiKeyValidate Is Nothing Then
                Return Nothing
            ElseIf Not IntegrationStatusService.IsRmmUnificationRegistrationActive(_controlCenter) Then
                Return ClientApiHttpClient.PostRequest(Of ApiKeyValidateResponseDto)(_controlCenter, "/api/apikey/validatewitholdkey", apiKeyValidate, True)
            Else
                ' The tenant endpoint gets no old key, so the caller's own DTO has its OldApiKey
                ' cleared before posting.
                apiKeyValidate.OldApiKey = Nothing
                Return ClientApiHttpClient.PostRequest(Of ApiKeyValidateResponseDto)(_controlCenter, "/api/apikey/validatewithtenant", apiKeyValidate, False)
            End If
        Catch e As Exception
            LogEvent("DEBUG: Error in ApiKeyService.ValidateApiKey", False, Nothing)
            LogEvent($"DEBUG: {e}", False, Nothing)
        End Try
        Return Nothing
    End Function
End Class
