' Builds a plain-text report about the plugin and posts it to the local client API. The report
' holds the assembly version and server name, row counts from agent and plugin tables, stored
' settings values, and the endpoint management registration status. It also holds one line per
' install state of non-excluded computers, and a comma-separated list of locations with any auto
' deployment flag on. SendIntegrationStatistics calls CreateIntegrationStatistics and posts its
' text. Every query runs through the control center given to the constructor.
' IsCwManagePluginEnabled supplies one Boolean line by checking another plugin's tables.
Imports System.Reflection

Public Class IntegrationStatisticsService
    Private Property _controlCenter As LabTech.Interfaces.IControlCenter


#Region " Plugin Configurations "
    ' Plugin Tables
    Private ReadOnly _pluginConfigTable As String = "plugin_cw_config"
    Private ReadOnly _pluginsTable As Object = "plugins"
    Private ReadOnly _pluginsSyncClientsTable As Object = "plugin_cw_sychronizationclients"
#End Region

    Public Sub New(controlCenter As LabTech.Interfaces.IControlCenter)
        _controlCenter = controlCenter
    End Sub

    Public Sub SendIntegrationStatistics()
        Dim integrationStatistics = CreateIntegrationStatistics()
        Functions.LogEvent("DEBUG-ALL: Sending integration statistics to CWA Stub", False, Nothing)
        ClientApiHttpClient.PostRequest(Of String)(_controlCenter, "/api/integrationstatistics", integrationStatistics)
    End Sub

    Public Function CreateIntegrationStatistics() As String
        ' The assembly version is rebuilt as a Version object, so the report shows its four-part
        ' form, such as 1.2.3.4.
        Dim pluginVersion = New Version(Assembly.GetExecutingAssembly().GetName().Version.ToString())
        Dim serverName = Functions.GetFQDN(_controlCenter)

        ' Each getSQLValue result is written into the report as returned, so a count appears as
        ' its number and a missing setting row appears as whatever the call yields for no row.
        Dim internalView_CW_LTSDK_BD_GZ_CWA_Computers_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_computers`", Nothing)

        Dim internalView_CW_LTSDK_Agent_Computers_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `computers`", Nothing)

        Dim internalView_CW_LTSDK_Agent_Clients_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `clients`", Nothing)

        Dim internalView_CW_LTSDK_Agent_Locations_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `locations`", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_excludeInstall_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_computers` where excludeInstall = 1", Nothing)

        Dim internalView_SQL_CWA_Integration_Status = SysaNex.IntegrationStatusService.GetEndpointManagementRegistrationStatus(_controlCenter)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_LastSeenClients_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_last_seen_clients`", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_LastSeenLocations_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_last_seen_locations`", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_LastSeenComputers_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_last_seen_computers`", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWAAutoDeployedLocations_Count =
        Database.getSQLValue(_controlCenter, "SELECT COUNT(*) from `plugin_ixrotix_gz_deployment`", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_CallbackUrl_Setting_Value =
        Database.getSQLValue(_controlCenter, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'CallbackUrl'", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_CallbackUrlValidated_Setting_Value =
        Database.getSQLValue(_controlCenter, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'CallbackUrlValidated'", Nothing)

        Dim internalView_CW_LTSDK_BD_GZ_CWA_Rmm_IM_Status_Setting_Value =
        Database.getSQLValue(_controlCenter, "SELECT `Value` FROM `plugin_ixrotix_gz_settings` WHERE `Name` = 'RmmUnificationRegistrationStatus'", Nothing)

        Dim isCwManagePluginEnabled As Boolean = Me.IsCwManagePluginEnabled(_controlCenter)

        ' The multi-line interpolated literal keeps its line breaks and each line's leading spaces
        ' as part of the text, and it ends with Environment.NewLine so that the install-state
        ' lines start on a fresh line.
        Dim integrationStatistics As String = $"Integration Statistics
                Version: {pluginVersion}
                Server: {serverName}
                [CWA] Callback Url: {internalView_CW_LTSDK_BD_GZ_CWA_CallbackUrl_Setting_Value}
                [CWA] Callback Url Validated: {internalView_CW_LTSDK_BD_GZ_CWA_CallbackUrlValidated_Setting_Value}
                [CWA] RMM IM Status: {internalView_CW_LTSDK_BD_GZ_CWA_Rmm_IM_Status_Setting_Value}
                [CWA] Integrated with ConnectWise Manage: {isCwManagePluginEnabled}
                [CWA] Endpoint Management Integration Status: {internalView_SQL_CWA_Integration_Status}
                [CWA] Clients: {internalView_CW_LTSDK_Agent_Clients_Count}
                [CWA] Locations: {internalView_CW_LTSDK_Agent_Locations_Count}
                [CWA] Computers: {internalView_CW_LTSDK_Agent_Computers_Count}
                [CWA] Computer Mappings: {internalView_CW_LTSDK_BD_GZ_CWA_Computers_Count}
                [CWA] Excluded Computers: {internalView_CW_LTSDK_BD_GZ_CWA_excludeInstall_Count}
                [CWA] Autodeployment Locations: {internalView_CW_LTSDK_BD_GZ_CWAAutoDeployedLocations_Count}
                [CWA] Last Seen Clients: {internalView_CW_LTSDK_BD_GZ_CWA_LastSeenClients_Count}
                [CWA] Last Seen Locations: {internalView_CW_LTSDK_BD_GZ_CWA_LastSeenLocations_Count}
                [CWA] Last Seen Computers: {internalView_CW_LTSDK_BD_GZ_CWA_LastSeenComputers_Count}{Environment.NewLine}"

        ' Grouping by installState over computers with excludeInstall = 0 yields one row per state
        ' present; states with no computers produce no line.
        Dim statusQuery = "SELECT installState, COUNT(*) as computerCount from `plugin_ixrotix_gz_computers` where excludeInstall = 0 group by installState"
        Dim ds As DataSet = Database.GetSQLDataSet(_controlCenter, statusQuery, Nothing)

        ' An installState that has no name in BridaTix_InstallState still prints, but as its
        ' number rather than a name.
        For Each row In ds.Tables(0).Rows
            ' With an installState of 2 and a computerCount of 7, the line reads "[CWA] <enum name
            ' for 2> computers: 7".
            integrationStatistics +=
                $"[CWA] {CType(Convert.ToInt32(row("installState")), Globals.BridaTix_InstallState)} computers: {row("computerCount")}{Environment.NewLine}"
        Next

        ' A location is listed only when at least one of its four platform flags equals 1.
        statusQuery = "SELECT ClientId, LocationId, Workstations, Servers, MacOS, Linux, LastUpdated from `plugin_ixrotix_gz_deployment` where Workstations = 1 or Servers = 1 or MacOS = 1 OR Linux = 1"
        ' Each row becomes six pipe-separated integers in column order; for example, client 4,
        ' location 9 with only Workstations on gives "4|9|1|0|0|0".
        Dim internalView_CW_LTSDK_BD_GZ_CWA_LocationsAutoDeployment_Rows =
        Database.GetSQLDataSet(_controlCenter, statusQuery, Nothing).Tables(0).
            AsEnumerable().
            Select(Function(r) $"{r.Field(Of Int32)("ClientId")}|{r.Field(Of Int32)("LocationId")}|{r.Field(Of Int32)("Workstations")}|{r.Field(Of Int32)("Servers")}|{r.Field(Of Int32)("MacOS")}|{r.Field(Of Int32)("Linux")}")

        ' Rows are joined with commas and no trailing line break is added; with no matching
        ' locations, the report ends right after the colon.
        integrationStatistics += $"[CWA] Locations with auto deployment ON: {String.Join(",", internalView_CW_LTSDK_BD_GZ_CWA_LocationsAutoDeployment_Rows)}"

        Return integrationStatistics

    End Function

    ''' <summary>
    ''' Returns True only when the config table exists, the stored synchronization value parses as
    ''' True, and the plugin's Enable column equals "1"; every other path returns False.
    ''' </summary>
    Private Function IsCwManagePluginEnabled(host As LabTech.Interfaces.IControlCenter) As Boolean
        ' SHOW TABLES LIKE returns the matching table name, and comparing it to the configured
        ' name confirms the table exists before it is queried.
        Dim getConfigurations = $"SHOW TABLES like '" & _pluginConfigTable & "'"

        Dim isPluginConfigurationsTableFound As Boolean =
                            (Database.getSQLValue(host, getConfigurations, Nothing) = _pluginConfigTable)

        Dim dictionary As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@name",
                        .Data = "connectwise manage"
                    }
                }

        ' Returning here avoids querying a config table that is not there.
        If Not isPluginConfigurationsTableFound Then
            Return False
        End If

        Dim manageEnabled = CStr(Database.getSQLValue(host,
                   $"SELECT `Enable` FROM `{_pluginsTable}` " &
                   "WHERE `Name` = @name LIMIT 1", dictionary))

        ' The parameter list is replaced rather than added to, so the second query binds only
        ' @configName.
        dictionary = New List(Of LabTech.Interfaces.IQueryParameter) From {
            New LabTech.Interfaces.QueryParameter() With {
                .Name = "@configName",
                .Data = "plugin_cw_sychronizationclients"
            }
        }

        Dim syncClients = CStr(Database.getSQLValue(host,
                    $"SELECT `configValue` FROM `{_pluginConfigTable}` " &
                    "WHERE `configName` = @configName", dictionary))

        Dim mappingEnabled As Boolean = False

        ' Boolean.TryParse accepts "True" or "False" in any case but fails on values such as "1"
        ' or an empty string, which falls through to False; because And does not short-circuit,
        ' both sides are always evaluated.
        If Not syncClients Is DBNull.Value And Boolean.TryParse(syncClients, mappingEnabled) Then
            ' Enable is compared as the string "1", so a value of "0", or no plugin row, gives
            ' False even when mapping is on.
            Return mappingEnabled AndAlso manageEnabled = "1"
        End If

        Return False
    End Function

End Class
