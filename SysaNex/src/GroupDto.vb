''' <summary>
''' Identifies a group by Id and Name, tied to a company through CompanyId.
''' </summary>
Public Class GroupDto
    Public Property Id As String
    Public Property Name As String
    Public Property CompanyId As String
End Class
