' Holds the data classes exchanged with a JSON-RPC service. Parameter classes are filled by
' callers and serialized as the params of a call. Response classes receive the deserialized reply.
' Every response class mirrors the JSON-RPC envelope: id, jsonrpc, a result whose type depends on
' the method, and an error object. The push-event settings types appear both in the set parameters
' and in the get result, so both sides share one shape. Newtonsoft JsonProperty attributes map
' hyphenated wire names onto valid VB identifiers.
Imports DevExpress.XtraEditors
Imports System.Net
Imports System.Net.Http
Imports DevExpress.Utils.Animation
Imports System.Runtime.Serialization.Json

Imports System.Collections.Generic
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports System.Web.Script.Serialization
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors.Controls
Imports Newtonsoft.Json



''' <summary>
''' License details read from the service. The manage flags start as False, so a reply that leaves a
''' flag out reads as False rather than Nothing. An explicit JSON null still yields Nothing.
''' totalSlots has no default, so a missing value stays Nothing instead of becoming 0.
''' </summary>
Public Class getLicenseInfo_Result
    Public Property subscriptionType As BridaTixLicenseType
    Public Property expiryDate As DateTime

    Public Property usedSlots As Integer
    Public Property reservedSlots As Integer
    Public Property totalSlots As Nullable(Of Integer)

    '//product type specific details only for subscription: HD, EXCHANGEMALWARE
    Public Property manageExchange As Nullable(Of Boolean) = False
    Public Property manageEncryption As Nullable(Of Boolean) = False
    Public Property manageRemoteEnginesScanning As Nullable(Of Boolean) = False
    Public Property manageHyperDetect As Nullable(Of Boolean) = False
    Public Property manageSandboxAnalyzer As Nullable(Of Boolean) = False
    Public Property managePatchManagement As Nullable(Of Boolean) = False
    Public Property manageEventCorrelator As Nullable(Of Boolean) = False
    Public Property manageEmailSecurity As Nullable(Of Boolean) = False
    Public Property manageContainerProtection As Nullable(Of Boolean) = False
    Public Property manageIntegrityMonitoring As Nullable(Of Boolean) = False

    Public Property assignedProductType As Nullable(Of Integer) = 0
    ''' <summary>
    ''' Stays Nothing when the reply has no such key. Elements are nullable, so a null entry in the
    ''' array is kept rather than failing conversion.
    ''' </summary>
    Public Property additionalProductTypes As Nullable(Of Integer)() 'only list of additional product types (replace Wizstats key)

End Class


Public Class BridaTix_API_Response_setMonthlySubscription
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As String
    ''' <summary>
    ''' The brackets escape the VB keyword, so the property name matches the JSON key "error"
    ''' exactly.
    ''' </summary>
    Public Property [error] As [error] = Nothing 'returned in case of error.parse as an[error]object(returns a code and a message)  
End Class

''' <summary>
''' The flags default to Nothing, unlike the False defaults in getLicenseInfo_Result. This keeps an
''' unset flag distinct from an explicit False. Whether Nothing is sent as null or left out depends
''' on the serializer settings in use.
''' </summary>
Public Class setMonthlySubscription_Params
    Public Property companyId As String

    Public Property manageEventCorrelator As Nullable(Of Boolean) = Nothing
    Public Property manageExchange As Nullable(Of Boolean) = Nothing
    Public Property manageEncryption As Nullable(Of Boolean) = Nothing
    Public Property manageRemoteEnginesScanning As Nullable(Of Boolean) = Nothing
    Public Property manageHyperDetect As Nullable(Of Boolean) = Nothing
    Public Property manageSandboxAnalyzer As Nullable(Of Boolean) = Nothing
    Public Property managePatchManagement As Nullable(Of Boolean) = Nothing
    Public Property manageEmailSecurity As Nullable(Of Boolean) = Nothing

    Public Property assignedProductType As Nullable(Of Integer) = Nothing
End Class


Public Class BridaTix_API_Response_setPushEventSettings
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As String
    Public Property [error] As [error] = Nothing 'returned in case of error.parse as an[error]object(returns a code and a message)  
End Class

''' <summary>
''' Uses public fields instead of properties. Both Newtonsoft and JavaScriptSerializer serialize
''' public fields. status starts at 1 and serviceType at "jsonRPC", so a caller only has to fill the
''' three remaining members before sending.
''' </summary>
Public Class setPushEventSettings_Params
    Public status As Integer = 1
    Public serviceType As String = "jsonRPC"
    Public serviceSettings As PushEventSettings_ServiceSettings
    Public subscribeToEventTypes As PushEventSettings_SubscribeToEventTypes
    Public subscribeToCompanies As System.Collections.Generic.List(Of String)
End Class

Public Class BridaTix_API_Response_getPushEventSettings
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As getPushEventSettings_Result
    Public Property [error] As [error] = Nothing 'returned in case of error.parse as an[error]object(returns a code and a message)  
End Class


''' <summary>
''' Same members as setPushEventSettings_Params, but as properties with no defaults. Anything the
''' reply omits comes back as 0 or Nothing.
''' </summary>
Public Class getPushEventSettings_Result
    Public Property status As Integer
    Public Property serviceType As String
    Public Property serviceSettings As PushEventSettings_ServiceSettings
    Public Property subscribeToEventTypes As PushEventSettings_SubscribeToEventTypes
    Public Property subscribeToCompanies As System.Collections.Generic.List(Of String)
End Class


Public Class PushEventSettings_ServiceSettings
    Public Property url As String
    Public Property requireValidSslCertificate As Boolean
    Public Property authorization As String
End Class

''' <summary>
''' One Boolean per event type. Each defaults to False, so every type the caller does not set is
''' serialized as false. The JsonProperty names apply only to Newtonsoft. For example,
''' supaUpdateStatus travels as "supa-update-status". JavaScriptSerializer and
''' DataContractJsonSerializer ignore these attributes and would use the VB names instead.
''' </summary>
Public Class PushEventSettings_SubscribeToEventTypes
    Public Property modules As Boolean
    Public Property sva As Boolean
    Public Property registration As Boolean
    <JsonPropertyAttribute("supa-update-status")>
    Public Property supaUpdateStatus As Boolean
    Public Property av As Boolean
    Public Property aph As Boolean
    Public Property fw As Boolean
    Public Property avc As Boolean
    Public Property uc As Boolean
    Public Property dp As Boolean
    Public Property hd As Boolean

    <JsonPropertyAttribute("sva-load")>
    Public Property svaLoad As Boolean

    <JsonPropertyAttribute("task-status")>
    Public Property taskStatus As Boolean

    <JsonPropertyAttribute("exchange-malware")>
    Public Property exchangeMalware As Boolean

    <JsonPropertyAttribute("network-sandboxing")>
    Public Property networkSandboxing As Boolean

    Public Property adcloud As Boolean

    <JsonPropertyAttribute("exchange-user-credentials")>
    Public Property exchangeUserCredentials As Boolean

    <JsonPropertyAttribute("endpoint-moved-out")>
    Public Property endpointMovedOut As Boolean

    <JsonPropertyAttribute("endpoint-moved-in")>
    Public Property endpointMovedIn As Boolean

    <JsonPropertyAttribute("troubleshooting-activity")>
    Public Property troubleshootingActivity As Boolean

    Public Property uninstall As Boolean
    Public Property install As Boolean

    <JsonPropertyAttribute("hwid-change")>
    Public Property hwidChange As Boolean

    <JsonPropertyAttribute("new-incident")>
    Public Property newIncident As Boolean

    Public Property antiexploit As Boolean

    <JsonPropertyAttribute("network-monitor")>
    Public Property networkMonitor As Boolean

    <JsonPropertyAttribute("ransomware-mitigation")>
    Public Property ransomwareMitigation As Boolean
End Class


''' <summary>
''' The result is a list, so a reply with no folders deserializes to an empty list, or to Nothing if
''' the result is absent.
''' </summary>
Public Class BridaTix_API_Response_getCompanyFoldersList
    Public Property id As String
    Public Property jsonrpc As String
    Public Property result As System.Collections.Generic.List(Of getCompanyFoldersList_Result)
    Public Property [error] As [error] = Nothing 'returned in case of error.parse as an[error]object(returns a code and a message)  
End Class


''' <summary>
''' parentId starts as Nothing. Without a setting from the caller, the request carries no parent
''' value, or a null one, depending on the serializer settings.
''' </summary>
Public Class getCompanyFoldersList_Params
    Public Property parentId As String = Nothing
End Class

''' <summary>
''' One entry of the folder list, holding only the id and name read from the reply.
''' </summary>
Public Class getCompanyFoldersList_Result
    Public Property id As String
    Public Property name As String
End Class
