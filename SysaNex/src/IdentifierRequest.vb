''' <summary>
''' Pairs an identifier's type with its value, both unvalidated strings.
''' </summary>
Public Class IdentifierRequest
    Property Type As String
    Property Value As String
End Class
