''' <summary>
''' Bundles a decoded token with an error flag and a list of error messages.
''' </summary>
Public Class DecodedAuthorization

    Public Property DecodedToken As DecodedToken
    Public Property HasErrors As Boolean
    Public Property ErrorMessages As List(Of String)

End Class
