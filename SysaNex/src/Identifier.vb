''' <summary>
''' Typed token identifier; VerificationStatus stays "none" until a value is assigned.
''' </summary>
Public Class Identifier
    Public Property Type As String
    Public Property Value As String
    Public Property VerificationStatus As String = "none"
End Class
