''' <summary>
''' Carries the new key and OldApiKey, alongside the server address.
''' </summary>
Public Class ApiKeyValidateDto
    Public Property ServerAddress As String
    Public Property ApiKey As String
    Public Property OldApiKey As String
End Class
