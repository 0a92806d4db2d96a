''' <summary>
''' Maps a ticket category row: a GUID, an integer id and an optional score threshold.
''' </summary>
Public Class TicketCategoryDatabaseModel
    ' Properties
    Public Property CategoryGuid As Guid
    Public Property CategoryId As Integer
    Public Property ScoreThreshold As Integer?
End Class
