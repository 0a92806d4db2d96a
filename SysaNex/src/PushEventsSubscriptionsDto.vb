''' <summary>
''' Holds one PushEventSubscriptionType for each event kind, twenty-two in all. These are public
''' fields, not properties: Newtonsoft.Json serializes public fields by default, but code that
''' reflects only over properties will not see them. Adding an event kind means adding another field
''' here.
''' </summary>
Public Class PushEventsSubscriptionsDto

    Public EvtModules As PushEventSubscriptionType
    Public EvtSVA As PushEventSubscriptionType
    Public EvtRegistration As PushEventSubscriptionType
    Public EvtSupaUpdateStatus As PushEventSubscriptionType
    Public EvtAntivirus As PushEventSubscriptionType
    Public EvtAntiphishing As PushEventSubscriptionType
    Public EvtFirewall As PushEventSubscriptionType
    Public EvtAdvancedThreatControl As PushEventSubscriptionType
    Public EvtUserControl As PushEventSubscriptionType
    Public EvtDataProtection As PushEventSubscriptionType
    Public EvtSvaLoad As PushEventSubscriptionType
    Public EvtTaskStatus As PushEventSubscriptionType
    Public EvtExchangeMalware As PushEventSubscriptionType
    Public EvtNetworkSandboxing As PushEventSubscriptionType
    Public EvtActiveDirectoryCloudIntegration As PushEventSubscriptionType
    Public EvtExchangeUserCredentials As PushEventSubscriptionType
    Public EvtRansomwareMitigation As PushEventSubscriptionType
    Public EvtNetworkMonitor As PushEventSubscriptionType
    Public EvtAntiexploit As PushEventSubscriptionType
    Public EvtInstall As PushEventSubscriptionType
    Public EvtNewIncident As PushEventSubscriptionType
    Public EvtHyperDetect As PushEventSubscriptionType

End Class
