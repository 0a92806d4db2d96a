Imports LabTech.Interfaces

''' <summary>
''' Reads the service-desk plugin's settings and client mappings from the platform database through
''' the host passed to the constructor.
''' </summary>
Friend NotInheritable Class CWManagePluginRepository
    Implements ICWManagePluginRepository

    Private ReadOnly _manageClientMappingTable As Object = "plugin_cw_clientmapping"
    Private ReadOnly _manageIgnoreTable As Object = "plugin_cw_ignoredentities"
    Private ReadOnly _automateClientsTable As Object = "clients"
    Private ReadOnly _pluginsTable As Object = "plugins"
    Private ReadOnly _pluginConfigTable As Object = "plugin_cw_config"
    Private ReadOnly _objHost As IControlCenter
    Public Sub New(objHost As IControlCenter)
        MyBase.New()
        _objHost = objHost
    End Sub
    Public Function GetPluginStatus() As CWManagePluginStatusDto Implements ICWManagePluginRepository.GetPluginStatus
        LogDebugEvent("GetPluginStatus", False, Nothing)
        Try
            ' Without the config table the plugin counts as not installed, and the later queries
            ' would run against a missing table.
            If Not TableExists(_pluginConfigTable) Then
                LogDebugEvent($"Plugin Config Table Does Not Exists CWManagePluginStatusDto {{ IsInstalled = False, IsEnabled = False }}", False, Nothing)
                Return New CWManagePluginStatusDto()
            End If

            Dim params = New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@name", .Data = "connectwise manage"}
            }
            ' Takes the first matching plugin row only. The plugin counts as enabled only when
            ' that row's Enable value reads as "1".
            Dim enabledPlugin = CStr(getSQLValue(_objHost, $"SELECT `Enable` FROM `{_pluginsTable}` " &
                                                           "WHERE `Name` = @name LIMIT 1", params))

            params = New List(Of IQueryParameter) From {
                New QueryParameter() With {.Name = "@configName", .Data = "plugin_cw_sychronizationclients"}
            }
            ' Installed means this sync setting exists and parses as True. A missing, non-boolean
            ' or False value counts as not installed.
            Dim hasLegacySyncConfig = CStr(getSQLValue(_objHost, $"SELECT `configValue` FROM `{_pluginConfigTable}` " &
                                                                 "WHERE `configName` = @configName", params))
            Dim legacySyncConfigExists = False
            Dim isInstalled = (hasLegacySyncConfig IsNot DBNull.Value) _
                              And Boolean.TryParse(hasLegacySyncConfig, legacySyncConfigExists) _
                              And legacySyncConfigExists
            LogDebugEvent($"CWManagePluginStatusDto {{ " &
                                     $"IsInstalled = {isInstalled}, " &
                                     $"IsEnabled = {isInstalled AndAlso enabledPlugin = "1"}}}", False, Nothing)
            Return New CWManagePluginStatusDto() With {
                .IsInstalled = isInstalled,
                .IsEnabled = isInstalled AndAlso enabledPlugin = "1"
            }
        Catch ex As Exception
            LogDebugEvent(ex.Message, False, Nothing)
            ' Any query error reports the plugin as neither installed nor enabled instead of
            ' propagating.
            Return New CWManagePluginStatusDto()
        End Try
    End Function

    Private Function TableExists(name As String) As Boolean
        Dim tableName = name
        ' Underscores in LIKE act as wildcards and can match other tables. The exact comparison
        ' below accepts only the named table.
        Dim sql = String.Format($"SHOW TABLES like '{tableName}'")

        Return getSQLValue(_objHost, sql, Nothing) = tableName
    End Function

    ''' <summary>
    ''' Returns the plugin_cw_url setting from the service-desk plugin's config table.
    ''' </summary>
    Public Function GetPluginUrl() As String Implements ICWManagePluginRepository.GetPluginUrl
        Dim params = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@configName", .Data = "plugin_cw_url"}
        }
        Return CStr(getSQLValue(_objHost, $"SELECT `configValue` FROM `{_pluginConfigTable}` " &
                                          $"WHERE `configName` = @configName", params))
    End Function

    Public Function GetManageCompanyId() As String Implements ICWManagePluginRepository.GetManageCompanyId
        Dim params = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@configName", .Data = "plugin_cw_integratorcompanyid"}
        }
        Return CStr(getSQLValue(_objHost, $"SELECT `configValue` FROM `{_pluginConfigTable}` " &
                                          $"WHERE `configName` = @configName", params))
    End Function

    Public Sub SaveRegistrationId(registrationId As String) Implements ICWManagePluginRepository.SaveRegistrationId
        Dim params = New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@mRegistrationID", .Data = registrationId}
        }
        LogDebugEvent("setting MANAGE_REGISTRATIONID to " + registrationId, False, Nothing)
        ' If `name` is a unique key, saving again replaces the stored registration ID rather than
        ' adding a second row.
        setSQLValue(_objHost,
                    "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('MANAGE_REGISTRATIONID', @mRegistrationID) " &
                    "ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)",
                    params)
    End Sub

    ''' <summary>
    ''' gets the mapping from ConnectWise Manage Company Record ID to Automate client id, including companies
    ''' </summary>
    Public Function GetManageToAutomateMapping(Optional manageIds As Integer() = Nothing) As Dictionary(Of Integer, Integer) Implements ICWManagePluginRepository.GetManageToAutomateMapping
        ' Returned empty, never Nothing, when the mapping table is missing, unreadable or has no
        ' rows.
        Dim manageToAutomateMapping As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
        If Not TableExists(_manageClientMappingTable) Then
            LogDebugEvent($"table {_manageClientMappingTable} not found.", False, Nothing)
            Return manageToAutomateMapping
        End If
        Dim clause As String = ""
        If manageIds IsNot Nothing Then
            ' Joins the IDs with commas. For example {4, 7} folds to ",4,7", and the Trim removes
            ' the leading comma to give "4,7".
            Dim ids = manageIds.Aggregate("", Function(a, x) $"{a},{x}").Trim(","c)
            clause = $" AND CWCompanyRecID in ({ids})"
        End If
        Dim sql As String =
            $"SELECT m.CWCompanyRecID, m.ClientID, i.TargetType from {_manageClientMappingTable} m " &
            $"    LEFT OUTER JOIN {_manageIgnoreTable} i " &
            $"    ON i.CWTargetRecID = m.CWCompanyRecID AND i.TargetType = {Convert.ToInt32(3)} " &
            $"WHERE i.TargetType Is null {clause} "
        LogDebugEvent(sql, False, Nothing)
        ' Info: m.ClientID represents the ConnectWise Automate ID!
        Using manageMappingsSet As DataSet = GetSQLDataSet(_objHost, sql, Nothing)
            LogDebugEvent("Checking table row count... ", False, Nothing)
            LogDebugEvent($"manageMappingsSet Is Nothing {(manageMappingsSet Is Nothing)} ", False, Nothing)
            If manageMappingsSet Is Nothing Then
                LogDebugEvent($"Error reading SQLDataSet (manageMappingsSet Is Nothing).", False, Nothing)
                Return manageToAutomateMapping
            End If

            LogDebugEvent($"manageMappingsSet.Tables(0).Rows.Count {manageMappingsSet.Tables(0).Rows.Count}... ", False, Nothing)

            If (manageMappingsSet Is Nothing) Or
               manageMappingsSet.Tables(0).Rows.Count = 0 Then
                LogDebugEvent($"Nothing found in {_manageClientMappingTable}", False, Nothing)
                Return manageToAutomateMapping
            End If

            LogDebugEvent("Parsing DataSet... ", False, Nothing)

            For Each mappingRow As DataRow In manageMappingsSet.Tables(0).Rows
                ' Keeps the first ClientID for each company record ID. Later duplicates are
                ' skipped instead of making Add throw.
                If Not manageToAutomateMapping.TryGetValue(CInt(mappingRow("CWCompanyRecID")), Nothing) Then
                    manageToAutomateMapping.Add(CInt(mappingRow("CWCompanyRecID")), CInt(mappingRow("ClientID")))
                    LogDebugEvent($"CWCompanyRecID {mappingRow("CWCompanyRecID")}, ClientID {mappingRow("ClientID")}", False, Nothing)
                End If
            Next
            Return manageToAutomateMapping
        End Using
    End Function

    ''' <summary> 
    ''' given a list of ConnectWise Automate Company Record ID's, finds corresponding company names via SQL query. 
    ''' </summary>
    ''' <returns>IDictionary(Of Integer, String) {automateCompanyRecId, automateCWName}</returns>
    Public Function GetAutomateCompanyNames(automateCompanyIds As IEnumerable(Of Integer)) _
                    As IDictionary(Of Integer, String) Implements ICWManagePluginRepository.GetAutomateCompanyNames
        ' Keyed by ClientID, with the client Name as the value. Returned empty when the table is
        ' missing or no rows match.
        Dim nameToRecIdMap As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        If Not TableExists(_automateClientsTable) Then
            LogDebugEvent($"table {_automateClientsTable} not found.", False, Nothing)
            Return nameToRecIdMap
        End If
        ' Uses the same comma fold as the mapping lookup. Empty input gives "", so the WHERE
        ' clause is dropped and every client is returned.
        Dim ids = automateCompanyIds.Aggregate("", Function(a, x) $"{a},{x}").Trim(","c)
        Dim where = IIf(ids.Any(), $"where ClientID IN ({ids})", "")
        Dim query = $"select ClientID, Name from {_automateClientsTable} {where}"
        LogDebugEvent(query.Replace("@ids", ids), False, Nothing)
        ' A Nothing data set and an empty first table both give the empty dictionary.
        Using [set] As DataSet = GetSQLDataSet(_objHost, query, Nothing)
            If ([set] Is Nothing) OrElse
            [set].Tables(0).Rows.Count = 0 Then
                LogDebugEvent($"Nothing found in {_automateClientsTable}", False, Nothing)
                Return nameToRecIdMap
            End If
            For Each mappingRow As DataRow In [set].Tables(0).Rows
                ' Keeps the first name for each ClientID and ignores duplicates.
                If Not nameToRecIdMap.TryGetValue(CInt(mappingRow("ClientID")), Nothing) Then
                    nameToRecIdMap.Add(CInt(mappingRow("ClientID")), CStr(mappingRow("Name")))
                    LogDebugEvent($"ClientID {mappingRow("ClientID")}, Name {mappingRow("Name")}", False, Nothing)
                End If
            Next
            Return nameToRecIdMap
        End Using
    End Function
End Class
