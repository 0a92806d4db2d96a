''' <summary>
''' Puts the management flags one level below security. Management stays Nothing until it is
''' assigned.
''' </summary>
Public Class Filters_Security
    Property management As Filters_Security_Management
End Class
