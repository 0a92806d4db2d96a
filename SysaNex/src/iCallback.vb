' Receives pushed security events over HTTP, checks a bearer token against tokens stored in the
' database, and writes each event as a row in a per-module history table. Initialize runs first:
' it keeps the host and records the assembly version in the settings table. ProcessCallbackData2
' does the real work. It reads the body, authorizes the request in up to three database checks,
' deserializes the JSON into bridaTix_PushNotification, then sends each event to an INSERT chosen
' by its module string. Every INSERT is built the same way: the list of query parameters gives
' both the column names and the placeholders. Both callback methods return Nothing, and errors are
' logged rather than thrown to the host.
Imports LabTech.Interfaces
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.Script.Serialization
Imports System

''' <summary>
''' Callback processor registered with the host through ICallbackProcessor2. It keeps no per-request
''' state; each call to ProcessCallbackData2 works only from its arguments and the database.
''' </summary>
Public Class iCallback
    Implements LabTech.Interfaces.ICallbackProcessor2

    ''' <summary>
    ''' Host captured in Initialize and used there for the version write. The request handlers use
    ''' the host passed to each call instead of this field.
    ''' </summary>
    Private IASPHost As LabTech.Interfaces.IASPHost

    Public ReadOnly Property CallbackProcessorNumber As Integer Implements LabTech.Interfaces.ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 76456
        End Get
    End Property

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.ICallbackProcessor2.Name
        Get
            Return "IxrotixGZiCallbackProcessor2"
        End Get
    End Property

    ''' <summary>
    ''' Empty, so decommissioning releases nothing, and the stored host reference stays set.
    ''' </summary>
    Public Sub Decommission() Implements LabTech.Interfaces.ICallbackProcessor2.Decommission
    End Sub

    ''' <summary>
    ''' Runs once when the host loads the processor, before any callback. It stores the host and
    ''' then records the running assembly version.
    ''' </summary>
    Public Sub Initialize(host As LabTech.Interfaces.IASPHost) Implements LabTech.Interfaces.ICallbackProcessor2.Initialize
        ' Must be assigned before the database call below, which uses this field as its host.
        IASPHost = host

        ' Update the stored version of the agent every time the service starts.
        Dim paramsInsertVersion As New List(Of IQueryParameter) From {
            New QueryParameter("@ASPVersion", Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString)
        }

        Database.setSQLValue(
                IASPHost,
                "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('ASPAGENT', @ASPVersion)",
                paramsInsertVersion
            )

    End Sub

    ''' <summary>
    ''' Older single-response entry point. It only logs its start and returns Nothing, so no event
    ''' is stored through this path. Storage happens only in ProcessCallbackData2.
    ''' </summary>
    Public Function ProcessCallbackData(callbackData As String, incomingRequest As System.Web.HttpRequest, host As LabTech.Interfaces.IASPHost) As String Implements LabTech.Interfaces.ICallbackProcessor2.ProcessCallbackData
        Functions.LogEvent("DEBUG: Start ProcessCallbackData")
        Return Nothing
    End Function

    ''' <summary>
    ''' Handles one push request end to end: read the body, authorize, deserialize, and insert each
    ''' event. It writes nothing to the response and returns Nothing on every path, including the
    ''' early exit when the header is missing. Any exception, whether from SQL, parsing or a null
    ''' field, is caught and logged. Rows inserted before the failure stay in the database, and the
    ''' remaining events in that payload are skipped.
    ''' </summary>
    Public Function ProcessCallbackData2(callbackData As String, incomingRequest As System.Web.HttpRequest, response As System.Web.HttpResponse, host As LabTech.Interfaces.IASPHost) As String Implements LabTech.Interfaces.ICallbackProcessor2.ProcessCallbackData2

        ' The Finally block below runs even on the early Return, so the FINISH log line is written
        ' for every request.
        Try
            Functions.LogEvent("DEBUG: Processing Incoming Event")

            ' The raw request body is read here instead of using callbackData. The JSON payload is
            ' taken only from this stream.
            Dim stream As Stream = incomingRequest.InputStream

            ' Disposing the reader at the end of the Using block also disposes the request input
            ' stream it wraps.
            Using reader = New StreamReader(stream)
                ' The whole body is read into memory before authorization is checked, so the
                ' payload is available for the debug log and for deserialization later.
                Dim payload As String = reader.ReadToEnd

                Dim apiKey = Functions._getAPIKEY(host)

                ' Token Validation 
                Functions.LogEvent("DEBUG: Validating Authorization Header")
                ' A missing Authorization header ends the request right away, with nothing
                ' deserialized or stored. An empty header value is not caught here; it goes on to
                ' the token checks.
                If incomingRequest.Headers("Authorization") Is Nothing Then
                    Functions.LogEvent("DEBUG: No Authorization Found; exiting")

                    Return Nothing
                Else

                    Dim isValidAuth As Boolean = False

                    ' Incoming Event Token (Encrypted)
                    Dim pushEventAuthToken As String = incomingRequest.Headers("Authorization").Replace("Bearer ", "").Trim
                    ' The "Bearer " prefix is stripped and the result trimmed, so "Bearer abc "
                    ' becomes "abc". The plain token is kept for the decrypted comparison. The
                    ' encrypted copy is used for the SQL lookups, which can only match when
                    ' AesEncrypt gives the same text for the same token as when the stored row was
                    ' written.
                    Dim pushEventAuthTokenEncrypted As String = Functions.AesEncrypt(host, pushEventAuthToken)

                    ' Database Stored Token Value
                    Dim storedAuthToken As String = Database.getSQLValue(host, "SELECT `token` FROM `plugin_ixrotix_gz_push_security` ORDER BY `dateCreated` DESC LIMIT 1", Nothing)

                    ' Determine if we have a Token to check against
                    If storedAuthToken IsNot Nothing Then

                        ' Verify Expected Token Value
                        Dim expectedToken As String = Functions.AesDecrypt(host, storedAuthToken)

                        ' AesDecrypt returned Nothing for the newest stored row. From here on,
                        ' pushEventAuthToken.Equals(Nothing) is False, so this request can only
                        ' pass through the lookups against prior tokens below.
                        If expectedToken Is Nothing Then
                            Functions.LogEvent("DEBUG: Stored authorization token value is malformed; using alternate validation method.")

                            ' If the stored token value is too long, then the decrypt
                            ' method will fail as the string can no longer be read by the RijndaelManaged
                            ' cryptographic algorithm. Trimming the string to the first 50 characters will
                            ' ensure a match in this situation.
                            pushEventAuthTokenEncrypted = Strings.Left(pushEventAuthTokenEncrypted, 50)
                            ' Both values are cut to at most 50 characters; shorter strings pass
                            ' through unchanged. The shared parameters built next carry these cut
                            ' values, so the later lookups compare 50-character prefixes.
                            storedAuthToken = Strings.Left(storedAuthToken, 50)
                        End If

                        ' Shared Params Block
                        Dim SharedParams As New List(Of IQueryParameter) From {
                            New QueryParameter With {
                                .Name = "@incomingTokenEncrypted",
                                .Data = pushEventAuthTokenEncrypted
                            },
                            New QueryParameter With {
                                .Name = "@expectedTokenEncrypted",
                                .Data = storedAuthToken
                            }
                        }

                        ' Verify Incoming Event Token
                        If pushEventAuthToken.Equals(expectedToken) Then
                            ' The plain incoming token matched the decrypted newest token. This is
                            ' the only branch that deletes rows.
                            Functions.LogEvent("DEBUG: Authorization Header is valid and current.")

                            ' The purge keeps only rows whose token equals the newest stored
                            ' value, and deletes older rotated tokens. The purge can only run when
                            ' decryption succeeded, so @expectedTokenEncrypted always holds the
                            ' full stored value, never a cut one.
                            isValidAuth = True

                            ' Purge Prior Tokens
                            Database.setSQLValue(host, "DELETE FROM `plugin_ixrotix_gz_push_security` WHERE token <> @expectedTokenEncrypted", SharedParams)
                        Else
                            ' Falls back to an exact match of the encrypted incoming token against
                            ' any stored row, not just the newest. This lets a sender still
                            ' holding an older token pass until a request with the current token
                            ' triggers the purge.
                            Functions.LogEvent("DEBUG: Authorization Header Value is unexpected; validating against previous tokens.")

                            ' Find the Token in Prior tokens (for migration)
                            Dim validToken As Boolean = Convert.ToBoolean(CInt(Database.getSQLValue(host, "SELECT COUNT(token) AS validToken FROM `plugin_ixrotix_gz_push_security` WHERE `token` = @incomingTokenEncrypted", SharedParams)))

                            ' COUNT comes back as text and goes through CInt, then ToBoolean. "0"
                            ' becomes False and any positive count, such as "2", becomes True. A
                            ' non-numeric result would throw and be caught by the outer handler.
                            If validToken Then
                                Functions.LogEvent("DEBUG: Authorization Header is valid.")
                                isValidAuth = True
                            Else
                                ' Second fallback: only the first 50 characters of the encrypted
                                ' incoming token are compared with stored tokens. This matches
                                ' rows that were saved in cut form. When the 50-character cut
                                ' above already ran, this parameter equals
                                ' @incomingTokenEncrypted.
                                Functions.LogEvent("DEBUG: Unable to validate Authorization header; checking for malformed value.")

                                ' Additional Token Verification Added for Case #13306
                                SharedParams.Add(New QueryParameter("@incomingTokenEncryptedMalformed", Strings.Left(pushEventAuthTokenEncrypted, 50)))

                                ' The added parameter is appended to the same list, so all three
                                ' names are sent with this query even though only the last one
                                ' appears in it.
                                If Convert.ToBoolean(CInt(Database.getSQLValue(host, "SELECT COUNT(token) AS validToken FROM `plugin_ixrotix_gz_push_security` WHERE `token` = @incomingTokenEncryptedMalformed", SharedParams))) Then
                                    Functions.LogEvent("DEBUG: Authorization Header is valid.")
                                    isValidAuth = True
                                End If

                                ' Stop processing
                            End If
                        End If
                    Else
                        ' No stored token was found, so isValidAuth stays False and the request is
                        ' rejected below.
                        Functions.LogEvent("DEBUG: Unable to determine Expected Token Value")
                    End If

                    ' Only proceed if we have validated the incoming request token
                    If isValidAuth Then

                        ' The full JSON body is written to the PushEvents log only after
                        ' authorization succeeds. Unauthorized payloads are never logged.
                        Functions.LogEvent("DEBUG-ALL: Payload - " & payload, False, "PushEvents")
                        Dim serializer As New JavaScriptSerializer()
                        ' JavaScriptSerializer maps JSON property names onto the members of
                        ' bridaTix_PushNotification. A body whose shape does not fit, or one that
                        ' yields a null params or events, throws or faults in the loop and ends up
                        ' in the catch block.
                        Dim data As bridaTix_PushNotification = serializer.Deserialize(Of bridaTix_PushNotification)(payload)

                        ' Process Events
                        For Each item In data.params.events
                            ' Dispatches on the event's module string with an exact,
                            ' case-sensitive match. There is no Case Else, so an event with an
                            ' unknown module is skipped with no log entry and processing moves on
                            ' to the next event.
                            Select Case item.module
                                Case "avc"
                                    ' The "avc" module is stored in the _atc history table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: ATC")

                                    ' Every handler starts with the same six endpoint fields. The
                                    ' first is the company, and then @computerId is resolved
                                    ' through _getCWAComputerIDbyGZComputerID from the pushed
                                    ' computer_id. The raw computer_id is also kept as
                                    ' @endpointId. @lastBlocked is re-parsed with the server
                                    ' culture and reformatted, for example to "2020-05-25
                                    ' 21:35:54". A value that cannot be parsed throws and stops
                                    ' the rest of the batch.
                                    Dim paramsInsert As New List(Of IQueryParameter) From {
                                                            New QueryParameter("@companyId", item.companyId),
                                                            New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                                            New QueryParameter("@endpointId", item.computer_id),
                                                            New QueryParameter("@computerIp", item.computer_ip),
                                                            New QueryParameter("@computerName", item.computer_name),
                                                            New QueryParameter("@computerFqdn", item.computer_fqdn),
                                                            New QueryParameter("@exploitType", item.exploit_type),
                                                            New QueryParameter("@exploitPath", item.exploit_path),
                                                            New QueryParameter("@processCommandLine", item.process_command_line),
                                                            New QueryParameter("@parentProcessId", item.parent_process_id),
                                                            New QueryParameter("@parentProcessPath", item.parent_process_path),
                                                            New QueryParameter("@status", item.status),
                                                            New QueryParameter("@lastBlocked", Date.Parse(item.last_blocked).ToString("yyyy-MM-dd HH:mm:ss")),
                                                            New QueryParameter("@count", CStr(item.count))
                                                        }

                                    ' The column list and VALUES list are both generated from
                                    ' paramsInsert. Each parameter name must therefore match a
                                    ' column of the table exactly once it loses its "@". Adding a
                                    ' field means adding one QueryParameter, whose name must be an
                                    ' existing column.
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_atc` (")
                                    ' The separator starts empty and becomes ", " after the first
                                    ' item, so the list has no leading comma: `companyId`,
                                    ' `computerId`, …
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        ' Remove(0, 1) drops the leading "@", so "@exploitType"
                                        ' becomes the column `exploitType`. Column names come only
                                        ' from these fixed literals; event values travel only as
                                        ' parameters.
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    ' The same parameter order is reused for the placeholders, so
                                    ' each column lines up with its own "@name". The full text
                                    ' becomes INSERT INTO … (`companyId`, …) VALUES (@companyId,
                                    ' …).
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' One INSERT per event. Values are bound from paramsInsert by
                                    ' name.
                                    Database.setSQLValue(
                                            host,
                                            query.ToString,
                                            paramsInsert
                                        )

                                Case "antiexploit"
                                    ' "antiexploit" events take their detection details from the
                                    ' detection_* fields and go to the _ae table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Antiexploit")

                                    ' @timestamp comes from detection_time, not last_blocked. Like
                                    ' the other Date.Parse fields, it is reformatted to
                                    ' "yyyy-MM-dd HH:mm:ss" without milliseconds.
                                    Dim paramsInsert As New List(Of IQueryParameter) From {
                                                            New QueryParameter("@companyId", item.companyId),
                                                            New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                                            New QueryParameter("@endpointId", item.computer_id),
                                                            New QueryParameter("@computerIp", item.computer_ip),
                                                            New QueryParameter("@computerName", item.computer_name),
                                                            New QueryParameter("@computerFqdn", item.computer_fqdn),
                                                            New QueryParameter("@action", item.detection_action),
                                                            New QueryParameter("@threatName", item.detection_threatName),
                                                            New QueryParameter("@pid", item.detection_pid),
                                                            New QueryParameter("@exploitTechnique", item.detection_exploitTechnique),
                                                            New QueryParameter("@parentPID", item.detection_parentPid),
                                                            New QueryParameter("@path", item.detection_path),
                                                            New QueryParameter("@parentPath", item.detection_parentPath),
                                                            New QueryParameter("@cve", item.detection_cve),
                                                            New QueryParameter("@payload", item.detection_payload),
                                                            New QueryParameter("@username", item.detection_username),
                                                            New QueryParameter("@timestamp", Date.Parse(item.detection_time).ToString("yyyy-MM-dd HH:mm:ss"))
                                                        }

                                    ' Same name-driven INSERT as the other modules; the column
                                    ' names match the parameter names listed just above.
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_ae` (")
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per antiexploit event.
                                    Database.setSQLValue(
                                            host,
                                            query.ToString,
                                            paramsInsert
                                        )

                                Case "aph"
                                    ' "aph" events go to the _aph table, with the blocked URL, a
                                    ' status and the block count.
                                    Functions.LogEvent("DEBUG: Processing Event Type: APH")

                                    ' @count is turned into text with CStr, for example 7 becomes
                                    ' "7". The rest of the fields follow the shared endpoint
                                    ' layout.
                                    Dim paramsInsert As New List(Of IQueryParameter) From {
                                                        New QueryParameter("@companyId", item.companyId),
                                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                                        New QueryParameter("@endpointId", item.computer_id),
                                                        New QueryParameter("@computerIp", item.computer_ip),
                                                        New QueryParameter("@computerName", item.computer_name),
                                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                                        New QueryParameter("@aphType", item.aph_type),
                                                        New QueryParameter("@url", item.url),
                                                        New QueryParameter("@status", item.status),
                                                        New QueryParameter("@lastBlocked", Date.Parse(item.last_blocked).ToString("yyyy-MM-dd HH:mm:ss")),
                                                        New QueryParameter("@count", CStr(item.count))
                                                    }

                                    ' Columns come from the parameter names, as in the other
                                    ' handlers.
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_aph` (")
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per aph event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        paramsInsert
                                    )

                                Case "new-incident" ' EDR
                                    ' "new-incident" events are stored in the _edr table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: EDR")

                                    ' Set Event Processed DateTime value
                                    Dim dateCreated As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@endpointId", item.computer_id),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@incidentId", item.incident_id),
                                        New QueryParameter("@attackEntry", item.attack_entry),
                                        New QueryParameter("@detectionName", item.detection_name),
                                        New QueryParameter("@attackTypes", String.Join(",", item.attack_types)),
                                        New QueryParameter("@severity", item.severity),
                                        New QueryParameter("@severityScore", CStr(item.severity_score)),
                                        New QueryParameter("@mainAction", item.main_action),
                                        New QueryParameter("@fileName", item.file_name),
                                        New QueryParameter("@filePath", item.file_path),
                                        New QueryParameter("@fileHashMD5", item.file_hash_md5),
                                        New QueryParameter("@fileHashSHA256", item.file_hash_sha256),
                                        New QueryParameter("@url", item.url),
                                        New QueryParameter("@port", CStr(item.port)),
                                        New QueryParameter("@protocol", item.protocol),
                                        New QueryParameter("@sourceIp", item.source_ip),
                                        New QueryParameter("@processPID", item.process_pid),
                                        New QueryParameter("@processPath", item.process_path),
                                        New QueryParameter("@processCommandLine", item.process_command_line),
                                        New QueryParameter("@parentProcessPath", item.parent_process_path),
                                        New QueryParameter("@parentProcessPID", CStr(item.parent_process_pid)),
                                        New QueryParameter("@attCkId", String.Join(",", item.att_ck_id)),
                                        New QueryParameter("@userName", item.username),
                                        New QueryParameter("@userSID", item.user_sid),
                                        New QueryParameter("@timestamp", dateCreated)
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_edr` (")
                                    ' The columns come from the SharedParams names, so all 30
                                    ' parameters above must exist as columns in the _edr table.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per incident.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                Case "av"
                                    ' "av" events go to the _malware table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: AV")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@endpointId", item.computer_id),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@malwareName", item.malware_name),
                                        New QueryParameter("@malwareType", item.malware_type),
                                        New QueryParameter("@filePath", item.file_path),
                                        New QueryParameter("@fileHash", item.hash),
                                        New QueryParameter("@finalStatus", item.final_status),
                                        New QueryParameter("@timestamp", item.timestamp.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_malware` (")
                                    ' Same name-driven INSERT construction as the other handlers.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per av event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                Case "fw"
                                    ' "fw" events go to the _fw table. This list has no
                                    ' @endpointId, so that column is left to its table default.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Firewall (FW)")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@status", item.status),
                                        New QueryParameter("@applicationPath", item.application_path),
                                        New QueryParameter("@sourceIp", item.source_ip),
                                        New QueryParameter("@localPort", item.local_port),
                                        New QueryParameter("@protocolId", item.protocol_id),
                                        New QueryParameter("@lastBlocked", Date.Parse(item.last_blocked).ToString("yyyy-MM-dd HH:mm:ss")),
                                        New QueryParameter("@count", CStr(item.count))
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_fw` (")
                                    ' Columns come from the parameter names, so the _fw table
                                    ' needs no endpointId column for this INSERT.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per firewall event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                Case "hd"
                                    ' "hd" events go to the _hd table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Hyper Detect")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@endpointId", item.computer_id),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@malwareName", item.malware_name),
                                        New QueryParameter("@malwareType", item.malware_type),
                                        New QueryParameter("@attackType", item.attack_type),
                                        New QueryParameter("@fileless", CStr(item.is_fileless_attack)),
                                        New QueryParameter("@filePath", item.file_path),
                                        New QueryParameter("@hash", item.hash),
                                        New QueryParameter("@commandLine", item.command_line_parameters),
                                        New QueryParameter("@processPath", item.process_info_path),
                                        New QueryParameter("@processPathCommandLine", item.process_info_command_line),
                                        New QueryParameter("@finalStatus", item.final_status),
                                        New QueryParameter("@detectionLevel", item.detection_level),
                                        New QueryParameter("@detectionTime", Date.Parse(item.date).ToString("yyyy-MM-dd HH:mm:ss")),
                                        New QueryParameter("@userName", item.user.name),
                                        New QueryParameter("@userSID", item.user.sid)
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_hd` (")
                                    ' Same name-driven INSERT; the 20 parameters above give the
                                    ' columns.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per hd event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                    ' Network Attack Defense
                                Case "network-monitor"
                                    ' "network-monitor" events go to the _nad table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Network Attack Defense")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@endpointId", item.computer_id),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@actionTaken", item.actionTaken),
                                        New QueryParameter("@detectionName", item.detection_name),
                                        New QueryParameter("@detectionAttackTechnique", item.detection_attackTechnique),
                                        New QueryParameter("@sourceIp", item.source_ip),
                                        New QueryParameter("@victimIp", item.victim_ip),
                                        New QueryParameter("@localPort", item.local_port),
                                        New QueryParameter("@timestamp", DateTime.Parse(item.timestamp).ToString("yyyy-MM-dd HH:mm:ss")) ' Sample: 2020-05-25T21:35:54Z
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_nad` (")
                                    ' Columns come from the parameter names, as in the other
                                    ' handlers.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per network-monitor event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                    ' Ransomware-Mitigation
                                Case "ransomware-mitigation"
                                    ' "ransomware-mitigation" events go to the _rw table.
                                    ' detected_on is a Unix timestamp turned into a date by
                                    ' Functions.ConvertFromUnixTimestamp before formatting.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Ransomware-Mitigation")

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                        New QueryParameter("@endpointId", item.computer_id),
                                        New QueryParameter("@computerIp", item.computer_ip),
                                        New QueryParameter("@computerName", item.computer_name),
                                        New QueryParameter("@computerFqdn", item.computer_fqdn),
                                        New QueryParameter("@attackType", item.attack_type),
                                        New QueryParameter("@attackSource", item.attack_source),
                                        New QueryParameter("@itemCount", item.item_count),
                                        New QueryParameter("@detectedOn", Functions.ConvertFromUnixTimestamp(item.detected_on).ToString("yyyy-MM-dd HH:mm:ss"))
                                    }

                                    ' Insert Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_rw` (")
                                    ' Same name-driven INSERT construction.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per ransomware-mitigation event.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                    ' Sandbox Analyzer
                                Case "network-sandboxing"
                                    ' "network-sandboxing" events use camelCase fields
                                    ' (computerId, computerIp) instead of the snake_case names
                                    ' used by the other modules. They write one parent row plus
                                    ' one child row per file.
                                    Functions.LogEvent("DEBUG: Processing Event Type: Sandbox Analyzer")

                                    ' Get a unique Event Room occurrence for Files Table
                                    Dim uniqueEventID As String = Guid.NewGuid.ToString

                                    ' Shared Params Collection
                                    Dim SharedParams As New List(Of IQueryParameter) From {
                                        New QueryParameter("@companyId", item.companyId),
                                        New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computerId)),
                                        New QueryParameter("@endpointId", item.computerId),
                                        New QueryParameter("@computerIp", item.computerIp),
                                        New QueryParameter("@computerName", item.computerName),
                                        New QueryParameter("@detectionTime", Functions.ConvertFromUnixTimestamp(item.detectionTime).ToString("yyyy-MM-dd HH:mm:ss")),
                                        New QueryParameter("@threatType", item.threatType),
                                        New QueryParameter("@eventGuid", uniqueEventID)
                                    }

                                    ' Insert Event Data
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_sa` (")
                                    ' Builds the parent INSERT from the parameter names, including
                                    ' @eventGuid.
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In SharedParams
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' The parent row is written before its file rows. If a file
                                    ' insert fails, the parent stays stored with only the files
                                    ' written so far.
                                    Database.setSQLValue(
                                        host,
                                        query.ToString,
                                        SharedParams
                                    )

                                    ' Add Files
                                    For Each filePath As String In item.filePaths
                                        ' The position is found by IndexOf, which returns the
                                        ' first match. If the same path appears twice, both rows
                                        ' take the size and action at the first position.
                                        ' fileSizes and remediationActions must line up with
                                        ' filePaths and be at least as long.
                                        Dim numberIndex As Integer = item.filePaths.IndexOf(filePath)

                                        ' Size and remediation action are read at the same
                                        ' position as the path. For filePaths(2), that means
                                        ' fileSizes(2) and remediationActions(2).
                                        Dim paramsInsertFile As New List(Of IQueryParameter) From {
                                            New QueryParameter("@eventGuid", uniqueEventID),
                                            New QueryParameter("@filePath", filePath),
                                            New QueryParameter("@fileSize", item.fileSizes.Item(numberIndex)),
                                            New QueryParameter("@remediationAction", item.remediationActions.Item(numberIndex))
                                        }

                                        ' Same column and placeholder generation, with separate
                                        ' variable names so they do not clash with the outer query
                                        ' and separator in this Case.
                                        Dim fileQuery As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_sa_files` (")
                                        Dim fileSeparator As String = ""
                                        For Each fileParam As IQueryParameter In paramsInsertFile
                                            fileQuery.Append(fileSeparator & "`" & fileParam.Name.Remove(0, 1) & "`")
                                            fileSeparator = ", "
                                        Next
                                        fileQuery.Append(") VALUES (")
                                        fileSeparator = ""
                                        For Each fileParam As IQueryParameter In paramsInsertFile
                                            fileQuery.Append(fileSeparator & fileParam.Name)
                                            fileSeparator = ", "
                                        Next
                                        fileQuery.Append(")")

                                        ' Writes one _sa_files row per path, all keyed by the same
                                        ' event GUID.
                                        Database.setSQLValue(
                                            host,
                                            fileQuery.ToString,
                                            paramsInsertFile
                                        )

                                    Next

                                Case "uc"
                                    ' "uc" events go to the _uc table.
                                    Functions.LogEvent("DEBUG: Processing Event Type: UC")

                                    ' @categories is passed as item.categories with no join,
                                    ' unlike the list fields in the EDR handler. The remaining
                                    ' fields follow the shared endpoint layout with a parsed
                                    ' @lastBlocked.
                                    Dim paramsInsert As New List(Of IQueryParameter) From {
                                                            New QueryParameter("@companyId", item.companyId),
                                                            New QueryParameter("@computerId", Functions._getCWAComputerIDbyGZComputerID(host, item.computer_id)),
                                                            New QueryParameter("@endpointId", item.computer_id),
                                                            New QueryParameter("@computerIp", item.computer_ip),
                                                            New QueryParameter("@computerName", item.computer_name),
                                                            New QueryParameter("@computerFqdn", item.computer_fqdn),
                                                            New QueryParameter("@ucType", item.uc_type),
                                                            New QueryParameter("@url", item.url),
                                                            New QueryParameter("@blockType", item.block_type),
                                                            New QueryParameter("@categories", item.categories),
                                                            New QueryParameter("@status", item.status),
                                                            New QueryParameter("@lastBlocked", Date.Parse(item.last_blocked).ToString("yyyy-MM-dd HH:mm:ss")),
                                                            New QueryParameter("@count", CStr(item.count))
                                                        }

                                    ' Columns come from the parameter names, as in the other
                                    ' handlers.
                                    Dim query As New StringBuilder("INSERT INTO `plugin_ixrotix_gz_history_uc` (")
                                    Dim separator As String = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & "`" & param.Name.Remove(0, 1) & "`")
                                        separator = ", "
                                    Next
                                    query.Append(") VALUES (")
                                    separator = ""
                                    For Each param As IQueryParameter In paramsInsert
                                        query.Append(separator & param.Name)
                                        separator = ", "
                                    Next
                                    query.Append(")")

                                    ' Writes one history row per uc event.
                                    Database.setSQLValue(
                                            host,
                                            query.ToString,
                                            paramsInsert
                                        )

                            End Select

                        Next

                    Else
                        ' Reached when no stored token exists or none of the three checks matched.
                        ' The payload is neither logged nor stored.
                        Functions.LogEvent("DEBUG: Unable to process incoming request; Invalid Access Token.")
                    End If

                End If
            End Using ' StreamReader

        Catch ex As Exception
            ' Only the message is logged, not the stack trace or the event being processed. The
            ' exception is not rethrown, so the host sees a normal return of Nothing.
            Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            ' Runs on every path, including the early missing-header return and after an
            ' exception.
            Functions.LogEvent("DEBUG: FINISH ProcessCallbackData2")
        End Try

        ' Every path ends with Nothing. The sender gets no content from this method that tells it
        ' whether its events were stored.
        Return Nothing
    End Function
End Class
