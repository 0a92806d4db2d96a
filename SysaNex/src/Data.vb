''' <summary>
''' Carries a single details string, which stays Nothing until something assigns it.
''' </summary>
Public Class data
    Property details As String = Nothing
End Class
