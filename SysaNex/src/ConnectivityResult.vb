''' <summary>
''' Holds the status of the auth server, the stub and an optional PSA stub; HasIssuesDetected is
''' false only when auth is Healthy and the stub, plus any PSA status present, is Healthy or
''' InboundConnectionError.
''' </summary>
Public Class ConnectivityResult
    Public Property AuthServerStatus As ComponentStatus
    Public Property StubStatus As ComponentStatus
    Public Property PsaStubStatus As ComponentStatus?

    Public Function HasIssuesDetected() As Boolean
        Return Not (AuthServerStatus = ComponentStatus.Healthy AndAlso (StubStatus = ComponentStatus.Healthy OrElse StubStatus = ComponentStatus.InboundConnectionError)) OrElse
               (PsaStubStatus.HasValue AndAlso PsaStubStatus.Value <> ComponentStatus.InboundConnectionError AndAlso PsaStubStatus.Value <> ComponentStatus.Healthy)
    End Function
End Class
