''' <summary>
''' One flat class holds the fields of every event kind in the sections below. An event fills only
''' the fields of its own kind, and the rest keep their defaults: Nothing for strings and lists, 0
''' for integers, False for booleans and the default Date value for dates.
''' </summary>
Public Class bridaTix_PushNotification_Params_Event

    ''' <summary>
    ''' The brackets let the reserved word Module be used as a property name; the property is still
    ''' called module.
    ''' </summary>
    Public Property [module] As String
    Public Property user As bridaTix_PushNotifications_Params_Event_User
    Public Property companyId As String
    Public Property computer_name As String
    Public Property computer_fqdn As String
    Public Property computer_ip As String
    Public Property computer_id As String
    Public Property product_installed As String
    Public Property file_path As String
    Public Property status As String
    Public Property final_status As String
    ''' <summary>
    ''' A Date left unassigned holds the default Date value rather than Nothing, so a missing value
    ''' cannot be found by testing for Nothing.
    ''' </summary>
    Public Property last_blocked As Date
    Public Property count As Integer
    Public Property url As String
    Public Property timestamp As Date
    Public Property _testEvent_ As Boolean

    ' Security Server
    Public Property hash As String

    ' Malware
    Public Property malware_type As String
    Public Property malware_name As String

    'Exploits
    Public Property exploit_type As String
    Public Property exploit_path As String
    Public Property process_command_line As String
    Public Property parent_process_id As String
    Public Property parent_process_path As String

    'ATH
    Public Property aph_type As String
    Public Property incident_id As String
    Public Property attack_entry As String
    ''' <summary>
    ''' Lists stay Nothing unless assigned, so callers must check for Nothing before iterating; a
    ''' missing list and an empty one are different states.
    ''' </summary>
    Public Property attack_types As List(Of String)
    Public Property severity_score As Integer
    Public Property severity As String
    Public Property att_ck_id As List(Of String)
    Public Property main_action As String

    ' Ransownware
    Public Property file_name As String
    Public Property file_hash_md5 As String
    Public Property file_hash_sha256 As String

    ' Virtual Machine Introspection Event
    Public Property port As Integer
    Public Property protocol As String
    Public Property process_pid As String
    Public Property process_path As String
    Public Property parent_process_pid As Integer
    Public Property username As String
    Public Property user_sid As String
    Public Property protocol_id As String
    ''' <summary>
    ''' Typed Integer, not Boolean like _testEvent_, so any check on it compares numbers.
    ''' </summary>
    Public Property is_fileless_attack As Integer
    Public Property command_line_parameters As String
    Public Property process_info_path As String
    Public Property process_info_command_line As String
    Public Property detection_level As String
    ''' <summary>
    ''' The brackets escape the Date keyword; this property is separate from timestamp and
    ''' detection_time.
    ''' </summary>
    Public Property [date] As Date

    ' Authentication Failure Report
    Public Property endpointId As String
    Public Property computerId As String
    Public Property computerName As String
    Public Property computerIp As String

    ' Detections
    Public Property threatType As String
    ''' <summary>
    ''' Typed Integer, while detection_time further down is a DateTime, so these two time fields
    ''' must be read differently.
    ''' </summary>
    Public Property detectionTime As Integer
    Public Property filePaths As List(Of String)
    Public Property fileSizes As List(Of String)
    Public Property remediationActions As List(Of String)


    ' Device Control Event
    Public Property target_type As String
    Public Property blocking_rule_name As String

    ' Task Status
    Public Property userId As String
    Public Property taskId As String
    Public Property taskName As String
    Public Property taskType As Integer
    Public Property targetName As String
    ''' <summary>
    ''' Integer rather than Boolean, the same as is_fileless_attack.
    ''' </summary>
    Public Property isSuccessful As Integer
    Public Property errorMessage As String
    Public Property errorCode As Integer

    ' Blocklist
    Public Property uc_type As String
    Public Property block_type As String
    Public Property application_path As String

    ' Webthreat
    Public Property categories As String
    Public Property attack_type As String
    Public Property attack_source As String
    Public Property item_count As String
    Public Property detected_on As Integer
    Public Property actionTaken As String

    ' Virtual Machine Introspection Event
    Public Property detection_name As String
    Public Property detection_attackTechnique As String
    Public Property source_ip As String
    Public Property victim_ip As String
    Public Property local_port As String
    Public Property detection_action As String
    Public Property detection_threatName As String
    Public Property detection_pid As String
    Public Property detection_exploitTechnique As String
    Public Property detection_parentPid As String
    Public Property detection_path As String
    Public Property detection_parentPath As String
    Public Property detection_cve As String
    Public Property detection_payload As String
    Public Property detection_username As String
    ''' <summary>
    ''' DateTime and Date are the same type in Visual Basic, so this field matches timestamp and
    ''' last_blocked in kind.
    ''' </summary>
    Public Property detection_time As DateTime


End Class

Public Class bridaTix_PushNotification_Params

    ''' <summary>
    ''' One notification can carry several events, and this list is Nothing until it is assigned.
    ''' </summary>
    Public Property events As List(Of bridaTix_PushNotification_Params_Event)

End Class

''' <summary>
''' Outer envelope with the jsonrpc, method, id and params members of a JSON-RPC message; the event
''' data sits in params.events, and id is held as a String.
''' </summary>
Public Class bridaTix_PushNotification
    Public Property jsonrpc As String
    Public Property method As String
    Public Property id As String
    Public Property params As bridaTix_PushNotification_Params
End Class
