''' <summary>
''' One quarantined threat with its endpoint, company and action status. quarantinedOn is typed as
''' DateTime, while canBeRestored and canBeRemoved are strings, so checks on them compare text
''' rather than Booleans.
''' </summary>
Public Class getQuarantineItemsList_Item

    Public Property id As String
    Public Property quarantinedOn As DateTime

    Public Property actionStatus As String
    Public Property companyId As String
    Public Property endpointId As String
    Public Property endpointName As String
    Public Property endpointIP As String
    Public Property canBeRestored As String
    Public Property canBeRemoved As String
    Public Property threatName As String
    Public Property details As getQuarantineItemsList_Details

End Class
