''' <summary>
''' Carries a single task identifier string.
''' </summary>
Public Class TaskIdentifierDto
    Public Property TaskIdentifier As String
End Class
