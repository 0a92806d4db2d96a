''' <summary>
''' Carries added, updated and removed computers, with empty lists by default.
''' </summary>
Public Class ComputerChangesDto
    Public Property Added As New List(Of ComputerDto)
    Public Property Updated As New List(Of ComputerDto)
    Public Property RemovedComputerIds As New List(Of String)
End Class
