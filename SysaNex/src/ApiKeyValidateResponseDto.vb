''' <summary>
''' The result type is a raw Integer; missing APIs are listed as strings.
''' </summary>
Public Class ApiKeyValidateResponseDto
    Public Property ApiKeyValidationResultType As Integer
    Public Property MissingEnabledApis As List(Of String)
End Class
