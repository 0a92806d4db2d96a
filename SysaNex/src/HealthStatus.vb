''' <summary>
''' Ordered 0 to 2, so Unhealthy is the default and comparisons rank Healthy highest.
''' </summary>
Public Enum HealthStatus
    Unhealthy
    Degraded
    Healthy
End Enum
