''' <summary>
''' Implicit values 0 to 4, so an unset value reads as OutboundConnectionError, not Healthy.
''' </summary>
Public Enum ComponentStatus
    OutboundConnectionError
    InboundConnectionError
    ServiceDegraded
    Healthy
    UnknownError
End Enum
