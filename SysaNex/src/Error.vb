''' <summary>
''' Code starts at 0, because Nothing converts to zero for an Integer; message and data start as
''' Nothing.
''' </summary>
Public Class [error]
    Property code As Integer = Nothing
    Property message As String = Nothing
    Property data As data = Nothing
End Class
