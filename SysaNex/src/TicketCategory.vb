''' <summary>
''' Holds a ticket category's name, keywords, description, image and hide setting.
''' </summary>
Public Class TicketCategory
    ''' <summary>
    ''' Sets everything except GUID and Description, which keep their defaults, to zero or an empty
    ''' string.
    ''' </summary>
    Public Sub New()
        ID = 0
        CategoryName = ""
        Related = 0
        Keywords = ""
        Image = ""
        ListHide = 0
    End Sub
    Public Property GUID As Guid
    Public Property ID As Int32
    Public Property CategoryName As String
    Public Property Related As Int32
    Public Property Keywords As String
    Public Property Description As String
    Public Property Image As String
    Public Property ListHide As Int32
End Class
