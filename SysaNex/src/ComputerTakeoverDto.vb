''' <summary>
''' Takeover state of one computer: its RMM and BridaTix ids, client and location, exclusion flag
''' and update time.
''' </summary>
Public Class ComputerTakeoverDto
    Public Property ComputerId As String
    Public Property BridaTixHardwareId As String
    Public Property BridaTixEndpointId As String
    Public Property ClientId As String
    Public Property LocationId As String
    ''' <summary>
    ''' Held as text here, unlike the InstallState enum in ComputerInstallStateDto.
    ''' </summary>
    Public Property InstallState As String
    Public Property IsExcluded As Boolean
    Public Property LastUpdated As DateTime

End Class
