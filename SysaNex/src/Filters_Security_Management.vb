''' <summary>
''' Holds three Boolean flags: managedWithBest, managedExchangeServers and managedRelays. All of
''' them read False unless set.
''' </summary>
Public Class Filters_Security_Management
    Property managedWithBest As Boolean
    Property managedExchangeServers As Boolean
    Property managedRelays As Boolean
End Class
