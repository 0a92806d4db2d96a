''' <summary>
''' Describes a computer with its client, location, OS type and server flag.
''' </summary>
Public Class ComputerDto
    Public Property ComputerId As String
    Public Property Name As String
    Public Property ClientId As String
    Public Property LocationId As String
    Public Property OSType As String
    Public Property IsServer As Boolean
End Class
