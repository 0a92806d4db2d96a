''' <summary>
''' Groups company and group lists, both starting empty rather than Nothing.
''' </summary>
Public Class InventoryDto
    Public Property Companies As New List(Of CompanyDto)
    Public Property Groups As New List(Of GroupDto)
End Class
