''' <summary>
''' Reports a HealthStatus plus a CanConnectToCWAServer flag that may stay Nothing.
''' </summary>
Public Class HealthCheckDto
    Public Property HealthStatus As HealthStatus
    Public Property CanConnectToCWAServer As Boolean?
End Class
