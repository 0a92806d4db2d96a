' Hosts a filterable grid of agent computers and lets the user install, uninstall or sync features
' on the rows they select. The navigation bar narrows the grid by client, then location, and
' separately by search folder, then search. Each click stores an ID in the public filter
' properties and starts the BW_LoadData worker with a task name. The worker marshals list and grid
' loads back onto the UI thread. Install, uninstall and sync first copy the selected row handles
' into selectedRows, which the worker then reads. Most queries and filters branch on whether the
' host's unification or endpoint-management registration is active.
Imports System.Web.Script.Serialization
Imports System.Threading
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports LabTech.Interfaces
''' <summary>
''' Keeps the filter IDs, the load flags for each navigation list and the host services for one
''' deployment view. A value of 0 in ClientID, LocationID, SearchFolderID, SearchID or GroupID means
''' that filter is off.
''' </summary>
Public Class ucManualDeployment
    Inherits System.Windows.Forms.UserControl

#Region " Variable "
    ''' <summary>
    ''' The filter IDs are set from nav-bar link Tags in item_LinkClicked and are read by
    ''' loadComputerList and updateFilterSatate. Setting one to Nothing stores 0, which turns that
    ''' filter off.
    ''' </summary>
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0
    Public Property SearchFolderID As Integer = 0
    Public Property SearchID As Integer = 0
    Public Property GroupID As Integer = 0
    ''' <summary>
    ''' When True, every list loader and updateFilterSatate returns without doing anything, and the
    ''' grid shows computers with no client, location or search filter.
    ''' </summary>
    Public Property hideFilter As Boolean = False
    ''' <summary>
    ''' Holds the display mode given to the constructor. Mode 4 wraps each message box in a
    ''' CenteredMessageBoxForm tied to the parent form. Modes 1 and 2 hide grid columns.
    ''' </summary>
    Private display As Int32 = 0
    Private clientCount As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String
    Private enableLinux As Boolean = False
    ''' <summary>
    ''' Load flags stop a list from being rebuilt while it is already filled. item_LinkClicked
    ''' resets LocationListloaded and SearchListLoaded when the parent client or folder changes, so
    ''' the child list reloads.
    ''' </summary>
    Private ClientListLoaded As Boolean = False
    Private LocationListloaded As Boolean = False
    Private SearchFolderListLoaded As Boolean = False
    Private SearchListLoaded As Boolean = False
    Private _taskId As String = Nothing
    Private objHost As IControlCenter6
    ''' <summary>
    ''' Holds grid row handles copied by the ACTION_* handlers just before the worker starts. The
    ''' worker tasks read it and then clear it.
    ''' </summary>
    Private selectedRows As ArrayList = New ArrayList
    Private _jss As JavaScriptSerializer = New JavaScriptSerializer()
    Private _manageFeaturesService As ManageFeaturesService
    Private _removeCompetitorsService As RemoveCompetitorsService
    Private _syncFeaturesButton As DevExpress.XtraBars.BarButtonItem
    Private _installButton As DevExpress.XtraBars.BarButtonItem
    Private _uninstallButton As DevExpress.XtraBars.BarButtonItem
    Private ReadOnly _computerInfoService As ComputerInfoService
    Private ReadOnly _endpointManagementService As EndpointManagementTasksService

#End Region
#Region " Subs "
    ''' <summary>
    ''' Caches the host, the access URL, the API key and the Linux setting, and builds the
    ''' host-bound services. It then chooses the filter visibility and grid columns. The button
    ''' references are kept so that SelectionChanged can enable or disable them later.
    ''' </summary>
    Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ByVal ACCESSURL As String, ByVal APIKEY As String, Optional hideFilter As Boolean = False, Optional _display As Int32 = 0, Optional ByRef syncFeaturesButton As DevExpress.XtraBars.BarButtonItem = Nothing, Optional ByRef installButton As DevExpress.XtraBars.BarButtonItem = Nothing, Optional ByRef uninstallButton As DevExpress.XtraBars.BarButtonItem = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '' Add any initialization after the InitializeComponent() call.
        Me.objHost = host
        Me._ACCESSURL = ACCESSURL
        Me._APIKEY = APIKEY
        Me.enableLinux = Functions._getEnableLinux(objHost)
        _computerInfoService = New ComputerInfoService(objHost)
        _endpointManagementService = New EndpointManagementTasksService(objHost)
        ' Counts every client row, not just the ones this user can see. The count drives the
        ' threshold check below.
        clientCount = Database.getSQLValue(Me.objHost, "SELECT COUNT(`ClientID`) FROM clients", Nothing)
        ' Large installations lose the filter panel whatever the caller asked for. For example,
        ' 351 clients forces hideFilter to True, while 350 keeps the caller's value.
        If (clientCount > 350) Then
            hideFilter = True
        End If
        ' The local parameter, possibly forced on above, is copied into the property that all the
        ' loaders check.
        Me.hideFilter = hideFilter
        If hideFilter Then
            NBC_Filter.Visible = False
            BAR_FILTER.Visible = False
            BBI_ClearFilters.Visibility = BarItemVisibility.Never
            BSI_Filters.Visibility = BarItemVisibility.Never
        End If
        Select Case display
            Case 2
                GV_ManualDeployment.MakeColumnVisible(GC_ComputerOS)
        End Select
        ' Mode 1 hides the Client column. Mode 2 shows the OS column and hides both the Client and
        ' Location columns.
        Select Case _display
            Case 1 ' Unassociated
                GV_ManualDeployment.Columns("Client").Visible = False
            Case 2 'All Computers
                GV_ManualDeployment.MakeColumnVisible(GC_ComputerOS)
                GV_ManualDeployment.Columns("Location").Visible = False
                GV_ManualDeployment.Columns("Client").Visible = False
        End Select
        ' The field is set only here, after the column setup. The action handlers read it
        ' afterwards to choose how message boxes are shown.
        Me.display = _display
        NBG_Clients.Expanded = True
        _manageFeaturesService = New ManageFeaturesService()
        _removeCompetitorsService = New RemoveCompetitorsService()
        _syncFeaturesButton = syncFeaturesButton
        _installButton = installButton
        _uninstallButton = uninstallButton
    End Sub
    ''' <summary>
    ''' Fills the Clients group once with "All Clients" (Tag 0) followed by each client the current
    ''' user has client-level rights to (usersec row with computerid 0). Does nothing when filters
    ''' are hidden or the list is already loaded. Errors are shown in a message box, and the loaded
    ''' flag stays False, so a later call will try again.
    ''' </summary>
    Public Sub loadClientList()
        Functions.LogEvent("DEBUG: Start LoadClientList - ucManualDeployment", False, Nothing)
        If (hideFilter = False) Then
            If (Me.ClientListLoaded = False) Then
                Try
                    Dim user = objHost.GetUser(0)
                    Dim _UserName As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@UserName", user.Name)
                    Dim _params As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
                    _params.Add(_UserName)
                    Dim sqlQuery As Text.StringBuilder
                    ' With unification active, the query lists every permitted client. The remote
                    ' association check further down then narrows the list.
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                        sqlQuery = New Text.StringBuilder(
                            "SELECT c.ClientID, C.Name as `Client` " &
                            " FROM `Clients` c " &
                            "JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName ORDER BY c.`name`")
                    Else
                        ' Without unification, only clients with a positive GZCustomerID in the
                        ' mapping table are listed. The LEFT JOIN plus that WHERE test drops
                        ' clients that have no mapping.
                        sqlQuery = New Text.StringBuilder(
                            "SELECT c.ClientID, C.Name as `Client` " &
                            " FROM `Clients` c " &
                            "LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) " &
                            " JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND cm.`GZCustomerID` > 0 ORDER BY c.`name`")
                    End If

                    Dim sqlParam = New LabTech.Interfaces.ParameterizedQuery()
                    sqlParam.Query = sqlQuery.ToString
                    sqlParam.Parameters = New Generic.List(Of IQueryParameter)(_params)
                    Dim ds As DataSet = objHost.ParameterizedQuery(sqlParam)
                    ' The "All Clients" link is added first, so index 0 is always the no-filter
                    ' choice. SelectedLinkIndex = 0 below relies on this.
                    AddNavBarItem(NBG_Clients, "All Clients", 0, True)
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then

                        ' Two remote calls supply the company associations and the inventory
                        ' events. Both lists are needed before any client link can be added.
                        Dim companies = ClientApiHttpClient.GetRequest(Of Generic.List(Of CompanyAssociationDto))(objHost, "/api/clientassociations", Nothing)
                        Dim inventoryEvents = ClientApiHttpClient.GetRequest(Of Generic.List(Of InventoryEventDto))(objHost, "/api/inventory/events", Nothing)

                        ' Company-type inventory events mark deleted companies by RmmItemId. Any
                        ' client whose ID is in this set is skipped even when it has an
                        ' association.
                        Dim deletedCompanies = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Company).Select(Function(ie) ie.RmmItemId)

                        For Each dsRow As DataRow In ds.Tables(0).Rows
                            Dim _clientId = dsRow("ClientID")

                            ' SingleOrDefault throws when more than one association has the same
                            ' RmmCompanyId. The Catch then shows the error and the list stays
                            ' unloaded.
                            Dim companyAssociationDto = companies.SingleOrDefault(Function(ca) ca.RmmCompanyId = _clientId)

                            ' A client gets a link only when it has an association and no delete
                            ' event. For example, client 7 with an association but a Company
                            ' delete event for 7 is left out.
                            If companyAssociationDto IsNot Nothing AndAlso Not deletedCompanies.Contains(_clientId) Then
                                AddNavBarItem(NBG_Clients, dsRow("Client"), _clientId, False)
                            End If
                        Next
                    Else
                        For Each dsRow As DataRow In ds.Tables(0).Rows
                            AddNavBarItem(NBG_Clients, dsRow("Client"), dsRow("ClientID"), False)
                        Next
                    End If


                    ' Selects "All Clients" and marks the list loaded, so later calls return at
                    ' once.
                    NBG_Clients.SelectedLinkIndex = 0
                    ClientListLoaded = True
                    sqlParam = Nothing
                    Functions.LogEvent("DEBUG: Finish LoadClientList - ucManualDeployment", False, Nothing)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Locations group for the current ClientID each time it is called. Unlike the
    ''' client list, the loaded flag does not block it. It adds "All Locations" (Tag 0), then the
    ''' locations this user can see for that client, then a "&lt; Back to Clients" link tagged "-2".
    ''' </summary>
    Public Sub loadLocationList()
        If (hideFilter = False) Then
            If Me.ClientID > 0 Then
                Try
                    Dim i As Int32 = 0
                    ' i stays 0, so each pass removes the current first link until the collection
                    ' is empty. This clears the links from any earlier client.
                    While i < Me.NBG_Locations.ItemLinks.Count
                        Me.NBG_Locations.ItemLinks.Remove(Me.NBG_Locations.ItemLinks(i))
                    End While
                    Dim user = objHost.GetUser(0)
                    Dim _UserName As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@UserName", user.Name)
                    Dim _ClientID As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@ClientID", Me.ClientID)
                    Dim _params As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
                    _params.Add(_UserName)
                    _params.Add(_ClientID)
                    Dim sqlQuery = New Text.StringBuilder(
                        "SELECT l.locationid, l.name as `Location` " &
                        "FROM locations l " &
                        "JOIN `usersec` on (usersec.`clientid` = l.`clientid` and usersec.computerid = 0) " &
                        "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                        "WHERE `users`.name = @UserName AND l.clientid = @ClientID")

                    Dim sqlParam = New LabTech.Interfaces.ParameterizedQuery()
                    sqlParam.Query = sqlQuery.ToString()
                    sqlParam.Parameters = New Generic.List(Of IQueryParameter)(_params)
                    Dim ds As DataSet = objHost.ParameterizedQuery(sqlParam)
                    ' The group header copies the caption of the selected client link, so a client
                    ' must be selected before this runs.
                    Me.NBG_Locations.Caption = Me.NBG_Clients.SelectedLink.Caption
                    AddNavBarItem(NBG_Locations, "All Locations", 0, True)

                    ' Under unification, locations with a Group-type inventory delete event are
                    ' skipped. No association lookup is done here.
                    If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                        Dim inventoryEvents = ClientApiHttpClient.GetRequest(Of Generic.List(Of InventoryEventDto))(objHost, "/api/inventory/events", Nothing)

                        Dim deletedLocations = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Group).Select(Function(ie) ie.RmmItemId)

                        For Each dsRow As DataRow In ds.Tables(0).Rows
                            Dim _locationId = dsRow("locationid")

                            If Not deletedLocations.Contains(_locationId) Then
                                AddNavBarItem(NBG_Locations, dsRow("Location"), _locationId, False)
                            End If
                        Next
                    Else
                        For Each dsRow As DataRow In ds.Tables(0).Rows
                            AddNavBarItem(NBG_Locations, dsRow("Location"), dsRow("locationid"), False)
                        Next
                    End If

                    ' The "-2" Tag is what item_LinkClicked checks to send the user back to the
                    ' Clients group instead of filtering.
                    AddNavBarItem(Me.NBG_Locations, "< Back to Clients", "-2", True)
                    Me.NBG_Locations.SelectedLinkIndex = 0
                    Me.LocationListloaded = True
                    sqlParam = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the Search Folders group once with "No Search" (Tag 0), then each folder that holds at
    ''' least one sensor check whose QueryType is 4, sorted by name. No user or client permission
    ''' filter applies here.
    ''' </summary>
    Public Sub loadSearchFolderList()
        If (hideFilter = False) Then
            If (Me.SearchFolderListLoaded = False) Then
                Try
                    Dim user = objHost.GetUser(0)
                    Dim _params As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
                    ' The IN subquery groups by FolderID, so each folder appears once however many
                    ' qualifying checks it holds.
                    Dim sqlQuery = New Text.StringBuilder(
                        "select sf.FolderID, sf.Name " &
                        "FROM SearchFolders SF " &
                        "WHERE FolderID IN (SELECT FolderID from sensorchecks where QueryType =4 Group by FolderID) " &
                        "order by SF.Name")

                    Dim sqlParam = New LabTech.Interfaces.ParameterizedQuery()
                    sqlParam.Query = sqlQuery.ToString()
                    sqlParam.Parameters = New Generic.List(Of IQueryParameter)(_params)
                    Dim ds As DataSet = objHost.ParameterizedQuery(sqlParam)
                    AddNavBarItem(NBG_SearchFolders, "No Search", 0, True)
                    For Each dsRow As DataRow In ds.Tables(0).Rows
                        AddNavBarItem(Me.NBG_SearchFolders, dsRow("Name"), dsRow("FolderID"), False)
                    Next
                    NBG_SearchFolders.SelectedLinkIndex = 0
                    Me.SearchFolderListLoaded = True
                    sqlParam = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the Searches group for SearchFolderID: a back link, "No Search" (Tag 0), each sensor
    ''' check in the folder, then a second back link. The click handler resets SearchListLoaded
    ''' whenever the folder changes, so a new folder rebuilds the list.
    ''' </summary>
    Public Sub loadSearchList()
        If (hideFilter = False) Then
            If (SearchListLoaded = False) Then
                Try
                    Dim i As Int32 = 0
                    ' Like the location list, the index stays 0 and the first link is removed
                    ' until none remain.
                    While i < Me.NBG_Searches.ItemLinks.Count
                        Me.NBG_Searches.ItemLinks.Remove(Me.NBG_Searches.ItemLinks(i))
                    End While
                    Dim user = objHost.GetUser(0)
                    Dim _FolderID As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@FolderID", Me.SearchFolderID)
                    Dim _params As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
                    _params.Add(_FolderID)
                    Dim sqlQuery = New Text.StringBuilder(
                        "SELECT SensID as `SearchID`, " &
                        "`Name` as Name " &
                        "FROM Sensorchecks s " &
                        "WHERE s.FolderID = @FolderID " &
                        "ORDER BY s.Name")

                    Dim sqlParam = New LabTech.Interfaces.ParameterizedQuery()
                    sqlParam.Query = sqlQuery.ToString()
                    sqlParam.Parameters = New Generic.List(Of IQueryParameter)(_params)
                    Dim ds As DataSet = objHost.ParameterizedQuery(sqlParam)
                    ' The header takes the caption of the selected folder link.
                    Me.NBG_Searches.Caption = Me.NBG_SearchFolders.SelectedLink.Caption
                    ' Back links carry Tag "-2", which the Search branch of item_LinkClicked
                    ' handles by returning to the folders list.
                    AddNavBarItem(Me.NBG_Searches, "< Back to Search Folders", "-2", True)
                    AddNavBarItem(NBG_Searches, "No Search", 0, True)
                    For Each dsRow As DataRow In ds.Tables(0).Rows
                        AddNavBarItem(Me.NBG_Searches, dsRow("Name"), dsRow("SearchID"), False)
                    Next
                    AddNavBarItem(Me.NBG_Searches, "< Back to Search Folders", "-2", True)
                    ' Index 1 skips the leading back link and selects "No Search".
                    Me.NBG_Searches.SelectedLinkIndex = 1
                    Me.SearchListLoaded = True
                    sqlParam = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the grid to the computer list for the current filters, then sizes the columns to fit.
    ''' A failure is logged twice, once with the message and once with the full exception, and the
    ''' user only sees a generic message.
    ''' </summary>
    Public Sub loadDeployComputerList()
        Try


            ' With endpoint management active, the rows come from ComputerInfoService using the
            ' same four filter values. Otherwise they come from the local SQL in loadComputerList.
            If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                Dim computerInfos = _computerInfoService.GetComputersInfo(Me.ClientID, Me.LocationID, Me.SearchID, enableLinux)
                Me.GC_ManualDeployment.DataSource = computerInfos.Tables(0)
            Else
                Dim computerInfos = loadComputerList()
                Me.GC_ManualDeployment.DataSource = computerInfos.Tables(0)
            End If
            GV_ManualDeployment.BestFitColumns()
        Catch ex As Exception
            Functions.LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Functions.LogEvent("DEBUG-ALL: " & ex.ToString, False, Nothing)
            MsgBox("Failed to load data.")
        End Try
    End Sub
    ''' <summary>
    ''' Builds and runs the computer query for the current user and filters, then copies the rows it
    ''' keeps into a clone of the result. Each kept row gets its Installed text filled in, and under
    ''' unification its SyncType. The LIKE patterns classify rows by substring of the OS text.
    ''' </summary>
    Private Function loadComputerList() As DataSet
        Dim user = objHost.GetUser(0)
        Dim _params As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
        Dim _ClientID As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@ClientID", Me.ClientID)
        Dim _LocationID As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@LocationID", Me.LocationID)
        Dim _Username As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@UserName", user.Name)
        ' Patterns are checked in order: an OS text containing "Server" is classed as Windows
        ' Server before the Mac and Linux checks, and anything matching none of them becomes
        ' Windows Workstation.
        Dim _MachineType As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@MachineType", "%Server%")
        Dim _MachineOS As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@MachineOS", "%Windows%")
        Dim _MacOS As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@MacOS", "%Mac%")
        _params.Add(_ClientID)
        _params.Add(_LocationID)
        _params.Add(_Username)
        _params.Add(_MachineType)
        _params.Add(_MachineOS)
        _params.Add(_MacOS)
        ' The @Linux parameter is added only when Linux support is enabled.
        If (Me.enableLinux = True) Then
            Dim _Linux As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@Linux", "%Linux%")
            _params.Add(_Linux)
        End If

        Dim sqlQuery As Text.StringBuilder
        ' The unification query also returns ClientID, LocationID and an empty SyncType column.
        ' The filtering loop below reads those, so the two query branches are not interchangeable.
        ' OnlineState is "Online" when LastContact falls within the last five minutes. For
        ' example, contact three minutes ago gives Online and six minutes ago gives Offline.
        If (IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost)) Then
            sqlQuery = New Text.StringBuilder(
                "SELECT c.`ComputerID`, cl.`Name` as `Client`, cl.`ClientID`, l.`name` as `Location`, l.LocationID, c.`Name` as `Computer`, " &
                "IF(OS Like @MachineType, 'Windows Server', IF(OS LIKE @MacOS,'Mac OS', IF(OS LIKE @Linux, 'Linux', 'Windows Workstation'))) AS `MachineType`, " &
                "c.OS, IFNULL(excludeInstall,0) AS excludeInstall, " &
                "IFNULL(cmp.installState,0) as InstallState, '' as Installed, " &
                "IF(c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE), 'Online', 'Offline') as OnlineState, '' as SyncType " &
                "FROM Computers c " &
                "LEFT JOIN locations l ON (l.locationid = c.locationid) " &
                "LEFT JOIN clients cl ON (cl.clientid = c.clientid) " &
                "LEFT JOIN `plugin_ixrotix_gz_computers` cmp on (cmp.`computerId` = c.`computerid`) " &
                "JOIN `usersec` on (usersec.`computerid` = c.`computerid`) " &
                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                "WHERE `users`.name = @UserName AND (c.OS LIKE @MachineOS OR c.OS LIKE @MacOS or c.OS like @Linux) AND (cmp.`excludeInstall` <> 1 OR cmp.`excludeInstall` IS NULL)")
        Else
            sqlQuery = New Text.StringBuilder(
                "SELECT c.`ComputerID`, cl.`Name` as `Client`, l.`name` as `Location`, c.`Name` as `Computer`, " &
                "IF(OS Like @MachineType, 'Windows Server', IF(OS LIKE @MacOS,'Mac OS', IF(OS LIKE @Linux, 'Linux', 'Windows Workstation'))) AS `MachineType`, " &
                "c.OS, IFNULL(excludeInstall,0) AS excludeInstall, " &
                "IFNULL(cmp.installState,0) as InstallState, '' as Installed, " &
                "IF(c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE), 'Online', 'Offline') as OnlineState " &
                "FROM Computers c " &
                "LEFT JOIN locations l ON (l.locationid = c.locationid) " &
                "LEFT JOIN clients cl ON (cl.clientid = c.clientid)  " &
                "LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) " &
                "LEFT JOIN `plugin_ixrotix_gz_computers` cmp on (cmp.`computerId` = c.`computerid`) " &
                "JOIN `usersec` on (usersec.`computerid` = c.`computerid`) " &
                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                "WHERE `users`.name = @UserName AND (c.OS LIKE @MachineOS OR c.OS LIKE @MacOS or c.OS like @Linux) AND cm.`GZCustomerID` > 0 AND (cmp.`excludeInstall` <> 1 OR cmp.`excludeInstall` IS NULL)")
        End If

        ' Each filter adds an AND only when its ID is positive, so 0 (including a cleared Nothing)
        ' means no restriction.
        If Me.ClientID > 0 Then
            sqlQuery.Append(" AND c.`ClientID` = @ClientID")
        End If

        If Me.LocationID > 0 Then
            sqlQuery.Append(" AND c.`LocationID` = @LocationID")
        End If

        ' A search filter turns the stored SQL of that sensor check into an IN subquery of
        ' computer IDs.
        If Me.SearchID > 0 Then
            Dim _params_subquery As Generic.List(Of IQueryParameter) = New Generic.List(Of IQueryParameter)
            Dim _SearchID As LabTech.Interfaces.QueryParameter = New LabTech.Interfaces.QueryParameter("@SensID", Me.SearchID)
            _params_subquery.Add(_SearchID)
            ' The stored SQL is lowercased and "computers.computerid," is renamed to `computer
            ' id`. It is then wrapped as tmpSearchTable, so the outer SELECT can pick that single
            ' column. Stored SQL without that exact text gives a subquery with no such column, and
            ' the main query then fails.
            Dim _subquery As String = Database.getSQLValue(Me.objHost, "SELECT CONCAT('Select `Computer ID` FROM (',REPLACE(lower(`SQL`), 'computers.computerid,', 'computers.computerid as `computer id`,'),') As tmpSearchTable') as SearchSQL FROM Sensorchecks where SensID = @SensID", _params_subquery)
            sqlQuery.Append(" AND c.`ComputerID` IN (" & _subquery & ")")
        End If

        ' ORDER BY is appended last so that it follows every optional WHERE clause.
        sqlQuery.Append(" ORDER BY cl.`Name` ASC, l.`Name` ASC, MachineType ASC, c.`Name` ASC")

        Dim sqlParam = New LabTech.Interfaces.ParameterizedQuery()
        sqlParam.Query = sqlQuery.ToString()
        sqlParam.Parameters = _params
        Dim ds As DataSet = objHost.ParameterizedQuery(sqlParam)
        ' Clone copies only the schema. Rows enter dsOut only through ImportRow, so rows skipped
        ' with Continue For never reach the grid.
        Dim dsOut = ds.Clone()

        ' Under unification, each row is checked against the remote associations and delete
        ' events. Its SyncType is then set from the association's FeaturesSyncMode: "Policy" for
        ' Policy mode and "Package" for any other mode.
        If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
            Dim companyAssociations = ClientApiHttpClient.GetRequest(Of Generic.List(Of CompanyAssociationDto))(objHost, "/api/clientassociations", Nothing)
            Dim associatedCompanyIds = companyAssociations.Select(Function(ca) ca.RmmCompanyId)

            Dim inventoryEvents = ClientApiHttpClient.GetRequest(Of Generic.List(Of InventoryEventDto))(objHost, "/api/inventory/events", Nothing)
            Dim deletedCompanyIds = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Company).Select(Function(ie) ie.RmmItemId)
            Dim deletedLocationIds = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Group).Select(Function(ie) ie.RmmItemId)

            For Each dRow As DataRow In ds.Tables(0).Rows

                ' With no client filter, each row needs its own client's association. Its client
                ' must not be deleted and its location must not have a Group delete event. IDs are
                ' compared as strings through CStr.
                If ClientID = 0 Then
                    Dim sotsCompanyAssociation = companyAssociations.SingleOrDefault(Function(ca) ca.RmmCompanyId = dRow("ClientID"))

                    If associatedCompanyIds.Contains(CStr(dRow("ClientID"))) AndAlso
                        Not deletedCompanyIds.Contains(CStr(dRow("ClientID"))) AndAlso
                        Not deletedLocationIds.Contains(CStr(dRow("LocationID"))) AndAlso
                        sotsCompanyAssociation IsNot Nothing Then

                        If (sotsCompanyAssociation.FeaturesSyncMode = FeaturesSyncMode.Policy) Then
                            dRow.Item("SyncType") = "Policy"
                        Else
                            dRow.Item("SyncType") = "Package"
                        End If
                    Else
                        Continue For
                    End If
                Else
                    ' With a client filter, the association of the filtered client is used for
                    ' every row. Only company deletion is checked here, not location deletion.
                    Dim sotsCompanyAssociation = companyAssociations.SingleOrDefault(Function(ca) ca.RmmCompanyId = ClientID)

                    If sotsCompanyAssociation IsNot Nothing AndAlso Not deletedCompanyIds.Contains(CStr(dRow("ClientID"))) Then
                        If (sotsCompanyAssociation.FeaturesSyncMode = FeaturesSyncMode.Policy) Then
                            dRow.Item("SyncType") = "Policy"
                        Else
                            dRow.Item("SyncType") = "Package"
                        End If
                    Else
                        Continue For
                    End If
                End If

                ' The numeric InstallState is mapped to display text by Functions.getInstallState.
                ' InstallState itself stays in the row, because SelectionChanged reads it to
                ' enable buttons.
                dRow.Item("Installed") = Functions.getInstallState(dRow.Item("InstallState"))
                dsOut.Tables(0).ImportRow(dRow)
            Next
        Else
            ' Without unification, every returned row is kept and SyncType is not set.
            For Each dRow As DataRow In ds.Tables(0).Rows
                dRow.Item("Installed") = Functions.getInstallState(dRow.Item("InstallState"))
                dsOut.Tables(0).ImportRow(dRow)
            Next
        End If


        Return dsOut

    End Function

    ''' <summary>
    ''' Resets every filter ID to 0 and deselects the links in every group, then reloads the grid.
    ''' The reload is skipped when the worker is already busy.
    ''' </summary>
    Private Sub clearFilters()
        Me.ClientID = Nothing
        Me.LocationID = Nothing
        Me.SearchID = Nothing
        Me.GroupID = Nothing
        Me.NBG_Clients.SelectedLinkIndex = -1
        Me.NBG_Locations.SelectedLinkIndex = -1
        Me.NBG_Searches.SelectedLinkIndex = -1
        Me.NBG_Groups.SelectedLinkIndex = -1
        Me.NBG_Clients.Expanded = True
        If Not Me.BW_LoadData.IsBusy Then
            Me.BW_LoadData.RunWorkerAsync("LoadComputerList")
        End If
    End Sub

#End Region
#Region " Background Worker "
    ''' <summary>
    ''' Closes the wait form that DoWork opened. Each task opens it, so closing it here covers all
    ''' of them, including the unknown-task Return.
    ''' </summary>
    Private Sub BW_LoadData_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles BW_LoadData.RunWorkerCompleted
        Me.SSM.CloseWaitForm()
    End Sub
    ''' <summary>
    ''' Runs the task named by the RunWorkerAsync argument. Grid and list loads are posted to the UI
    ''' thread with BeginInvoke, so the worker can finish before those loads do.
    ''' </summary>
    Private Sub BW_LoadData_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles BW_LoadData.DoWork
        Dim task As String = e.Argument
        Me.SSM.ShowWaitForm()

        Select Case task
            ' After posting the grid reload, the location list is loaded only when a client is
            ' selected and its locations are not loaded yet. With ClientID 0 the Locations group
            ' is hidden.
            Case "LoadComputerList"
                ' Load Computer List
                Me.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf Me.loadDeployComputerList))

                ' Update FilterState
                updateFilterSatate()

                ' LocationListloaded is False only after a new client was picked in
                ' item_LinkClicked, so reselecting a location does not rebuild the list.
                If Me.ClientID > 0 AndAlso Me.LocationListloaded = False Then
                    ' Load Location List
                    Me.NBG_Locations.SelectedLinkIndex = -1
                    Me.NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf Me.loadLocationList))
                    Me.NBG_Locations.Visible = True
                    Me.NBG_Locations.Expanded = True

                ElseIf Me.ClientID = 0 Then
                    Me.NBG_Locations.Visible = False
                Else
                    ' Do Nothing
                End If
            ' Swaps the folder list for the search list and loads the searches, but only for a
            ' real folder whose searches are not loaded yet.
            Case "LoadSearchList"
                If Me.SearchFolderID > 0 AndAlso Me.SearchListLoaded = False Then
                    Me.NBG_SearchFolders.Visible = False
                    Me.NBG_Searches.Visible = True
                    Me.NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf Me.loadSearchList))
                Else
                    ' Do Nothing
                End If
            ' Under endpoint management, the selected rows are turned into computer IDs and sent
            ' in one on-demand sync call. Otherwise an install command is issued for each computer
            ' in turn, and the wait form shows the computer's name.
            Case "InstallGZ"
                Me.SSM.SetWaitFormCaption("Please Wait")

                ' The row handles in selectedRows were captured before the worker started. Each
                ' handle is looked up in the grid for its ComputerID and then resolved through the
                ' host.
                If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                    Dim computerIdsList As New List(Of Integer)
                    For Each row As Integer In selectedRows
                        Dim computerId = Me.GV_ManualDeployment.GetRowCellValue(row, "ComputerID")
                        Dim selectedComputer As ComputerInfo = objHost.GetComputer(computerId)
                        computerIdsList.Add(selectedComputer.ComputerID)
                    Next

                    _endpointManagementService.RunOnDemandSync(computerIdsList)
                Else
                    For Each row As Integer In selectedRows
                        Dim computerId = Me.GV_ManualDeployment.GetRowCellValue(row, "ComputerID")
                        Dim selectedComputer As ComputerInfo = objHost.GetComputer(computerId)
                        Me.SSM.SetWaitFormDescription("Issuing Install Command to " & selectedComputer.Name)
                        Functions.installSysaNex(objHost, Me._ACCESSURL, Me._APIKEY, selectedComputer.ComputerID, False)
                    Next
                End If
                ' After the commands, the selection and the captured handles are cleared, and the
                ' grid is reloaded to show the new install states.
                Me.GV_ManualDeployment.ClearSelection()
                selectedRows.Clear()
                Me.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf Me.loadDeployComputerList))
            ' Follows the same two paths as install. Under endpoint management it sends one
            ' batched uninstall call. Otherwise it sends one uninstall per computer, passing the
            ' OS type from Functions.getOStype.
            Case "UninstallGZ"
                Me.SSM.SetWaitFormCaption("Please Wait")
                If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                    Dim computerIdsList As New List(Of Integer)
                    For Each row As Integer In selectedRows
                        Dim computerId = Me.GV_ManualDeployment.GetRowCellValue(row, "ComputerID")
                        Dim selectedComputer As ComputerInfo = objHost.GetComputer(computerId)
                        computerIdsList.Add(selectedComputer.ComputerID)
                    Next

                    _endpointManagementService.RunUninstallOnDemandSync(computerIdsList)
                Else
                    For Each row As Integer In selectedRows
                        Dim computerId = Me.GV_ManualDeployment.GetRowCellValue(row, "ComputerID")
                        Dim selectedComputer As ComputerInfo = objHost.GetComputer(computerId)

                        Me.SSM.SetWaitFormDescription("Issuing uninstall command to " & selectedComputer.Name)
                        Dim _OStype As Globals.OSType = Functions.getOStype(selectedComputer.OS)
                        Functions.uninstallSysaNex(objHost, Me._ACCESSURL, Me._APIKEY, selectedComputer, _OStype, Nothing)
                        ' Pauses 250 ms between per-computer uninstall commands, so each computer
                        ' adds a quarter second to the wait.
                        Thread.Sleep(250)
                    Next
                End If
                Me.GV_ManualDeployment.ClearSelection()
                selectedRows.Clear()
                Me.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf Me.loadDeployComputerList))

            ' Feature sync has no endpoint-management branch and always calls
            ' ManageFeaturesService once for each selected computer.
            Case "SyncFeatures"
                Functions.LogEvent("DEBUG: Synchronize features on agent", False, Nothing)
                Me.SSM.SetWaitFormCaption("Please Wait")
                For Each row As Integer In selectedRows
                    Dim computerId = Me.GV_ManualDeployment.GetRowCellValue(row, "ComputerID")
                    Dim selectedComputer As ComputerInfo = objHost.GetComputer(computerId)

                    Me.SSM.SetWaitFormDescription("Synchronize features for " & selectedComputer.Name)
                    Me._manageFeaturesService.OnDemandSync(objHost, Me._ACCESSURL, Me._APIKEY, selectedComputer)
                Next

                Me.GV_ManualDeployment.ClearSelection()
                selectedRows.Clear()
                Me.GC_ManualDeployment.BeginInvoke(New MethodInvoker(AddressOf Me.loadDeployComputerList))
            Case Else
                Return
        End Select

    End Sub
    ''' <summary>
    ''' Builds the filter summary text from the captions of the selected links. For example,
    ''' ClientID 5 and SearchID 9 with no location give " Client = A, Search = B". A positive ID
    ''' whose group has no selected link would throw here.
    ''' </summary>
    Public Sub updateFilterSatate()
        If (Me.hideFilter = False) Then
            Dim sb As Text.StringBuilder = New Text.StringBuilder("")
            Dim hasFilters As Boolean = False
            If Me.ClientID > 0 Then
                sb.Append(" Client = " & Me.NBG_Clients.SelectedLink.Caption)
                hasFilters = True
            End If
            If Me.LocationID > 0 Then
                If hasFilters = True Then
                    sb.Append(",")
                End If
                sb.Append(" Location = " & Me.NBG_Locations.SelectedLink.Caption)
                hasFilters = True
            End If
            If Me.SearchID > 0 Then
                If hasFilters = True Then
                    sb.Append(",")
                End If
                sb.Append(" Search = " & Me.NBG_Searches.SelectedLink.Caption)
                hasFilters = True
            End If

            If Me.GroupID > 0 Then
                If hasFilters = True Then
                    sb.Append(",")
                End If
                sb.Append(" Group = " & Me.NBG_Groups.SelectedLink.Caption)
                hasFilters = True
            End If

            If hasFilters = True Then
                Me.BSI_Filters.Caption = sb.ToString()
            Else
                Me.BSI_Filters.Caption = "No Filters Applied"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a link to the group and stores the tag as a String. Every item gets the shared click
    ''' handler. Hint repeats the caption as the tooltip.
    ''' </summary>
    Private Function AddNavBarItem(ByVal group As NavBarGroup, ByVal caption As String, ByVal tag As String, Optional bold As Boolean = False) As NavBarItemLink
        Dim item As New NavBarItem(caption)
        item.Tag = tag
        item.Hint = caption
        Dim link As NavBarItemLink = group.ItemLinks.Add(item)
        ' Back links and any caption starting with "<" are drawn bold. The "-2" check on the
        ' String tag relies on the language's implicit numeric conversion.
        If tag = -2 OrElse caption.StartsWith("<") Then
            item.Appearance.Font = New Font(NBG_Clients.Appearance.Font, FontStyle.Bold)
        End If
        AddHandler item.LinkClicked, AddressOf item_LinkClicked
        Return link
    End Function

    ''' <summary>
    ''' Dispatches by the clicked group's Tag. Item Tags are strings such as "0", "-2" or an ID, and
    ''' are compared with Integer fields through implicit conversion. Each reload is started only
    ''' when the worker is idle, so a click made while it is busy changes the ID but loads nothing.
    ''' </summary>
    Private Sub item_LinkClicked(ByVal sender As Object, ByVal e As NavBarLinkEventArgs)
        Select Case e.Link.Group.Tag
            Case "Client"
                ' Only a new client clears the location and its loaded flag, so the worker
                ' rebuilds the Locations group for that client.
                If e.Link.Item.Tag <> Me.ClientID Then
                    Me.LocationID = Nothing
                    LocationListloaded = False
                    Me.ClientID = e.Link.Item.Tag
                    If Not Me.BW_LoadData.IsBusy Then
                        Me.BW_LoadData.RunWorkerAsync("LoadComputerList")
                    End If
                End If
            Case "Location"
                ' The back link only re-expands the Clients group. ClientID and LocationID stay as
                ' they are.
                If e.Link.Item.Tag = -2 Then
                    Me.NBG_Clients.Expanded = True
                Else
                    Me.LocationID = e.Link.Item.Tag
                    If Not Me.BW_LoadData.IsBusy Then
                        Me.BW_LoadData.RunWorkerAsync("LoadComputerList")
                    End If
                End If
            Case "SearchFolder"
                ' "No Search" (Tag 0) clears the search filter and reloads the grid without
                ' changing the folder.
                If e.Link.Item.Tag = 0 Then
                    Me.SearchID = e.Link.Item.Tag
                    If Not Me.BW_LoadData.IsBusy Then
                        Me.BW_LoadData.RunWorkerAsync("LoadComputerList")
                    End If
                    Exit Select
                End If
                ' A different folder clears the current search and reloads the search list.
                ' Clicking the same folder again only reshows the Searches group.
                If e.Link.Item.Tag <> Me.SearchFolderID Then
                    Me.SearchID = Nothing
                    SearchListLoaded = False
                    Me.SearchFolderID = e.Link.Item.Tag
                    If Not Me.BW_LoadData.IsBusy Then
                        Me.BW_LoadData.RunWorkerAsync("LoadSearchList")
                    End If
                End If
                Me.NBG_Searches.Visible = True
                Me.NBG_Searches.Expanded = True
            Case "Search"
                ' The back link shows the folders again without clearing SearchID, so any active
                ' search keeps filtering the grid.
                If e.Link.Item.Tag = -2 Then
                    Me.NBG_SearchFolders.Visible = True
                    Me.NBG_Searches.Visible = False
                    Me.NBG_SearchFolders.Expanded = True
                    Exit Select
                End If
                Me.SearchID = e.Link.Item.Tag
                If Not Me.BW_LoadData.IsBusy Then
                    Me.BW_LoadData.RunWorkerAsync("LoadComputerList")
                End If
        End Select
    End Sub

    Private Sub BBI_ClearFilters_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ClearFilters.ItemClick
        clearFilters()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then copies the selected data-row handles and starts the InstallGZ
    ''' task. Under endpoint management, the prompt says the action installs where the agent is
    ''' missing and syncs status otherwise.
    ''' </summary>
    Sub ACTION_INSTALL(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If Me.GV_ManualDeployment.SelectedRowsCount = 0 Then
                Select Case display
                    Case 4 ' Display Message as Modal Message to user.
                        Using msg As New CenteredMessageBoxForm(ParentForm)
                            MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                        End Using
                    Case Else
                        MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                End Select
                Exit Sub
            End If

            ' Read once, so both display branches show the same wording.
            Dim endpointManagementRegistrationActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)

            Dim response As MsgBoxResult

            Select Case display
                Case 4
                    ' Display Message as Modal Message to user.
                    Using msg As New CenteredMessageBoxForm(ParentForm)
                        If endpointManagementRegistrationActive Then
                            response = MsgBox(String.Format("Performing this action will install BridaTix on the selected computers where not available. Otherwise, it will synchronize the status of the computers.{0} {1}Would you like to proceed? ", Environment.NewLine, Environment.NewLine), MsgBoxStyle.YesNo, "Sync Ixrotix BridaTix")
                        Else
                            response = MsgBox("Performing this action will install Ixrotix BridaTix on the selected computers, would you like to proceed? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
                        End If
                    End Using
                Case Else
                    If endpointManagementRegistrationActive Then
                        response = MsgBox(String.Format("Performing this action will install BridaTix on the selected computers where not available. Otherwise, it will synchronize the status of the computers.{0} {1}Would you like to proceed? ", Environment.NewLine, Environment.NewLine), MsgBoxStyle.YesNo, "Sync Ixrotix BridaTix")
                    Else
                        response = MsgBox("Performing this action will install Ixrotix BridaTix on the selected computers, would you like to proceed? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
                    End If

            End Select

            ' Negative handles, which DevExpress uses for group rows, are skipped, so only real
            ' data rows reach the worker. The list is cleared first, so a cancelled or earlier
            ' action leaves nothing behind.
            If response = MsgBoxResult.Yes Then
                Me.selectedRows.Clear()
                For l As Integer = 0 To (Me.GV_ManualDeployment.SelectedRowsCount() - 1)
                    If Me.GV_ManualDeployment.GetSelectedRows()(l) >= 0 Then
                        Me.selectedRows.Add(Me.GV_ManualDeployment.GetSelectedRows()(l))
                    End If
                Next

                If Not Me.BW_LoadData.IsBusy Then
                    Me.BW_LoadData.RunWorkerAsync("InstallGZ")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ACTION_INSTALL with a single prompt wording. Confirming queues the UninstallGZ
    ''' task for the captured row handles.
    ''' </summary>
    Sub ACTION_UNINSTALL(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If Me.GV_ManualDeployment.SelectedRowsCount = 0 Then
                Select Case display
                    Case 4 ' Display Message as Modal Message to user.
                        Using msg As New CenteredMessageBoxForm(ParentForm)
                            MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                        End Using
                    Case Else
                        MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                End Select
                Exit Sub
            End If
            Dim response As MsgBoxResult
            Select Case display
                Case 4 ' Display Message as Modal Message to user.
                    Using msg As New CenteredMessageBoxForm(ParentForm)
                        response = MsgBox("This action uninstalls Ixrotix agent from the selected computers. Continue? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
                    End Using
                Case Else
                    response = MsgBox("This action uninstalls Ixrotix agent from the selected computers. Continue? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
            End Select
            If response = MsgBoxResult.Yes Then
                Me.selectedRows.Clear()
                For l As Integer = 0 To (Me.GV_ManualDeployment.SelectedRowsCount() - 1)
                    If Me.GV_ManualDeployment.GetSelectedRows()(l) >= 0 Then
                        Me.selectedRows.Add(Me.GV_ManualDeployment.GetSelectedRows()(l))
                    End If
                Next
                If Not Me.BW_LoadData.IsBusy Then
                    Me.BW_LoadData.RunWorkerAsync("UninstallGZ")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow again, queuing the SyncFeatures task. Answering No exits without touching
    ''' selectedRows.
    ''' </summary>
    Sub ACTION_SYNC_FEATURES(sender As Object, e As ItemClickEventArgs)
        Try
            If Me.GV_ManualDeployment.SelectedRowsCount = 0 Then
                Select Case display
                    Case 4 ' Display Message as Modal Message to user.
                        Using msg As New CenteredMessageBoxForm(ParentForm)
                            MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                        End Using
                    Case Else
                        MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                End Select
                Exit Sub
            End If
            Dim response As MsgBoxResult

            Select Case display
                Case 4
                    ' Display Message as Modal Message to user.
                    Using msg As New CenteredMessageBoxForm(ParentForm)
                        response = MsgBox("This action synchronizes the Ixrotix features on the selected computers based on the mapping of clients to BridaTix companies. Continue? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
                    End Using
                Case Else
                    response = MsgBox("This action synchronizes the Ixrotix features on the selected computers based on the mapping of clients to BridaTix companies. Continue? ", MsgBoxStyle.YesNo, "Ixrotix BridaTix")
            End Select

            If (response = MsgBoxResult.Yes) Then
                Me.selectedRows.Clear()
                For l As Integer = 0 To (Me.GV_ManualDeployment.SelectedRowsCount() - 1)
                    If Me.GV_ManualDeployment.GetSelectedRows()(l) >= 0 Then
                        Me.selectedRows.Add(Me.GV_ManualDeployment.GetSelectedRows()(l))
                    End If
                Next
                If Not Me.BW_LoadData.IsBusy Then
                    Me.BW_LoadData.RunWorkerAsync("SyncFeatures")
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Paints the focused row a fixed light blue and resets the look of every other row. This
    ''' overrides the grid's default focused-row look.
    ''' </summary>
    Private Sub GV_ManualDeployment_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_ManualDeployment.RowStyle
        If e.RowHandle = GV_ManualDeployment.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(&HFF, &H99, &HCB, &HFF)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    ''' <summary>
    ''' When the view has no rows, the hint text is drawn centred both ways in the empty area, in
    ''' the control-dark system colour.
    ''' </summary>
    Private Sub GV_ManualDeployment_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_ManualDeployment.CustomDrawEmptyForeground
        If ((TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)).RowCount = 0) Then
            Dim text As String = "No Records Found; Try adjusting your filters."

            Dim f As StringFormat = New StringFormat()
            f.LineAlignment = StringAlignment.Center

            f.Alignment = f.LineAlignment

            e.Graphics.DrawString(text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), f)
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Enables each action button only when every selected row allows it. The three flags start
    ''' True and are ANDed once per row, so one row that fails turns the button off. Each row costs
    ''' a host GetComputer call to learn its OS type.
    ''' </summary>
    Private Sub GV_ManualDeployment_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GV_ManualDeployment.SelectionChanged
        If Me.GV_ManualDeployment.SelectedRowsCount = 0 Then
            ChangeButtonStyle(False, Me._syncFeaturesButton)
            ChangeButtonStyle(False, Me._installButton)
            ChangeButtonStyle(False, Me._uninstallButton)
            Return
        End If

        Dim isSyncEnabled As Boolean = True
        Dim isInstallEnabled As Boolean = True
        Dim isUninstallEnabled As Boolean = True

        Dim isEndpointManagementRegistrationActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost)

        ' An empty selection has already returned above, so at least one row sets the flags here.
        For index As Integer = 0 To Me.GV_ManualDeployment.SelectedRowsCount - 1
            Dim rowHandle As Integer = Me.GV_ManualDeployment.GetSelectedRows()(index)
            Dim installStateValue = Me.GV_ManualDeployment.GetRowCellValue(rowHandle, "InstallState")
            Dim computerIdValue = Me.GV_ManualDeployment.GetRowCellValue(rowHandle, "ComputerID")
            Dim selectedComputerInfo = objHost.GetComputer(computerIdValue)
            Dim OS = Functions.getOStype(selectedComputerInfo.OS)

            isSyncEnabled = isSyncEnabled And IsInstallStateValidForSyncFeatures(OS, installStateValue, isEndpointManagementRegistrationActive)
            isUninstallEnabled = isUninstallEnabled And IsInstallStateValidForUninstall(installStateValue, isEndpointManagementRegistrationActive)
            isInstallEnabled = isInstallEnabled And IsInstallStateValidForInstall(installStateValue, isEndpointManagementRegistrationActive)
        Next

        ChangeButtonStyle(isSyncEnabled, Me._syncFeaturesButton)
        ChangeButtonStyle(isInstallEnabled, Me._installButton)
        ChangeButtonStyle(isUninstallEnabled, Me._uninstallButton)
    End Sub

    ''' <summary>
    ''' Greys out and un-bolds a disabled button, and shows an enabled one white and bold. Enabled
    ''' is set first, so the look always matches its state.
    ''' </summary>
    Private Sub ChangeButtonStyle(isEnabled As Boolean, ByRef buttonToChange As DevExpress.XtraBars.BarButtonItem)
        buttonToChange.Enabled = isEnabled
        If isEnabled Then
            buttonToChange.ItemAppearance.Normal.ForeColor = Color.White
            buttonToChange.ItemAppearance.Normal.FontStyleDelta = FontStyle.Bold
        Else
            buttonToChange.ItemAppearance.Normal.ForeColor = Color.FromArgb(217, 217, 217)
            buttonToChange.ItemAppearance.Normal.FontStyleDelta = FontStyle.Regular
        End If
    End Sub

    ''' <summary>
    ''' Uninstall is blocked for install states 0, 21 and 99 in both modes, since the two lists are
    ''' identical. For example, a selection with states 1 and 21 disables uninstall.
    ''' </summary>
    Private Function IsInstallStateValidForUninstall(installStateValue As Integer, isEndpointManagementRegistrationActive As Boolean) As Boolean
        Dim classicInvalidInstallStates = New List(Of Integer) From {
            0,
            21,
            99
        }

        Dim emInvalidInstallStates As List(Of Integer) = New List(Of Integer) From {
            0,
            21,
            99
        }

        If isEndpointManagementRegistrationActive Then
            Return Not emInvalidInstallStates.Contains(installStateValue)
        End If

        Return Not classicInvalidInstallStates.Contains(installStateValue)
    End Function

    ''' <summary>
    ''' Under endpoint management, install is always allowed, because that path installs or syncs as
    ''' needed. Otherwise states 1, 2 and 4 block it, and any other value, including 0, allows it.
    ''' </summary>
    Private Function IsInstallStateValidForInstall(installStateValue As Integer, isEndpointManagementRegistrationActive As Boolean) As Boolean
        Dim classicInvalidInstallStates As List(Of Integer) = New List(Of Integer) From {
            1,
            4,
            2
        }

        If isEndpointManagementRegistrationActive Then
            Return True
        End If

        Return Not classicInvalidInstallStates.Contains(installStateValue)
    End Function

    ''' <summary>
    ''' Only the three Windows OS types can sync features. Mac and Linux rows always disable the
    ''' button. For Windows rows, states 0, 20, 21 and 99 block it in both modes.
    ''' </summary>
    Private Function IsInstallStateValidForSyncFeatures(OS As Globals.OSType, installStateValue As Integer, isEndpointManagementRegistrationActive As Boolean) As Boolean
        If OS <> Globals.OSType.WINSERVER And OS <> Globals.OSType.WINWORKSTATION And OS <> Globals.OSType.WINDOWS Then
            Return False
        End If

        Dim classicInvalidInstallStates = New List(Of Integer) From {
            21,
            99,
            20,
            0
        }

        Dim emInvalidInstallStates As List(Of Integer) = New List(Of Integer) From {
            21,
            99,
            20,
            0
        }

        If isEndpointManagementRegistrationActive Then
            Return Not emInvalidInstallStates.Contains(installStateValue)
        End If

        Return Not classicInvalidInstallStates.Contains(installStateValue)
    End Function
#End Region


End Class
