' Stores and reads push event alert settings and the push authorization token in the plugin's
' database tables. SavePushEventsSettings saves the event history retention, audits each event
' type whose alert flags changed, and then upserts all subscription values in one statement.
' GetPushEventsConfiguration builds the outgoing configuration from the stored token and the
' stored subscription values. GetAuthorizationHeader finds the newest token for an API key, or
' creates one and stores it through SavePushSecuritySettings, so later calls for the same key
' return the same token.
Imports LabTech.Interfaces

Friend Class PushSettingsRepository
    Implements SysaNex.IPushSettingsRepository

    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Public Sub SavePushEventsSettings(pushEventsConfiguration As PushEventsConfigurationDto, keepHistoryDays As Integer) _
        Implements IPushSettingsRepository.SavePushEventsSettings

        ' Retention is kept as a name/value row; the upsert either inserts KEEPEVENTHISTORY or
        ' overwrites its value.
        Dim sqlParams3 As New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@KEEPEVENTHISTORY", .Data = Convert.ToInt32(keepHistoryDays)}}
        Database.setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('KEEPEVENTHISTORY', @KEEPEVENTHISTORY) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", sqlParams3)

        ' Maps each event code to the display name given to the audit; its keys drive the audit
        ' loop.
        Dim dictEvents = New Hashtable From {
            {"AE", "Advanced Anti-Exploit"},
            {"ATC", "Advanced Threat Control"},
            {"AV", "Antimalware"},
            {"APH", "Antiphishing"},
            {"EDR", "Endpoint Detection and Response"},
            {"FW", "Firewall"},
            {"HD", "Hyper Detect"},
            {"NAD", "Network Attack Defense"},
            {"RW", "Ransowmare Detection"},
            {"SA", "Sandbox Analyzer"},
            {"UC", "Web Traffic Scan"}}
        ' New subscription values from the request, stored under the same codes so both tables can
        ' be read with one key.
        Dim pushSubscriptions = New Hashtable From {
            {"AE", pushEventsConfiguration.EventsSubscriptions.EvtAntiexploit},
            {"ATC", pushEventsConfiguration.EventsSubscriptions.EvtAdvancedThreatControl},
            {"AV", pushEventsConfiguration.EventsSubscriptions.EvtAntivirus},
            {"APH", pushEventsConfiguration.EventsSubscriptions.EvtAntiphishing},
            {"EDR", pushEventsConfiguration.EventsSubscriptions.EvtNewIncident},
            {"FW", pushEventsConfiguration.EventsSubscriptions.EvtFirewall},
            {"HD", pushEventsConfiguration.EventsSubscriptions.EvtHyperDetect},
            {"NAD", pushEventsConfiguration.EventsSubscriptions.EvtNetworkMonitor},
            {"RW", pushEventsConfiguration.EventsSubscriptions.EvtRansomwareMitigation},
            {"SA", pushEventsConfiguration.EventsSubscriptions.EvtNetworkSandboxing},
            {"UC", pushEventsConfiguration.EventsSubscriptions.EvtUserControl}}

        ' Determine current settings to run audit
        For Each eventType In dictEvents.Keys
            ' Each event type has its own Try, so one failing read or audit is logged and the
            ' remaining types are still checked.
            Try
                Dim sqlParams As New List(Of IQueryParameter) From {
                    New QueryParameter() With {.Name = "@eventType", .Data = eventType}}

                Dim currentSettings As Globals.EventTypeAlerts = CType(pushSubscriptions(eventType), Globals.EventTypeAlerts)
                ' UNION ALL (SELECT 0) adds a fallback row, so an event type with no stored row
                ' reads as 0, with no flags set.
                Dim previousSettings = CType(Database.getSQLValue(
              _objHost,
              "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = @eventType " _
              & "UNION ALL (SELECT 0) LIMIT 1",
              sqlParams),
            Globals.EventTypeAlerts)
                ' Only the Blocked and Current flags are compared, so a change in any other bit is
                ' saved below but not audited. Example: stored Current, new Current plus Blocked;
                ' Blocked now differs, so an audit entry is written.
                If CType(currentSettings, Globals.EventTypeAlerts).HasFlag(Globals.EventTypeAlerts.Blocked) <> CType(previousSettings, Globals.EventTypeAlerts).HasFlag(Globals.EventTypeAlerts.Blocked) _
                    Or CType(currentSettings, Globals.EventTypeAlerts).HasFlag(Globals.EventTypeAlerts.Current) <> CType(previousSettings, Globals.EventTypeAlerts).HasFlag(Globals.EventTypeAlerts.Current) Then
                    ' The display name from dictEvents labels the audit entry, which receives both
                    ' the new and the previous values.
                    auditFunctions.AuditUpdateAlertSettings(_objHost, CStr(dictEvents(eventType)), currentSettings, previousSettings)
                End If
            Catch ex As Exception
                LogEvent("DEBUG: " & ex.Message, False, Nothing)
            End Try
        Next

        ' Parameter names match the placeholders in the value list below, with one parameter per
        ' code.
        Dim sqlParams2 As New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@valueAV", .Data = pushEventsConfiguration.EventsSubscriptions.EvtAntivirus},
                New QueryParameter() With {.Name = "@valueATC", .Data = pushEventsConfiguration.EventsSubscriptions.EvtAdvancedThreatControl},
                New QueryParameter() With {.Name = "@valueAPH", .Data = pushEventsConfiguration.EventsSubscriptions.EvtAntiphishing},
                New QueryParameter() With {.Name = "@valueEDR", .Data = pushEventsConfiguration.EventsSubscriptions.EvtNewIncident},
                New QueryParameter() With {.Name = "@valueFW", .Data = pushEventsConfiguration.EventsSubscriptions.EvtFirewall},
                New QueryParameter() With {.Name = "@valueUC", .Data = pushEventsConfiguration.EventsSubscriptions.EvtUserControl},
                New QueryParameter() With {.Name = "@valueAE", .Data = pushEventsConfiguration.EventsSubscriptions.EvtAntiexploit},
                New QueryParameter() With {.Name = "@valueNAD", .Data = pushEventsConfiguration.EventsSubscriptions.EvtNetworkMonitor},
                New QueryParameter() With {.Name = "@valueRW", .Data = pushEventsConfiguration.EventsSubscriptions.EvtRansomwareMitigation},
                New QueryParameter() With {.Name = "@valueHD", .Data = pushEventsConfiguration.EventsSubscriptions.EvtHyperDetect},
                New QueryParameter() With {.Name = "@valueSA", .Data = pushEventsConfiguration.EventsSubscriptions.EvtNetworkSandboxing}}

        ' Builds one multi-row INSERT covering every code, so all rows are written by a single
        ' statement. ON DUPLICATE KEY UPDATE overwrites the value for codes that already have a
        ' row.
        Dim SBInsert As New System.Text.StringBuilder("INSERT INTO `plugin_ixrotix_gz_alerts` (`eventtype`, `value`) VALUES")
        Dim insertValues = New ArrayList From {
            " ('AV', @valueAV)", " ('ATC', @valueATC)", " ('APH', @valueAPH)", " ('EDR', @valueEDR)", " ('FW', @valueFW)",
            " ('UC', @valueUC)", " ('AE', @valueAE)", " ('NAD', @valueNAD)", " ('RW', @valueRW)", " ('HD', @valueHD)",
            " ('SA', @valueSA)"}
        ' The fragments are joined with commas after VALUES, giving one row per code.
        Dim Values() As String = CType(insertValues.ToArray(GetType(String)), String())
        SBInsert.Append(String.Join(",", Values))
        SBInsert.Append(" ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)")

        ' The audit loop has to finish before this upsert runs, because the loop reads the old
        ' values that this statement replaces.
        Database.setSQLValue(_objHost, SBInsert.ToString(), New List(Of IQueryParameter)(sqlParams2))
    End Sub

    Public Function GetPushEventsConfiguration(apiKey As String, callbackUrl As String) As PushEventsConfigurationDto _
        Implements IPushSettingsRepository.GetPushEventsConfiguration

        ' The token comes from the push security table, or is created on first use for this key.
        Dim authorizationHeaderValue As String = GetAuthorizationHeader(apiKey)

        ' The header value is the stored token with a Bearer prefix; the callback URL is passed
        ' through unchanged.
        Return New PushEventsConfigurationDto() With {
            .AuthorizationHeader = "Bearer " & authorizationHeaderValue,
            .EventsSubscriptions = GetPushEventsSubscriptions(),
            .CallbackUrl = callbackUrl
        }
    End Function

    Public Function GetAuthorizationHeader(apiKey As String) As String _
                        Implements IPushSettingsRepository.GetAuthorizationHeader

        ' The key column holds encrypted text, so the lookup encrypts the given key. It matches
        ' only if AesEncrypt yields the same text for the same input.
        Dim sqlParams As New List(Of IQueryParameter) From {
        New QueryParameter() With {.Name = "@key", .Data = AesEncrypt(_objHost, apiKey)}}

        ' The newest row by dateCreated wins, since SavePushSecuritySettings adds rows rather than
        ' replacing them.
        Dim encryptedToken As String = CStr(Database.getSQLValue(_objHost, "SELECT `token` FROM `plugin_ixrotix_gz_push_security` WHERE `key` = @key ORDER BY dateCreated DESC LIMIT 1", sqlParams))

        Dim pushToken As String
        ' When the query yields Nothing, a fresh 32-character token is generated and stored, and
        ' its plaintext is returned.
        If encryptedToken Is Nothing Then
            Const tokenSize = 32
            pushToken = GenerateRandomString(tokenSize)
            SavePushSecuritySettings(apiKey, pushToken)
        Else
            ' Stored tokens are encrypted, so they are decrypted before use as the header value.
            pushToken = AesDecrypt(_objHost, encryptedToken)
        End If

        Return pushToken
    End Function

    ''' <summary>
    ''' Reads each event type's stored alert value with the same fallback to 0 used when saving,
    ''' running one query per code.
    ''' </summary>
    Private Function GetPushEventsSubscriptions() As PushEventsSubscriptionsDto
        Dim setting As New PushEventsSubscriptionsDto

        Dim valueAV As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'AV' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)
        Dim valueATC As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'ATC' UNION ALL (SELECT 0) LIMIT 1", Nothing),
         Globals.EventTypeAlerts)
        Dim valueAPH As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'APH' UNION ALL (SELECT 0) LIMIT 1", Nothing),
         Globals.EventTypeAlerts)
        Dim valueEDR As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'EDR' UNION ALL (SELECT 0) LIMIT 1", Nothing),
         Globals.EventTypeAlerts)
        Dim valueUC As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'UC' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)

        Dim valueAE As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'AE' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)
        Dim valueNAD As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'NAD' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)
        Dim valueRW As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'RW' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)
        Dim valueHD As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'HD' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)
        Dim valueSA As Globals.EventTypeAlerts = CType(Database.getSQLValue(
        _objHost,
        "SELECT `value` FROM `plugin_ixrotix_gz_alerts` WHERE eventtype = 'SA' UNION ALL (SELECT 0) LIMIT 1", Nothing),
        Globals.EventTypeAlerts)

        ' The cast carries the stored number over unchanged into the subscription enum.
        setting.EvtAntivirus = CType(valueAV, PushEventSubscriptionType)
        setting.EvtAdvancedThreatControl = CType(valueATC, PushEventSubscriptionType)
        setting.EvtAntiphishing = CType(valueAPH, PushEventSubscriptionType)
        setting.EvtNewIncident = CType(valueEDR, PushEventSubscriptionType)
        setting.EvtUserControl = CType(valueUC, PushEventSubscriptionType)
        setting.EvtAntiexploit = CType(valueAE, PushEventSubscriptionType)
        setting.EvtNetworkMonitor = CType(valueNAD, PushEventSubscriptionType)
        setting.EvtRansomwareMitigation = CType(valueRW, PushEventSubscriptionType)
        setting.EvtHyperDetect = CType(valueHD, PushEventSubscriptionType)
        setting.EvtNetworkSandboxing = CType(valueSA, PushEventSubscriptionType)

        Return setting
    End Function

    ''' <summary>
    ''' Adds a new row with the encrypted key, the encrypted token and the current UTC time. Older
    ''' rows remain, and lookups take the newest.
    ''' </summary>
    Private Sub SavePushSecuritySettings(_APIKEY As String, pushToken As String)
        Dim sqlParams As New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@key", .Data = AesEncrypt(_objHost, _APIKEY)},
            New QueryParameter() With {.Name = "@token", .Data = AesEncrypt(_objHost, pushToken)}}

        Database.setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_push_security` (`key`, `token`, `dateCreated`) VALUES (@key, @token, UTC_TIMESTAMP())", sqlParams)
    End Sub
End Class
