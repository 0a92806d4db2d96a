''' <summary>
''' Request parameters giving an array of target IDs, an integer type code and a name.
''' </summary>
Public Class createScanTask_Params

    Public Property targetIds As String()
    Public Property type As Integer
    Public Property name As String

End Class
