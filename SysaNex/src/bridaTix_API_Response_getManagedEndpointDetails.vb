''' <summary>
''' Data classes with no logic for the reply to a single managed-endpoint details request:
''' getManagedEndpointDetails_Params carries only the endpoint id, and the
''' bridaTix_API_Response_getManagedEndpointDetails envelope returns id, jsonrpc, result and [error]
''' in JSON-RPC style. The result object nests policy, malware status, agent, group and module flags
''' as separate classes, each a plain property bag. [error] is set to Nothing at the start, so a
''' reply that sets no error leaves it Nothing and result is the part to read. None of the nested
''' objects are created here, so any of them can be Nothing when absent.
''' </summary>
Public Class bridaTix_API_Response_getManagedEndpointDetails
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getManagedEndpointDetails_Result
    Public Property [error] As [error] = Nothing
End Class

Public Class getManagedEndpointDetails_Params
    Public Property endpointId As String
End Class

Public Class getManagedEndpointDetails_Result
    Public Property id As String
    Public Property name As String
    Public Property operatingSystem As String
    Public Property policy As getManagedEndpointDetails_Policy
    Public Property ip As String
    Public Property machineType As Integer
    Public Property malwareStatus As getManagedEndpointDetails_MalwareStatus
    Public Property agent As getManagedEndpointDetails_Agent
    ''' <summary>
    ''' Kept as raw text and not parsed into a Date here, unlike the agent's lastUpdate.
    ''' </summary>
    Public Property lastSeen As String
    Public Property state As Integer
    Public Property group As getManagedEndpointDetails_Group
    Public Property modules As getManagedEndpointDetails_Modules
    Public Property label As String
    Public Property moveState As Integer
    Public Property managedWithBest As Boolean
    Public Property companyId As String
    Public Property managedRelay As Boolean
    Public Property managedExchangeServer As Boolean
End Class

Public Class getManagedEndpointDetails_Modules
    Public Property antimalware As Boolean
    Public Property firewall As Boolean
    Public Property contentControl As Boolean
    Public Property powerUser As Boolean
    Public Property deviceControl As Boolean
    Public Property advancedThreatControl As Boolean
    Public Property applicationControl As Boolean
    Public Property encryption As Boolean
    Public Property networkAttackDefense As Boolean
    Public Property advancedAntiExploit As Boolean
    Public Property edrSensor As Boolean
    Public Property hyperDetect As Boolean
    Public Property remoteEnginesScanning As Boolean
    Public Property sandboxAnalyzer As Boolean
    Public Property riskManagement As Boolean
    Public Property patchManagement As Boolean
    Public Property integrityMonitoring As Boolean
End Class

Public Class getManagedEndpointDetails_Group
    Public Property id As String
    Public Property name As String
End Class

Public Class getManagedEndpointDetails_Agent
    Public Property type As Integer
    Public Property productVersion As String
    Public Property engineVersion As String
    ''' <summary>
    ''' Date is a value type, so when nothing is set this holds Date's default value rather than
    ''' Nothing.
    ''' </summary>
    Public Property lastUpdate As Date
    Public Property signatureOutdated As Boolean
    Public Property signatureUpdateDisabled As Boolean
    Public Property productUpdateDisabled As Boolean
    Public Property productOutdated As Boolean
    Public Property primaryEngine As Integer
    ''' <summary>
    ''' Declared As Object, so any shape is accepted, and callers must check its runtime type before
    ''' using it.
    ''' </summary>
    Public Property fallbackEngine As Object
    Public Property licensed As Integer
End Class

Public Class getManagedEndpointDetails_MalwareStatus
    Public Property detection As Boolean
    Public Property infected As Boolean
End Class

Public Class getManagedEndpointDetails_Policy
    Public Property id As String
    Public Property name As String
    Public Property applied As Boolean
End Class
