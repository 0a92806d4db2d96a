''' <summary>
''' Registers the plugin's table permissions with the host and, at start-up, prepares the plugin's
''' database objects, share folder and Linux dependency script. Initialize stores the host as a
''' database agent in DBHost, runs the Database build steps in sequence, reads the local share path
''' from `config`, and creates the BridaTix folder and script under it. When the API is already
''' validated, it then calls ValidatePushEventSettings. That method makes sure the remote push-event
''' settings carry a Bearer authorization token and that the newest token stored locally for the API
''' key can be decrypted. Each working method catches its own exceptions and only logs them, so
''' setup errors are not raised to the host.
''' </summary>
Public Class iPermissions : Implements LabTech.Interfaces.IPermissions

    ''' <summary>
    ''' Set by Initialize. ValidatePushEventSettings and the Database calls read it, so they can
    ''' only work after Initialize has assigned it.
    ''' </summary>
    Private DBHost As LabTech.Interfaces.IDatabaseAgent

    ''' <summary>
    ''' Ensures the BridaTix script folder exists below the given share root. For example, root
    ''' D:\LTShare gives D:\LTShare\Transfer\Scripts\Ixrotix\BridaTix\, and any failure to create it
    ''' is only logged.
    ''' </summary>
    Private Sub CreateLTShareFolder(LTShareLocal As String)
        Try
            ' The trailing backslash lets a file name be appended directly, as
            ' CreateLinuxDependenciesScript does.
            Dim folderName As String = LTShareLocal & "\Transfer\Scripts\Ixrotix\BridaTix\"

            If My.Computer.FileSystem.DirectoryExists(folderName) = False Then
                Functions.LogEvent("DEBUG: Creating LTShare Folder - " & folderName, False)
                My.Computer.FileSystem.CreateDirectory(folderName)
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the embedded resource SysaNex.epsRmmReqs.sh into the BridaTix folder as
    ''' epsRmmReqs.sh, creating the folder first if needed.
    ''' </summary>
    Private Sub CreateLinuxDependenciesScript(LTShareLocal As String)
        Try
            Dim folderName As String = LTShareLocal & "\Transfer\Scripts\Ixrotix\BridaTix\"
            Dim fileName As String = folderName & "epsRmmReqs.sh"
            If My.Computer.FileSystem.DirectoryExists(folderName) = False Then
                CreateLTShareFolder(LTShareLocal)
            End If

            ' An existing file is left untouched, so a changed embedded script only reaches shares
            ' that do not have the file yet.
            If My.Computer.FileSystem.FileExists(fileName) = False Then
                ' GetManifestResourceStream returns Nothing when the resource name is not
                ' embedded; the StreamReader constructor then throws, and the catch below only
                ' logs it.
                Using _reader As New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.epsRmmReqs.sh"))
                    ' The False argument means overwrite rather than append, and the text is
                    ' written with UTF-8 encoding.
                    Dim _writer As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(fileName, False, System.Text.Encoding.UTF8)
                    _writer.Write(_reader.ReadToEnd())
                    _writer.Close()
                End Using
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False)

        End Try
    End Sub

    ''' <summary>
    ''' Both repair paths below work the same way. Each copies the fetched settings, replaces only
    ''' the authorization with a new random token from GenerateRandomString(32) and pushes the
    ''' settings back. It then appends the encrypted API key and token with a UTC timestamp to
    ''' plugin_ixrotix_gz_push_security.
    ''' </summary>
    Private Sub ValidatePushEventSettings()
        Try
            Functions.LogEvent("DEBUG: START ValidatePushEventSettings", False)

            Dim apiKey = _getAPIKEY(DBHost)
            Dim apiUrl = _getAPIACCESSURL(DBHost)
            Dim pushSettingsResp As BridaTix_API_Response_getPushEventSettings = CType(BridaTix_API.getPushEventSettings(apiUrl, apiKey), BridaTix_API_Response_getPushEventSettings)
            ' When checkPropertyExists finds an error member on the response, nothing is repaired
            ' and the method only logs its start and finish.
            If checkPropertyExists(pushSettingsResp, "error") = False Then
                Dim newToken As String = Nothing

                If pushSettingsResp.result.serviceSettings.authorization Is Nothing Then
                    'For backwards compatibility.
                    'If the settings have been created manually, set and update the security header.
                    Functions.LogEvent("DEBUG: Updating PushEvent Settings to comply with new Authorization Header requirements.", False)

                    newToken = GenerateRandomString(32)

                    Dim pushSettings_Status As New setPushEventSettings_Params With {
                        .status = pushSettingsResp.result.status,
                        .serviceSettings = pushSettingsResp.result.serviceSettings,
                        .subscribeToEventTypes = pushSettingsResp.result.subscribeToEventTypes,
                        .subscribeToCompanies = pushSettingsResp.result.subscribeToCompanies
                    }
                    ' The local table stores the bare token; only the remote settings get it with
                    ' the Bearer prefix.
                    pushSettings_Status.serviceSettings.authorization = "Bearer " & newToken
                    Dim setPushEventSettingsResp As BridaTix_API_Response_setPushEventSettings = CType(BridaTix_API.setPushEventSettings(apiUrl, apiKey, pushSettings_Status), BridaTix_API_Response_setPushEventSettings)

                    Dim params0 As New List(Of LabTech.Interfaces.IQueryParameter)({
                         New LabTech.Interfaces.QueryParameter() With {.Name = "@key", .Data = Functions.AesEncrypt(DBHost, apiKey)},
                         New LabTech.Interfaces.QueryParameter() With {.Name = "@token", .Data = Functions.AesEncrypt(DBHost, newToken)}
                    })
                    ' Rows are only ever appended here, never updated, so older tokens remain and
                    ' the lookup below must pick the newest by dateCreated.
                    Database.setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_push_security` (`key`, `token`, `dateCreated`) VALUES (@key, @token, UTC_TIMESTAMP())", params0)
                End If

                ' This read runs whether or not a token was just inserted, so a freshly written
                ' row is also read back and checked.
                Dim query1 As String = "SELECT `token` FROM `plugin_ixrotix_gz_push_security` WHERE `key` = @key ORDER BY dateCreated DESC LIMIT 1"

                ' The key is matched on its encrypted form, so this lookup relies on
                ' Functions.AesEncrypt giving the same output for the same API key and DBHost.
                Dim params1 As New List(Of LabTech.Interfaces.IQueryParameter)({
                     New LabTech.Interfaces.QueryParameter() With {.Name = "@key", .Data = Functions.AesEncrypt(DBHost, apiKey)}
                })
                Dim encToken As String = Database.getSQLValue(DBHost, query1, params1)
                newToken = Functions.AesDecrypt(DBHost, encToken)

                ' In Visual Basic, comparing a String with = Nothing is also true for an empty
                ' string, so both a missing and an empty decrypted token lead to the repair below.
                If newToken = Nothing Then
                    'For historical compatibility.
                    'If the token field length is modified on a non standard or custom installation, repair it.
                    'Insert the existing token into the PushEvent and set the truncated value as a replacement token.
                    Functions.LogEvent("DEBUG: Updating PushEvent Settings to resolve incorrectly truncated data.", False)


                    newToken = GenerateRandomString(32)
                    Dim pushSettings_Status As New setPushEventSettings_Params With {
                        .status = pushSettingsResp.result.status,
                        .serviceSettings = pushSettingsResp.result.serviceSettings,
                        .subscribeToEventTypes = pushSettingsResp.result.subscribeToEventTypes,
                        .subscribeToCompanies = pushSettingsResp.result.subscribeToCompanies
                    }
                    pushSettings_Status.serviceSettings.authorization = "Bearer " & newToken
                    ' The response is not inspected; the new token is stored locally whatever this
                    ' call returns.
                    Dim setPushEventSettingsResp As BridaTix_API_Response_setPushEventSettings = CType(BridaTix_API.setPushEventSettings(apiUrl, apiKey, pushSettings_Status), BridaTix_API_Response_setPushEventSettings)

                    Dim params2 As New List(Of LabTech.Interfaces.IQueryParameter)({
                         New LabTech.Interfaces.QueryParameter() With {.Name = "@key", .Data = Functions.AesEncrypt(DBHost, apiKey)},
                         New LabTech.Interfaces.QueryParameter() With {.Name = "@token", .Data = Functions.AesEncrypt(DBHost, newToken)}
                    })
                    Database.setSQLValue(DBHost, "INSERT INTO `plugin_ixrotix_gz_push_security` (`key`, `token`, `dateCreated`) VALUES (@key, @token, UTC_TIMESTAMP())", params2)
                End If
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False)
        Finally
            Functions.LogEvent("DEBUG: FINISH ValidatePushEventSettings", False)
        End Try
    End Sub

    Public Sub Decommision() Implements LabTech.Interfaces.IPermissions.Decommision

    End Sub

    ''' <summary>
    ''' Returns the grants for the plugin's tables: each key is a table name, and each value lists
    ''' the statements allowed on it. Every table here gets SELECT,INSERT,UPDATE,DELETE, and the
    ''' user arguments do not change the result.
    ''' </summary>
    Public Function GetPermissionSet(UserID As Integer, IsSuperAdmin As Boolean, UserClasses As String) As System.Collections.Hashtable Implements LabTech.Interfaces.IPermissions.GetPermissionSet
        Dim PermissionSet As New Hashtable
        Try
            Functions.LogEvent("DEBUG-ALL: START iPermissions.GetPermissionSet", False)

            ' Hashtable.Add throws on a duplicate key. The catch would then log it and return only
            ' the entries added so far, so every table name in this list must be unique.
            PermissionSet.Add("plugin_ixrotix_gz_alerts", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_category_mapping", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_clientmapping", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_computers", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_computers_gzdetails", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_computers_issues", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_deployment", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_issues", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_packages", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_settings", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_push_security", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_protocols", "SELECT,INSERT,UPDATE,DELETE")

            'Alert - v1 
            PermissionSet.Add("plugin_ixrotix_gz_history_ae", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_aph", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_atc", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_malware", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_nad", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_rw", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_uc", "SELECT,INSERT,UPDATE,DELETE")

            'Alert - v2
            PermissionSet.Add("plugin_ixrotix_gz_history_hd", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_sa", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_sa_files", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_edr", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_history_fw", "SELECT,INSERT,UPDATE,DELETE")

            'EDR Tables
            PermissionSet.Add("plugin_ixrotix_gz_rules_edr", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_rules_edr_mappings", "SELECT,INSERT,UPDATE,DELETE")

            ' security servers support
            PermissionSet.Add("plugin_ixrotix_gz_last_seen_clients", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_last_seen_locations", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_last_seen_computers", "SELECT,INSERT,UPDATE,DELETE")
            PermissionSet.Add("plugin_ixrotix_gz_connectivity_status", "SELECT,INSERT,UPDATE,DELETE")
        Catch ex As Exception
            Functions.LogEvent("DEBUG:" & ex.Message, False)
        Finally
            Functions.LogEvent("DEBUG-ALL: FINISH iPermissions.GetPermissionSet", False)
        End Try
        Return PermissionSet
    End Function

    ''' <summary>
    ''' Runs setup in a fixed order: host cast, database build steps, share folder and script, then
    ''' the push-event check.
    ''' </summary>
    Public Sub Initialize(Host As LabTech.Interfaces.IControlCenter) Implements LabTech.Interfaces.IPermissions.Initialize
        Try
            Functions.LogEvent("DEBUG: START iPermissions Initialize", False)

            ' DirectCast throws if the host does not implement IDatabaseAgent; the catch then logs
            ' it, and every later step is skipped.
            DBHost = DirectCast(Host, LabTech.Interfaces.IDatabaseAgent)

            ' An exception in any of these build steps skips all the steps after it, including the
            ' share and push-event work.
            Database.BuildDatabaseTables(DBHost)
            Database.BuildScriptFolders(DBHost)
            Database.BuildScripts(DBHost)
            Database.BuildTicketCategories(DBHost)
            Database.BuildAlertTemplates(DBHost)
            Database.BuildInternalMonitors(DBHost)
            ' The LocalLTShare value from the config table is the share root for both the folder
            ' and the script.
            Dim sqlDR As String = Database.getSQLValue(DBHost, "SELECT LocalLTShare FROM `config`")

            CreateLTShareFolder(sqlDR)
            CreateLinuxDependenciesScript(sqlDR)

            ' The push-event check needs the stored API key and URL, so it is skipped while
            ' _getAPIValidated reports False.
            If _getAPIValidated(DBHost) = True Then
                ValidatePushEventSettings()
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG:" & ex.Message, False)
        Finally
            Functions.LogEvent("DEBUG: FINISH iPermissions Initialize", False)

        End Try
    End Sub


    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IPermissions.Name
        Get
            Return "IxrotixGZ-iPermissions"
        End Get
    End Property
End Class
