''' <summary>
''' Plain data holder pairing an id and name with a status string.
''' </summary>
Public Class CompetitorRemovalResult
    Public Property Id As String
    Public Property Name As String
    Public Property Status As String
End Class
