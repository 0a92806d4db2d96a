''' <summary>
''' Decoded auth token carrying its validity, permissions and identifiers, which
''' CallbackAuthorizationService checks.
''' </summary>
Public Class DecodedToken
    Public Property Validity As Validity
    Public Property Permissions As List(Of String)
    Public Property Identifiers As List(Of Identifier)
End Class
