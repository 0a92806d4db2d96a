''' <summary>
''' Pairs an auth-service token response with the moment it expires.
''' </summary>
Public Class AuthTokenInfo

    Public Property Token As AuthService_API_Response_AuthToken
    Public Property ExpiresOn As DateTime

End Class
