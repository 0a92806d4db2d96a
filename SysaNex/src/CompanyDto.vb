''' <summary>
''' This holds only Id and Name and serves as the item type of
''' ClientMappingsScreenDto.BridaTixCompanies.
''' </summary>
Public Class CompanyDto
    Public Property Id As String
    Public Property Name As String
End Class
