''' <summary>
''' Holds a time window as two DateTimeOffset bounds, NotBefore and NotAfter.
''' </summary>
Public Class Validity

    Public Property NotBefore As DateTimeOffset
    Public Property NotAfter As DateTimeOffset

End Class
