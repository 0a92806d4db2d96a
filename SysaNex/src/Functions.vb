Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports LabTech.Interfaces
Partial Module Functions
    ''' <summary>
    ''' Matches a comma, a quoted key made of letters, digits or underscores, and a literal null,
    ''' e.g. ,"name":null. Replacing matches with an empty string drops such pairs from serialized
    ''' JSON. A null pair that opens an object has no leading comma, so it is not matched.
    ''' </summary>
    Public JsonNullRegEx As String = ",[\" + ControlChars.Quote + "][a-zA-Z0-9_]*[\" + ControlChars.Quote + "]:null"
    ''' <summary>
    ''' Like JsonNullRegEx, but the value is an array holding only nulls, spaces and commas. It
    ''' matches ,"ids":[] as well as ,"ids":[null, null].
    ''' </summary>
    Public JsonNullArrayRegEx As String = ",[\" + ControlChars.Quote + "][a-zA-Z0-9_]*[\" + ControlChars.Quote + "]:\[( *null *,? *)*]"
    ''' <summary>
    ''' Lock object that serializes log writes from different threads, so two callers never open the
    ''' same log file at once.
    ''' </summary>
    Private _locker As New Object


    Public Sub LogDebugEvent(message As String, Optional Severe As Boolean = False, Optional source As String = Nothing)

    End Sub


    ''' <summary>
    ''' Appends one line to %windir%\Temp\IxrotixGZ.txt, or to IxrotixGZ-&lt;source&gt;.txt when a
    ''' source is given. All exceptions are swallowed, so a logging failure never reaches the
    ''' caller.
    ''' </summary>
    Public Sub LogEvent(message As String, Optional Severe As Boolean = False, Optional source As String = Nothing)
        Dim Destination As String = "IxrotixGZ"
        ' Example: source "Sync" gives the destination IxrotixGZ-Sync.txt, and its rotated copy is
        ' IxrotixGZ-Sync-Old.txt.
        If Not source Is Nothing Then Destination = String.Format("{0}-{1}", "IxrotixGZ", source)
        ' Because of OrElse, the control file is only checked for messages containing
        ' "DEBUG-ALL:". Other messages, including plain "DEBUG:" ones, are always written.
        If Not message.Contains("DEBUG-ALL:") OrElse IO.File.Exists(Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}Debug-all.ctl", "IxrotixGZ"))) Then
            'Debug-all.ctl exists so enhanced logging is switched on.

            Dim ver As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
            Dim LogFile As IO.StreamWriter = Nothing
            Try
                SyncLock _locker
                    ' True opens the file in append mode, and the file is created if it does not
                    ' exist.
                    LogFile = New IO.StreamWriter(Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}.txt", Destination)), True)
                    ' Line format is "<Now> - IxrotixGZ (v<assembly version>) - <message>".
                    ' Now.ToString follows the current culture.
                    LogFile.WriteLine(Now.ToString + " - IxrotixGZ (v" + ver + ") - " & message)
                    'Moves the old logs to the Old log file
                    If (LogFile.BaseStream.Length > 10000000) Then
                        ' Rotation runs only after the current line has been written, once the
                        ' file is over 10,000,000 bytes. The writer is closed first so the file is
                        ' released before the move. The next call then starts a new file with the
                        ' same name.
                        LogFile.Close()
                        If (IO.File.Exists(Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", Destination)))) Then
                            ' File.Move throws when the target exists, so the previous -Old file
                            ' must be deleted first. Only one generation of old log is kept.
                            IO.File.Delete(Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", Destination)))
                        End If
                        IO.File.Move(Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}.txt", Destination)), Environment.ExpandEnvironmentVariables(String.Format("%windir%\Temp\{0}-Old.txt", Destination)))
                    Else
                        LogFile.Close()
                    End If
                    LogFile.Close()
                    ' Clearing the reference lets the Finally block know the writer was already
                    ' closed on the normal path.
                    LogFile = Nothing

                End SyncLock
            Catch ex As Exception

            Finally
                Try
                    ' Reached with an open writer only when an exception interrupted the block
                    ' above, e.g. a failing WriteLine. The inner Try keeps a failing Close from
                    ' escaping.
                    If LogFile IsNot Nothing Then LogFile.Close()
                    LogFile = Nothing
                Catch

                End Try
            End Try
        End If


    End Sub

    ''' <summary>
    '''  Verify required text field is not empty
    ''' </summary>
    Public Sub validateData(str1 As String, reqField As Boolean, obj As Object, ByRef errorCnt As Integer, ByRef errorMessage As StringBuilder, Optional minLength As Integer = 0, Optional maxLength As Integer = 0, Optional minInteger As Integer = 0, Optional ignoreNotSelected As Boolean = False)
        ' Checks one control by its editor type. On failure it tints the control LavenderBlush,
        ' appends a message and raises errorCnt. Both ByRef accumulators carry over between calls,
        ' so a form can validate every field and then test errorCnt > 0. For the lookup, combo and
        ' checked-list branches reqField is not consulted, and an empty selection always counts as
        ' missing. Exceptions are shown in a message box rather than counted.
        Try
            Dim passed As Boolean = False
            ' TypeOf also matches derived types, so the list editors are tested before the
            ' TextEdit branch. Otherwise that branch would also catch editors derived from
            ' TextEdit.
            If TypeOf obj Is LookUpEdit Then
                Dim Control As LookUpEdit = CType(obj, LookUpEdit)
                ' ItemIndex -1 means no row is chosen. A row whose text is "Not Selected" also
                ' counts as missing, unless ignoreNotSelected is set.
                If Control.ItemIndex = -1 OrElse (Control.Text = "Not Selected" AndAlso Not ignoreNotSelected) Then
                    Control.BackColor = Color.LavenderBlush
                    errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                    errorCnt += 1
                Else
                    Control.ResetBackColor()
                    passed = True 'Do not do any other validation
                End If
            ElseIf TypeOf obj Is ComboBoxEdit Then

                Dim Control As ComboBoxEdit = CType(obj, ComboBoxEdit)
                ' SelectedIndex is -1 when nothing from the list is chosen. Text typed in without
                ' a matching item therefore also counts as missing.
                If Control.SelectedIndex = -1 Then
                    Control.BackColor = Color.LavenderBlush
                    errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                    errorCnt += 1
                Else
                    Control.ResetBackColor()
                    passed = True 'Do not do any other validation
                End If
            ElseIf TypeOf obj Is CheckedListBoxControl Then


                Dim Control As CheckedListBoxControl = CType(obj, CheckedListBoxControl)

                ' Passes only when at least one item is checked.
                If Control.CheckedItems.Count = 0 Then
                    Control.BackColor = Color.LavenderBlush
                    errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                    errorCnt += 1
                Else
                    Control.ResetBackColor()
                    passed = True 'Do not do any other validation
                End If

            ElseIf TypeOf obj Is TextEdit Then
                Dim Control As TextEdit = CType(obj, TextEdit)

                ' When reqField is False, passed stays False and the length check below is
                ' skipped. Length limits therefore apply only to required, non-empty text.
                If reqField Then
                    If Control.Text.Length = 0 Then
                        Control.BackColor = Color.LavenderBlush
                        errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                        errorCnt += 1
                    Else
                        Control.ResetBackColor()
                        passed = True

                    End If
                End If
                ' Both limits must be positive; setting only one of them turns length checking
                ' off. Example: min 5 and max 5 produce "Should be 5 characters", while min 3 and
                ' max 10 produce the "between" message, with "ab" failing and "abc" passing.
                If minLength > 0 AndAlso maxLength > 0 Then
                    If passed Then
                        If (Control.EditValue.Length < minLength) Or (Control.Text.Length > maxLength) Then
                            Control.BackColor = Color.LavenderBlush
                            If minLength = maxLength Then
                                errorMessage.Append(str1 & " Should be " & maxLength & " characters")
                            Else
                                errorMessage.Append(str1 & " Should be between " & minLength & " and " & maxLength & " characters")
                            End If

                            errorCnt += 1
                        Else
                            Control.ResetBackColor()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    '''  Verify required text field is not empty
    ''' </summary>
    Public Sub validateData(str1 As String, reqField As Boolean, obj As Object, ByRef errorCnt As Integer, ByRef errorMessage As StringBuilder, minIntValue As Integer, maxIntValue As Integer)
        ' Matches only the exact TextEdit type, so derived editors fall through with no check and
        ' no error. A non-empty value is always required here, whatever reqField says. A zero
        ' bound means no bound, and any exception is reported as one "Invalid value" error instead
        ' of a message box.
        Try
            If obj.GetType Is GetType(TextEdit) Then
                Dim Control As TextEdit = CType(obj, TextEdit)
                If Control.EditValue.Length = 0 Then
                    Control.BackColor = Color.LavenderBlush
                    errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                    errorCnt += 1
                Else
                    ' When neither bound is positive, any non-empty value passes without a numeric
                    ' check.
                    If minIntValue > 0 Or maxIntValue > 0 Then

                        If Not IsNumeric(Control.EditValue) Then
                            Control.BackColor = Color.LavenderBlush
                            errorMessage.Append("Value must be numeric: " & str1 & vbCrLf)
                            errorCnt += 1
                        Else
                            ' CInt uses banker's rounding, so "2.5" becomes 2 and "3.5" becomes 4.
                            ' A value beyond Integer range throws OverflowException, which is
                            ' caught and reported below.
                            Dim intField As Integer = CInt(Control.EditValue)

                            ' Both bounds are inclusive. Example: with 1 and 100, "0" fails, "100"
                            ' passes and "101" fails.
                            If minIntValue > 0 AndAlso maxIntValue > 0 Then
                                If intField < minIntValue OrElse intField > maxIntValue Then
                                    Control.BackColor = Color.LavenderBlush
                                    errorMessage.Append("Value must be between " & minIntValue & " and " & maxIntValue)
                                    errorCnt += 1
                                Else
                                    Control.ResetBackColor()
                                End If
                            ElseIf minIntValue > 0 Then
                                ' The test is inclusive, so a value equal to minIntValue passes.
                                If intField < minIntValue Then
                                    Control.BackColor = Color.LavenderBlush
                                    errorMessage.Append("Value must be greater than " & minIntValue)
                                    errorCnt += 1
                                Else
                                    Control.ResetBackColor()
                                End If
                            ElseIf maxIntValue > 0 Then
                                If intField > maxIntValue Then
                                    Control.BackColor = Color.LavenderBlush
                                    errorMessage.Append("Value must be less than " & maxIntValue)
                                    errorCnt += 1
                                Else
                                    Control.ResetBackColor()
                                End If
                            End If
                        End If
                    Else
                        Control.ResetBackColor()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Covers conversion overflow and any other failure. It adds one error but leaves the
            ' control's colour as it was.
            errorMessage.Append("Invalid value: " & str1 & vbCrLf)
            errorCnt += 1
        End Try
    End Sub


    ''' <summary>
    ''' Validates a TextEdit or a TokenEdit against the PORT or IPADDRESS rule. Select Case on
    ''' GetType compares exact types, so any other control, including a derived editor, is skipped.
    ''' Start and finish are logged under the DEBUG-ALL gate in LogEvent. Exceptions are logged but
    ''' do not raise errorCnt.
    ''' </summary>
    Public Sub validateData(str1 As String, reqField As Boolean, obj As Object, ByRef errorCnt As Integer, ByRef errorMessage As StringBuilder, validator As CustomRules.Enumerators.Validators)
        Try
            LogEvent("DEBUG-ALL: START functions.validateData-3")
            Dim isSubmittedValueNotNull As Boolean = False
            ' Accepts decimal 1–65535 with no leading zeros. The alternatives cover 1–9999,
            ' 10000–59999, 60000–64999, 65000–65499, 65500–65529 and 65530–65535, so "0", "080"
            ' and "65536" are rejected.
            Dim rx As Regex = New Regex("^([1-9][0-9]{0,3}|[1-5][0-9]{4}|6[0-4][0-9]{3}|65[0-4][0-9]{2}|655[0-2][0-9]|6553[0-5])$")

            Select Case obj.GetType
                Case GetType(TextEdit)
                    Dim Control As TextEdit = CType(obj, TextEdit)
                    ' Snapshot of the count before this field, so the tint at the end reflects
                    ' only this field's own errors and not earlier ones.
                    Dim startErrorCnt As Integer = errorCnt
                    If Control.EditValue.Length = 0 Then
                        Control.BackColor = Color.LavenderBlush
                        errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                        errorCnt += 1
                    Else
                        isSubmittedValueNotNull = True
                    End If

                    If isSubmittedValueNotNull Then
                        Select Case validator
                            Case CustomRules.Enumerators.Validators.PORT
                                If Not rx.IsMatch(Control.EditValue) Then
                                    errorMessage.Append($"{str1}: {Control.EditValue} is not a valid Port" & vbCrLf)
                                    errorCnt += 1
                                End If

                            Case CustomRules.Enumerators.Validators.IPADDRESS
                                Dim ip As IPAddress = Nothing
                                ' IPAddress.TryParse accepts IPv4 and IPv6. It also accepts
                                ' shorthand IPv4 such as "10.1", which parses as 10.0.0.1.
                                If Not IPAddress.TryParse(Control.EditValue, ip) Then
                                    errorMessage.Append($"{str1}: {Control.EditValue} is not a valid IP Address" & vbCrLf)
                                    errorCnt += 1
                                End If

                        End Select

                    End If
                    If errorCnt > startErrorCnt Then
                        Control.BackColor = Color.LavenderBlush
                    Else
                        Control.ResetBackColor()
                    End If
                Case GetType(TokenEdit)
                    Dim Control As TokenEdit = CType(obj, TokenEdit)
                    ' An empty token list counts as a missing value regardless of reqField.
                    ' Validation still goes on to the rule checks.
                    If Control.EditValue.Count = 0 Then
                        Control.BackColor = Color.LavenderBlush
                        errorMessage.Append("Required value missing: " & str1 & vbCrLf)
                        errorCnt += 1
                    End If
                    Dim invalidCount As Integer = 0
                    Select Case validator
                        Case CustomRules.Enumerators.Validators.PORT

                            ' Each token's Description is checked on its own, and every bad token
                            ' adds one error. Example: tokens 80, 70000 and abc add two errors.
                            For Each val As TokenEditToken In Control.SelectedItems
                                If Not rx.IsMatch(val.Description) Then
                                    errorMessage.Append($"{str1}: {val.Description} is not a valid Port" & vbCrLf)
                                    errorCnt += 1
                                    invalidCount += 1
                                End If
                            Next
                        Case CustomRules.Enumerators.Validators.IPADDRESS


                            For Each val As TokenEditToken In Control.SelectedItems
                                Dim ip As IPAddress = Nothing
                                If Not IPAddress.TryParse(val.Description, ip) Then
                                    errorMessage.Append($"{str1}: {val.Description} is not a valid IP Address" & vbCrLf)
                                    errorCnt += 1
                                    invalidCount += 1
                                End If
                            Next

                    End Select

                    ' The tint depends only on the per-token failures counted in this call.
                    If invalidCount > 0 Then
                        Control.BackColor = Color.LavenderBlush

                    Else
                        Control.ResetBackColor()
                    End If


            End Select
        Catch ex As Exception
            LogEvent("DEBUG: Exception in functions.validateData-3")
            LogEvent("DEBUG: " & ex.Message)
        Finally
            LogEvent("DEBUG-ALL: FINISH functions.validateData-3")
        End Try
    End Sub


#Region "Plugin Troubleshooting"
    ''' <summary>
    ''' Enhanced troubleshooting function that performs checks on the databases to help determine if there are any issues.
    ''' </summary>
    Public Function DetectPluginIssues(DBHost As IDatabaseAccess) As DetectPluginIssuesResult
        ' Reads versions, enabled flags and loaded flags for this plugin's GUID and for a second
        ' fixed GUID, counts every problem, and optionally adds two connectivity checks. HasIssues
        ' is true when any problem was counted. Any exception, including a malformed version
        ' string, also yields HasIssues True, with both connectivity results left Nothing.
        Try
            Dim cwsm As New CWManageService(DBHost)
            ' One list carries both GUID parameters. Each query refers to only the one it needs.
            Dim pluginEnabledQueryParameters As New List(Of IQueryParameter) From {
                                                                                      New QueryParameter("@pluginGUID", Globals.pluginGuid.ToString),
                                                                                      New QueryParameter("@pluginGUIDRA", "ec4aaaca-4a4a-468f-87b4-9d033a499d5e")}

            ' Pull versions
            Dim currentCCVersion = CStr(getSQLValue(DBHost, "SELECT `version` FROM plugins WHERE `guid` = @pluginGUID UNION ALL (SELECT '0.0.0.0') LIMIT 1", pluginEnabledQueryParameters))
            Dim registeredDBAgentVersion = CStr(getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'DBAGENT' UNION ALL (SELECT '0.0.0.0') LIMIT 1", Nothing))
            Dim registeredASPAgentVersion = CStr(getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'ASPAGENT' UNION ALL (SELECT '0.0.0.0') LIMIT 1", Nothing))

            ' New Version throws on a string it cannot parse. The outer Catch turns that into
            ' HasIssues True.
            Dim CurrentPluginVersion As New Version(currentCCVersion)
            Dim DBAgentPluginVersion As New Version(registeredDBAgentVersion)

            Dim ASPAgentPluginVersion As New Version(registeredASPAgentVersion)

            Dim ReportedPluginVersion As New Version(Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())

            ' Pull enabled status
            Dim pluginEnabled = CBool(CInt(getSQLValue(DBHost, "SELECT `Enable` FROM `plugins` WHERE `guid` = @pluginGUID UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))
            ' The fallback 0 reads as disabled. CInt followed by CBool treats any nonzero column
            ' value as True.
            Dim pluginEnabledRA = CBool(CInt(getSQLValue(DBHost, "SELECT `Enable` FROM `plugins` WHERE `guid` = @pluginGUIDRA UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))

            ' Pull loaded status
            Dim pluginDBAgentLoaded = CBool(CInt(getSQLValue(DBHost, "SELECT `AgentLoaded` FROM `plugins` WHERE `guid` = @pluginGUID UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))
            Dim pluginDBAgentLoadedRA = CBool(CInt(getSQLValue(DBHost, "SELECT `AgentLoaded` FROM `plugins` WHERE `guid` = @pluginGUIDRA UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))
            Dim pluginASPAgentLoaded = CBool(CInt(getSQLValue(DBHost, "SELECT `IISLoaded` FROM `plugins` WHERE `guid` = @pluginGUID UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))
            Dim pluginASPAgentLoadedRA = CBool(CInt(getSQLValue(DBHost, "SELECT `IISLoaded` FROM `plugins` WHERE `guid` = @pluginGUIDRA UNION ALL (SELECT 0) LIMIT 1", pluginEnabledQueryParameters)))

            cwsm.GetPluginStatus()
            ' A version mismatch is tested only when the matching agent is loaded, so an unloaded
            ' agent counts once and not twice. Only whether the total is above zero affects the
            ' result.
            Dim errorCount As Integer = 0
            If pluginEnabled = False Then errorCount += 1
            If pluginEnabledRA = False Then errorCount += 1
            If pluginDBAgentLoaded = False Then
                errorCount += 1
            Else
                If Not CurrentPluginVersion.CompareTo(DBAgentPluginVersion).Equals(0) Then errorCount += 1
            End If
            If pluginDBAgentLoadedRA = False Then errorCount += 1
            If pluginASPAgentLoaded = False Then
                errorCount += 1
            Else
                If Not CurrentPluginVersion.CompareTo(ASPAgentPluginVersion).Equals(0) Then errorCount += 1
            End If
            If pluginASPAgentLoadedRA = False Then errorCount += 1
            ' Compares the version stored in the plugins table with the version of the running
            ' assembly.
            If Not CurrentPluginVersion.CompareTo(ReportedPluginVersion).Equals(0) Then errorCount += 1


            Dim rmmControlCenterConnectivityResult As ConnectivityResult = Nothing
            Dim pluginControlCenterConnectivityResult As ConnectivityResult = Nothing

            ' The connectivity checks run only while RMM unification registration is active.
            ' Otherwise both results stay Nothing, and consumers of the result must allow for
            ' that.
            If IntegrationStatusService.IsRmmUnificationRegistrationActive(DBHost) Then
                ' The services are built in dependency order, each constructor taking the one
                ' created before it.
                Dim pushSettingsRepo As New PushSettingsRepository(DBHost)
                Dim alertsConfigurationService As New AlertsConfigurationService(DBHost, pushSettingsRepo)
                Dim callbackService As New CallbackService(DBHost, alertsConfigurationService)
                Dim connectivityService As New ConnectivityService(DBHost, callbackService)

                rmmControlCenterConnectivityResult = connectivityService.CheckConnectivity(False)
                If rmmControlCenterConnectivityResult.HasIssuesDetected() Then errorCount += 1

                pluginControlCenterConnectivityResult = connectivityService.GetPluginConnectivityResultForServer()
                If pluginControlCenterConnectivityResult.HasIssuesDetected() Then errorCount += 1
            End If

            Return New DetectPluginIssuesResult() With {
                    .HasIssues = errorCount > 0,
                    .ControlCenterConnectivityResult = rmmControlCenterConnectivityResult,
                    .AutomateServerConnectivityResult = pluginControlCenterConnectivityResult
                }
        Catch ex As Exception
            LogEvent($"DEBUG: Error occurred while detecting plugin issues: {ex}")
            Return New DetectPluginIssuesResult() With {
                    .HasIssues = True
                }
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Queues a command row with value 2 in dbaseagentcontrol and returns True once the insert
    ''' succeeds. It does not wait for the command to be carried out. A failing insert is swallowed
    ''' and gives False.
    ''' </summary>
    Public Function RestartIIS(DBHost As IDatabaseAccess) As Boolean
        Try
            Dim sql As String = "INSERT INTO `dbaseagentcontrol` (`Command`) VALUES (2)"
            setSQLValue(DBHost, sql, Nothing)
            LogEvent("DEBUG: Processing Request - Reload IIS")
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes deployment rows whose ClientId is not a key of the mappings table.
    ''' DataRowCollection.Contains needs a primary key on that table and throws without one. Every
    ''' exception is swallowed, so a failure stops the loop while deletions already made remain.
    ''' </summary>
    Public Sub CleanDeploymentTable(DBHost As IDatabaseAccess, clientMappingsDataTable As ClientMappingsData)
        Try
            Dim sql As String = "SELECT * FROM plugin_ixrotix_gz_deployment"
            ' Loads the whole deployment table into memory before any row is deleted.
            Dim dateSet = GetSQLDataSet(DBHost, sql, Nothing)
            For Each row As DataRow In dateSet.Tables(0).Rows
                If Not clientMappingsDataTable.ClientMappingsDataTable.Rows.Contains(row("ClientId")) Then
                    Dim queryParameters As New List(Of IQueryParameter)
                    ' DataTable column lookup falls back to case-insensitive matching, so
                    ' "clientId" and "ClientId" resolve to the same column.
                    queryParameters.Add(New QueryParameter("@ClientID", CStr(row("clientId"))))
                    setSQLValue(DBHost, "DELETE FROM plugin_ixrotix_gz_deployment WHERE clientId=@ClientID", queryParameters)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as RestartIIS, but the queued command value is 1.
    ''' </summary>
    Public Function RestartDBAgent(DBHost As IDatabaseAccess) As Boolean
        Try
            Dim sql As String = "INSERT INTO `dbaseagentcontrol` (`Command`) VALUES (1)"
            setSQLValue(DBHost, sql, Nothing)
            LogEvent("DEBUG: Processing Request - Restart DB Agent")
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Encodes the text as UTF-8 and then Base64, e.g. "hi" becomes "aGk=".
    ''' </summary>
    Public Function EncodeBase64(input As String) As String
        Dim plainTextBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(input)
        Return Convert.ToBase64String(plainTextBytes)
    End Function

    ''' <summary>
    ''' Inverse of EncodeBase64. Invalid Base64 throws FormatException to the caller.
    ''' </summary>
    Public Function DecodeBase64(input As String) As String
        Dim base64EncodedBytes As Byte() = Convert.FromBase64String(input)
        Return System.Text.Encoding.UTF8.GetString(base64EncodedBytes)
    End Function


    ''' <summary>
    ''' Encrypts with Rijndael in CBC mode using a 256-bit block and zero padding, and returns
    ''' Base64. The key is the ASCII bytes of prm_key, so it must encode to a legal Rijndael key
    ''' length of 16, 24 or 32 bytes. The IV must match the 32-byte block. Non-ASCII characters are
    ''' encoded as "?" before encryption.
    ''' </summary>
    Public Function EncryptString(ByVal prm_key As String, ByVal prm_text_to_encrypt As String, ByVal something As Boolean)
        Dim sSend As Object
        Dim iv As String = "SZ#3kP3{S}DSTR3jn@bca23MNj\23%!#"
        Dim sSendByteArray() As Byte
        Dim sSendByte As Byte()

        Dim sText As String = prm_text_to_encrypt
        Using RijndaelCipher As New RijndaelManaged()
            RijndaelCipher.Padding = PaddingMode.Zeros
            RijndaelCipher.Mode = CipherMode.CBC
            RijndaelCipher.KeySize = 256
            RijndaelCipher.BlockSize = 256
            Dim Key As Byte() = System.Text.Encoding.ASCII.GetBytes(prm_key)
            Dim IV2 As Byte() = System.Text.Encoding.ASCII.GetBytes(iv)
            Dim Encryptor As ICryptoTransform = RijndaelCipher.CreateEncryptor(Key, IV2)
            Using msEncrypt As New MemoryStream()
                Using csEncrypt As New CryptoStream(msEncrypt, Encryptor, CryptoStreamMode.Write)
                    ' Zero padding rounds the data up to a multiple of 32 bytes. Example: 5 bytes
                    ' of text become 32 bytes of ciphertext, which is 44 Base64 characters.
                    sSendByte = System.Text.Encoding.ASCII.GetBytes(sText)
                    csEncrypt.Write(sSendByte, 0, sSendByte.Length)
                    ' Writes the padded last block before the bytes are read. Without it the final
                    ' block would be missing from the output.
                    csEncrypt.FlushFinalBlock()
                End Using
                ' Called after the CryptoStream's Using has closed msEncrypt. MemoryStream.ToArray
                ' still works on a closed stream.
                sSendByteArray = msEncrypt.ToArray()
            End Using
            sSend = System.Convert.ToBase64String(sSendByteArray)
        End Using
        Return sSend
    End Function

    ''' <summary>
    ''' Reverses EncryptString, so key, IV, mode, block size and padding must all match it. The
    ''' trailing zeros and any unused buffer space are stripped at the end, and the result is
    ''' returned as an ASCII string.
    ''' </summary>
    Public Function DecryptString(ByVal prm_key As String, ByVal prm_text_to_decrypt As String, ByVal something As Boolean)
        Dim sReceive As Object
        Dim iv As String = "SZ#3kP3{S}DSTR3jn@bca23MNj\23%!#"
        Dim sEncrypted As String = prm_text_to_decrypt
        Using RijndaelCipher As New RijndaelManaged()
            RijndaelCipher.Padding = PaddingMode.Zeros
            RijndaelCipher.Mode = CipherMode.CBC
            RijndaelCipher.KeySize = 256
            RijndaelCipher.BlockSize = 256
            Dim key() As Byte = System.Text.Encoding.ASCII.GetBytes(prm_key)
            Dim IV2 As Byte() = System.Text.Encoding.ASCII.GetBytes(iv)
            Using Decryptor As ICryptoTransform = RijndaelCipher.CreateDecryptor(key, IV2)
                Dim sEncryptedSecret() As Byte = Convert.FromBase64String(sEncrypted)
                Dim fromEncrypt() As Byte = New Byte(sEncryptedSecret.Length) {}
                Using msDecrypt As New MemoryStream(sEncryptedSecret)
                    Using csDecrypt As New CryptoStream(msDecrypt, Decryptor, CryptoStreamMode.Read)
                        ' Reads the decrypted bytes into a buffer at least as long as the
                        ' ciphertext. Any bytes left unfilled stay zero.
                        csDecrypt.Read(fromEncrypt, 0, fromEncrypt.Length)
                    End Using
                End Using
                ' Removes every NUL character, which covers both the zero padding and the unused
                ' buffer bytes. Example: "hello" encrypted and then decrypted comes back as
                ' "hello". A NUL inside the original text would be removed as well.
                sReceive = System.Text.Encoding.ASCII.GetString(fromEncrypt).Replace(Convert.ToChar(0), String.Empty)
                Return sReceive
            End Using
        End Using
    End Function

End Module
