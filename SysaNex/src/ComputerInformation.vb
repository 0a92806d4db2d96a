''' <summary>
''' Pairs a computer id with its client and location names.
''' </summary>
Public Class ComputerInformation
    Public Property ComputerId As String
    Public Property ClientName As String
    Public Property LocationName As String
End Class
