''' <summary>
''' Minimal package reference holding only an Id and a Name.
''' </summary>
Public Class PackageInfoDto
    Public Property Id As String
    Public Property Name As String
End Class
