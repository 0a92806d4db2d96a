' Shows the computers the current user may see whose agent install state is 1 or 2 and whose
' endpoint ID is set, and creates scan tasks for the rows the user selects. Nav-bar groups for
' clients, locations, search folders and searches set the ID properties, and each click starts
' BW_LoadData with a string argument naming the job. The worker marshals the grid and nav-bar work
' back to the UI thread with Invoke and BeginInvoke. The Loaded flags make each list fill only
' once until a click clears them. TaskCreateScan copies the dialog's choices and the selected row
' handles into fields, and the worker's CreateScanTask branch reads them and calls the external
' scan API.
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Text
Imports LabTech.Interfaces
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Web.Script.Serialization
Imports SysaNex.RmmApiIntegration
Imports SysaNex.Http.RmmApi.Company
Imports Newtonsoft.Json
''' <summary>
''' Lists endpoints with the agent installed that the current user may see. It filters them by
''' client, location or saved search and creates BridaTix scan tasks for the selected rows.
''' </summary>
Public Class ucManagedEndpointTasks
#Region "Properties"
    ''' <summary>
    ''' Filter IDs, where 0 means no filter. LoadComputerList adds the client and location
    ''' conditions only when the ID is above 0, and a SearchID above 0 adds a saved-search subquery.
    ''' Nav items carry these IDs in their Tag, and -2 marks a back link.
    ''' </summary>
    Property ClientID As Integer = 0
    Property LocationID As Integer = 0
    Property SearchFolderID As Integer = 0
    Property SearchID As Integer = 0
    Property GroupID As Integer = 0
    ''' <summary>
    ''' The constructor's parameter of the same name hides this property, so the constructor's hide
    ''' logic changes only the controls and leaves this value as it was. The load methods and
    ''' updateFilterState check this property.
    ''' </summary>
    Property hideFilter As Boolean = False



#End Region

#Region "Voids"
    ''' <summary>
    ''' Layout mode from the constructor. 1 hides the Client column, 2 hides Client and Location,
    ''' and 4 wraps every message box in a CenteredMessageBoxForm on the parent form.
    ''' </summary>
    Dim display As Integer = 0
    Dim clientCount As Integer = 0
    ''' <summary>
    ''' These flags stop a list from being queried again. item_LinkClicked clears the location and
    ''' search flags when the client or folder changes, but nothing in this class clears the client
    ''' or folder flags, so those two lists load once per control.
    ''' </summary>
    Dim ClientListLoaded As Boolean = False
    Dim LocationListloaded As Boolean = False
    Dim SearchFolderListLoaded As Boolean = False
    Dim SearchListLoaded As Boolean = False
    Private F_SCAN As frmCreateScanTask
    ''' <summary>
    ''' Filled from the scan dialog before it is disposed and read later on the worker thread. They
    ''' are Object, so `scanName.length` is resolved at run time.
    ''' </summary>
    Private scanType As Object, scanName As Object
    Private objHost As LabTech.Interfaces.IControlCenter6
    ''' <summary>
    ''' Holds grid row handles rather than computer IDs. They point into the grid's current data, so
    ''' the grid must not reload between capture and use in CreateScanTask.
    ''' </summary>
    Private selectedRows As New ArrayList
    Private _APIKEY As String
    Private _ACCESSURL As String
    ''' <summary>
    ''' CType to IControlCenter6 throws InvalidCastException if the host does not implement that
    ''' interface, before any control is set up.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, Optional ByVal hideFilter As Boolean = False, Optional _display As Integer = 0)
        MyBase.New()
        InitializeComponent()
        objHost = CType(host, IControlCenter6)
        display = _display
        ' Counts every client in the table, not only those the user can see. This total decides
        ' whether the filter is hidden.
        clientCount = CInt(Database.getSQLValue(objHost, "SELECT COUNT(`ClientID`) FROM clients", Nothing))

        ' The access URL and key are read once here. They are passed both to the scan dialog and
        ' to the createScanTask call.
        _ACCESSURL = CStr(Functions._getAPIACCESSURL(objHost))
        _APIKEY = CStr(Functions._getAPIKEY(objHost))

        ' With more than 350 clients the filter panel is hidden even if the caller passed False.
        ' For example, 351 clients hides it.
        If clientCount > 350 Then
            hideFilter = True
        End If

        If hideFilter Then
            NBC_Filter.Visible = False
            BAR_FILTER.Visible = False
            BBI_ClearFilters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            BSI_Filters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        Select Case _display
            Case 1
                GV_EndpointTasks.Columns("Client").Visible = False
            Case 2
                GV_EndpointTasks.Columns("Location").Visible = False
                GV_EndpointTasks.Columns("Client").Visible = False
        End Select


        NBG_Clients.Expanded = True

    End Sub

#End Region

    ''' <summary>
    ''' Fills the Clients group once. Any error shows a message box and leaves ClientListLoaded
    ''' False, so a later call tries again.
    ''' </summary>
    Public Sub loadClientList()
        Functions.LogEvent("DEBUG: Start LoadClientList - ucManagedEndpointTasks", False, Nothing)
        If Not hideFilter And Not ClientListLoaded Then
            Try
                Dim user = objHost.GetUser(0)
                Dim qp_username = New QueryParameter("@UserName", user.Name)
                Dim qps As New List(Of IQueryParameter) From {qp_username}

                Dim sqlBuilder As StringBuilder
                ' When unification registration is active, the query takes every client the user
                ' has client-level rights on (usersec row with computerid 0) and then keeps those
                ' matched by the API associations below. Otherwise the query keeps only clients
                ' with a mapping row whose GZCustomerID is above 0.
                If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                    sqlBuilder = New StringBuilder("SELECT c.ClientID, C.Name as `Client` " &
                                                   " FROM `Clients` c " &
                                                   "JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) " &
                                                   "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                                   "WHERE `users`.name = @UserName ORDER BY c.`name`")
                Else
                    sqlBuilder = New StringBuilder("SELECT c.ClientID, C.Name as `Client` " &
                                                   " FROM `Clients` c " &
                                                   "LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) " &
                                                   " JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) " &
                                                   "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                                   "WHERE `users`.name = @UserName AND cm.`GZCustomerID` > 0 " &
                                                   "ORDER BY c.`name`")
                End If

                Dim sql = New ParameterizedQuery()
                Dim clientsDataSet As DataSet

                sql.Query = sqlBuilder.ToString

                sql.Parameters = New List(Of IQueryParameter)(qps)
                clientsDataSet = objHost.ParameterizedQuery(sql)

                ' "All Clients" carries tag 0, which item_LinkClicked turns into ClientID 0,
                ' meaning no client filter.
                AddNavBarItem(NBG_Clients, "All Clients", 0, True)
                If (IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost)) Then
                    ' Fetches every client association from the API once and then matches them in
                    ' memory for each row, rather than making one request per client.
                    Dim clientAssociations = ClientApiHttpClient.GetRequest(Of List(Of CompanyAssociationDto))(objHost, $"/api/clientassociations", Nothing)
                    For Each Row As DataRow In clientsDataSet.Tables(0).Rows
                        ' SingleOrDefault throws if two associations share the same RmmCompanyId.
                        ' The Catch then shows the error and the whole list is left unloaded.
                        Dim clientMap = clientAssociations.SingleOrDefault(Function(ca) ca.RmmCompanyId = Row("ClientID"))
                        If (clientMap IsNot Nothing) Then
                            AddNavBarItem(NBG_Clients, Row("Client"), Row("ClientID"))
                        End If
                    Next
                Else
                    For Each Row As DataRow In clientsDataSet.Tables(0).Rows
                        AddNavBarItem(NBG_Clients, Row("Client"), Row("ClientID"))
                    Next
                End If


                ' Selects "All Clients" at index 0 so the group opens with no client filter.
                NBG_Clients.SelectedLinkIndex = 0
                ClientListLoaded = True

                sql = Nothing
                Functions.LogEvent("DEBUG: Finish LoadClientList - ucManagedEndpointTasks", False, Nothing)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Locations group for the current ClientID and has no loaded-flag check of its
    ''' own. The worker only queues it when LocationListloaded is False.
    ''' </summary>
    Public Sub loadLocationList()
        If Not hideFilter Then
            If ClientID > 0 Then

                Try
                    Dim count As Integer = 0
                    ' count never changes, so each pass removes the link at index 0. Because the
                    ' collection shrinks each time, the loop ends when the group is empty.
                    While count < NBG_Locations.ItemLinks.Count
                        NBG_Locations.ItemLinks.Remove(NBG_Locations.ItemLinks(count))
                    End While

                    Dim user = objHost.GetUser(0)
                    Dim qp_username = New QueryParameter("@UserName", user.Name)
                    Dim qp_clientid = New QueryParameter("@ClientID", ClientID)

                    Dim qps As New List(Of IQueryParameter) From {qp_username, qp_clientid}

                    Dim sqlBuilder As New StringBuilder("SELECT l.locationid, l.name as `Location` " &
                                    "FROM locations l" &
                                    " JOIN `usersec` on (usersec.`clientid` = l.`clientid` and usersec.computerid = 0) " &
                                    "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                    "WHERE `users`.name = @UserName AND l.clientid = @ClientID")
                    Dim sql = New ParameterizedQuery()
                    Dim locationsDataSet As DataSet

                    sql.Query = sqlBuilder.ToString

                    sql.Parameters = New List(Of IQueryParameter)(qps)
                    locationsDataSet = objHost.ParameterizedQuery(sql)

                    ' Titles the group with the selected client's caption. This needs a client
                    ' link to be selected, which the client click that led here provides.
                    NBG_Locations.Caption = NBG_Clients.SelectedLink.Caption
                    AddNavBarItem(NBG_Locations, "All Locations", 0, True)

                    For Each Row As DataRow In locationsDataSet.Tables(0).Rows
                        AddNavBarItem(NBG_Locations, Row("Location"), Row("locationid"))
                    Next

                    ' The "-2" tag makes AddNavBarItem bold this link, and item_LinkClicked treats
                    ' it as a return to the Clients group.
                    AddNavBarItem(NBG_Locations, "< Back to Clients", "-2", True)

                    NBG_Locations.SelectedLinkIndex = 0
                    LocationListloaded = True
                    sql = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists only folders that contain at least one search with QueryType 4. "No Search" at tag 0
    ''' clears the search filter.
    ''' </summary>
    Public Sub loadSearchFolderList()
        If Not hideFilter Then
            If Not SearchFolderListLoaded Then
                Try
                    Dim user = objHost.GetUser(0)
                    Dim qps As New List(Of IQueryParameter)


                    Dim sqlBuilder As New StringBuilder("select sf.FolderID, sf.Name " &
                                                        "FROM SearchFolders SF " &
                                                        "WHERE FolderID IN (SELECT FolderID from sensorchecks where QueryType =4 Group by FolderID) " &
                                                        "order by SF.Name")

                    Dim sql = New ParameterizedQuery()
                    Dim searchFolderDataSet As DataSet

                    sql.Query = sqlBuilder.ToString

                    sql.Parameters = New List(Of IQueryParameter)(qps)

                    searchFolderDataSet = objHost.ParameterizedQuery(sql)

                    AddNavBarItem(NBG_SearchFolders, "No Search", 0, True)

                    For Each Row As DataRow In searchFolderDataSet.Tables(0).Rows
                        AddNavBarItem(NBG_SearchFolders, Row("Name"), Row("FolderID"))
                    Next

                    NBG_SearchFolders.SelectedLinkIndex = 0
                    SearchFolderListLoaded = True

                    sql = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the Searches group for SearchFolderID. The layout is: back link at index 0, "No
    ''' Search" at index 1, the searches, then a second back link.
    ''' </summary>
    Public Sub loadSearchList()
        If Not hideFilter Then
            If Not SearchListLoaded Then
                Try
                    Dim count As Integer = 0
                    While count < NBG_Searches.ItemLinks.Count
                        NBG_Searches.ItemLinks.Remove(NBG_Searches.ItemLinks(count))
                    End While

                    Dim user = objHost.GetUser(0)
                    Dim qp_folderID = New QueryParameter("@FolderID", SearchFolderID)

                    Dim qps As New List(Of IQueryParameter) From {qp_folderID}
                    Dim sqlBuilder As New StringBuilder("SELECT SensID as `SearchID`, `Name` as Name " &
                                                        "FROM Sensorchecks s " &
                                                        "WHERE s.FolderID = @FolderID " &
                                                        "ORDER BY s.Name")

                    Dim sql = New ParameterizedQuery()
                    Dim groupsDataSet As DataSet

                    sql.Query = sqlBuilder.ToString

                    sql.Parameters = New List(Of IQueryParameter)(qps)
                    groupsDataSet = objHost.ParameterizedQuery(sql)

                    NBG_Searches.Caption = NBG_SearchFolders.SelectedLink.Caption
                    AddNavBarItem(NBG_Searches, "< Back to Search Folders", "-2", True)
                    AddNavBarItem(NBG_Searches, "No Search", 0, True)

                    For Each Row As DataRow In groupsDataSet.Tables(0).Rows
                        AddNavBarItem(NBG_Searches, Row("Name"), Row("SearchID"))
                    Next

                    AddNavBarItem(NBG_Searches, "< Back to Search Folders", "-2", True)

                    ' Index 1 is "No Search" because index 0 holds the back link.
                    NBG_Searches.SelectedLinkIndex = 1
                    SearchListLoaded = True

                    sql = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through the worker's BeginInvoke. It rebinds the grid from the current
    ''' filter properties.
    ''' </summary>
    Public Sub LoadComputerList()
        Try
            Dim user = objHost.GetUser(0)


            Dim qps As New List(Of IQueryParameter)

            Dim qp_clientid = New QueryParameter("@ClientID", ClientID)
            Dim qp_locationid = New QueryParameter("@LocationID", LocationID)
            Dim qp_username = New QueryParameter("@UserName", user.Name)
            ' LIKE patterns used both for the type label and for the OS filter. For example, an OS
            ' of "Windows Server 2019" matches @MachineType first and is labelled 'Windows
            ' Server'. An OS of "Windows 10 Pro" matches none of the nested tests and becomes
            ' 'Windows Workstation'.
            Dim qp_MachineType = New QueryParameter("@MachineType", "%Server%")
            Dim qp_MachineOS = New QueryParameter("@MachineOS", "%Windows%")
            Dim qp_MacOS = New QueryParameter("@MacOS", "%Mac%")
            Dim qp_Linux = New QueryParameter("@Linux", "%Linux%")

            ' All seven parameters are always passed, even when the optional client or location
            ' conditions are not added.
            qps.Add(qp_clientid)
            qps.Add(qp_locationid)
            qps.Add(qp_username)
            qps.Add(qp_MachineType)
            qps.Add(qp_MachineOS)
            qps.Add(qp_MacOS)
            qps.Add(qp_Linux)


            ' OnlineState is 'Online' only when LastContact falls within the last 5 minutes. The
            ' usersec join on computerid limits rows to computers the user has rights on.
            Dim sqlBuilder As New StringBuilder("SELECT c.`ComputerID`, cl.`Name` as `Client`, l.`name` as `Location`, c.`Name` as `Computer`, " &
                                                "IF(OS Like @MachineType, 'Windows Server', " &
                                                "IF(OS LIKE @MacOS,'Mac OS', " &
                                                "IF(OS LIKE @Linux, 'Linux', " &
                                                "'Windows Workstation'))) AS `MachineType`, cmp.installState, " &
                                                "IF(c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE), 'Online', 'Offline') as OnlineState " &
                                                "FROM Computers c " &
                                                "LEFT JOIN locations l ON (l.locationid = c.locationid) " &
                                                "LEFT JOIN clients cl ON (cl.clientid = c.clientid) " &
                                                "LEFT JOIN `plugin_ixrotix_gz_computers` cmp on (cmp.`computerId` = c.`computerid`) " &
                                                "JOIN `usersec` on (usersec.`computerid` = c.`computerid`) " &
                                                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                                "WHERE `users`.name = @UserName AND (c.OS LIKE @MachineOS OR c.OS LIKE @MacOS or c.OS like @Linux) " &
                                                "AND cmp.InstallState IN (1,2) AND cmp.endpointId IS NOT NULL")

            If ClientID > 0 Then
                sqlBuilder.Append(" AND c.`ClientID` = @ClientID")
            End If
            If LocationID > 0 Then
                sqlBuilder.Append(" AND c.`LocationID` = @LocationID")
            End If
            ' Reads the saved search's stored SQL, lowercases it, and aliases
            ' "computers.computerid," as `computer id`. It then wraps the result as a derived
            ' table that selects `Computer ID`, and MySQL matches column names case-insensitively.
            ' A stored "SELECT computers.ComputerID, ..." becomes "Select `Computer ID` FROM
            ' (select computers.computerid as `computer id`, ...) As tmpSearchTable".
            If SearchID > 0 Then
                Dim qpsSearch As New List(Of IQueryParameter)
                Dim qp_SensID As New QueryParameter("@SensID", SearchID)
                qpsSearch.Add(qp_SensID)
                Dim search_SQL As String = CStr(Database.getSQLValue(objHost, "SELECT CONCAT('Select `Computer ID` FROM (',REPLACE(lower(`SQL`), 'computers.computerid,', 'computers.computerid as `computer id`,'),') As tmpSearchTable') as SearchSQL FROM Sensorchecks where SensID = @SensID", qpsSearch))
                sqlBuilder.Append(" AND c.`ComputerID` IN (" + search_SQL + ")")
            End If

            ' Sorting by client, then location, then type and name keeps each client's machines
            ' together in the grid.
            sqlBuilder.Append(" ORDER BY cl.`Name` ASC, l.`Name` ASC, MachineType ASC, c.`Name` ASC")

            Dim sql = New ParameterizedQuery() With {.Query = sqlBuilder.ToString, .Parameters = qps}
            ' Tables(0) is bound directly. BestFitColumns then sizes the columns to the new data.
            GC_EndpointTasks.DataSource = objHost.ParameterizedQuery(sql).Tables(0)
            GV_EndpointTasks.BestFitColumns()

            sql = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filter IDs and link selections, but leaves SearchFolderID and every Loaded flag
    ''' as they were. With ClientID now 0, the worker hides the Locations group.
    ''' </summary>
    Private Sub clearFilters()
        ClientID = 0
        LocationID = 0
        SearchID = 0
        GroupID = 0

        NBG_Clients.SelectedLinkIndex = -1
        NBG_Locations.SelectedLinkIndex = -1
        NBG_Searches.SelectedLinkIndex = -1
        NBG_Groups.SelectedLinkIndex = -1

        NBG_Clients.Expanded = True

        If Not BW_LoadData.IsBusy Then
            BW_LoadData.RunWorkerAsync("LoadComputerList")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The visibility check is needed because the CreateScanTask branch may
    ''' already have closed the wait form.
    ''' </summary>
    Private Sub BW_LoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_LoadData.RunWorkerCompleted
        If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
    End Sub

    ''' <summary>
    ''' Runs on a background thread, and each branch is chosen by the string passed to
    ''' RunWorkerAsync. Anything that touches controls goes through Invoke, which waits, or
    ''' BeginInvoke, which only queues.
    ''' </summary>
    Private Sub BW_LoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_LoadData.DoWork
        Dim Argument As String = DirectCast(e.Argument, String)

        SSM.ShowWaitForm()

        Select Case Argument
            Case "LoadComputerList"
                ' BeginInvoke queues the grid load without waiting. The Invoke below blocks until
                ' the filter caption is updated.
                GC_EndpointTasks.BeginInvoke(New MethodInvoker(AddressOf LoadComputerList))

                NBC_Filter.Invoke(New MethodInvoker(AddressOf updateFilterState))

                ' Locations load once per client choice, and the flag is reset in
                ' item_LinkClicked. With no client, the Locations group is hidden. The groups
                ' belong to the UI thread, so they are changed through Invoke.
                If ClientID > 0 AndAlso Not LocationListloaded Then
                    NBC_Filter.Invoke(New MethodInvoker(Sub() NBG_Locations.SelectedLinkIndex = -1))

                    NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf loadLocationList))
                    NBC_Filter.Invoke(New MethodInvoker(Sub()
                                                            NBG_Locations.Visible = True
                                                            NBG_Locations.Expanded = True
                                                        End Sub))
                ElseIf ClientID = 0 Then

                    NBC_Filter.Invoke(New MethodInvoker(Sub() NBG_Locations.Visible = False))

                End If

            Case "LoadSearchList"
                ' Swaps the folder list for the search list, then queues the search list load.
                ' This runs only when a folder is chosen and its searches are not yet loaded.
                If SearchFolderID > 0 AndAlso Not SearchListLoaded Then
                    NBC_Filter.Invoke(New MethodInvoker(Sub()
                                                            NBG_SearchFolders.Visible = False
                                                            NBG_Searches.Visible = True
                                                        End Sub))
                    NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf loadSearchList))

                End If
            Case "CreateScanTask"
                SSM.SetWaitFormCaption("Please Wait")

                Dim list As New List(Of String)

                SSM.SetWaitFormCaption("Please Wait")
                SSM.SetWaitFormDescription("Creating Scan Task in BridaTix")

                ' selectedRows holds row handles captured when the dialog closed with OK. Each is
                ' mapped to its BridaTix ID here.
                For Each row As Integer In selectedRows
                    Dim value = GV_EndpointTasks.GetRowCellValue(row, "ComputerID")
                    list.Add(Functions._getGZComputerIDByCWAComputerID(objHost, CInt(value)))
                Next

                ' The scan type comes straight from the dialog's lookup EditValue. The targets are
                ' the converted IDs, in the order the rows were selected.
                Dim scan As New createScanTask_Params With {.type = scanType,
                                                      .targetIds = list.ToArray()}

                ' An empty task name is sent as Nothing rather than as an empty string.
                If scanName.length > 0 Then
                    scan.name = scanName
                Else
                    scan.name = Nothing
                End If

                Dim resp As bridatix_API_Response_createScanTask = BridaTix_API.createScanTask(_ACCESSURL, _APIKEY, scan)

                ' A response with a non-null error is a failure, and its details are shown. In
                ' both branches the wait form is closed first so it does not stay over the message
                ' box.
                If resp.error IsNot Nothing Then

                    SSM.CloseWaitForm()

                    Dim message As String = "An error occurred whilst creating the Scan Task in BridaTix" & vbCrLf & vbCrLf &
                        "Details: " & resp.error.data.details

                    ' Display mode 4 wraps the box in a CenteredMessageBoxForm on the parent form.
                    ' Other modes show a plain MsgBox.
                    Select Case display
                        Case 4
                            Using CMB As New CenteredMessageBoxForm(Me.ParentForm)
                                MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                            End Using
                        Case Else
                            MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                    End Select
                Else
                    SSM.CloseWaitForm()

                    Dim message As String = "Successfully created Scan Task in BridaTix"

                    Select Case display
                        Case 4
                            Using CMB As New CenteredMessageBoxForm(Me.ParentForm)
                                MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                            End Using
                        Case Else
                            MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                    End Select
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Builds the status caption from the active filter IDs, separating them with commas. For
    ''' example, ClientID 5 and SearchID 9 with captions A and B give " Client = A, Search = B". It
    ''' reads the selected-link captions, so it is called on the UI thread.
    ''' </summary>
    Public Sub updateFilterState()

        If Not hideFilter Then
            Dim displayString As New StringBuilder("")
            Dim hasFilters As Boolean = False

            If ClientID > 0 Then
                displayString.Append(" Client = " & NBG_Clients.SelectedLink.Caption)
                hasFilters = True
            End If
            If LocationID > 0 Then
                If hasFilters Then displayString.Append(",")
                displayString.Append(" Location = " & NBG_Locations.SelectedLink.Caption)
                hasFilters = True
            End If
            If SearchID > 0 Then
                If hasFilters Then displayString.Append(",")
                displayString.Append(" Search = " & NBG_Searches.SelectedLink.Caption)
                hasFilters = True
            End If
            If GroupID > 0 Then
                If hasFilters Then displayString.Append(",")
                displayString.Append(" Group = " & NBG_Groups.SelectedLink.Caption)
                hasFilters = True
            End If
            If hasFilters Then
                BSI_Filters.Caption = displayString.ToString()
            Else
                BSI_Filters.Caption = "No Filters Applied"
            End If
        End If


    End Sub
    ''' <summary>
    ''' The bold flag is not read. A link is bolded only when its tag is -2 or its caption starts
    ''' with "&lt;". Every item gets the same click handler.
    ''' </summary>
    Private Function AddNavBarItem(group As DevExpress.XtraNavBar.NavBarGroup, caption As String, itemTag As String, Optional bold As Boolean = False) As DevExpress.XtraNavBar.NavBarItemLink
        Dim item As New DevExpress.XtraNavBar.NavBarItem(caption)
        item.Tag = itemTag
        item.Hint = caption
        Dim link As DevExpress.XtraNavBar.NavBarItemLink = group.ItemLinks.Add(item)

        ' itemTag is a String, so comparing it with -2 converts it to a number. Both "-2" and a
        ' numeric ID compare correctly this way.
        If itemTag = -2 OrElse caption.StartsWith("<") Then
            item.Appearance.Font = New System.Drawing.Font(NBG_Clients.Appearance.Font, System.Drawing.FontStyle.Bold)
        End If
        AddHandler item.LinkClicked, New DevExpress.XtraNavBar.NavBarLinkEventHandler(AddressOf item_LinkClicked)
        Return link
    End Function

    ''' <summary>
    ''' Dispatches on the clicked link's group Tag. If the worker is busy, the ID is still changed
    ''' but no reload starts, so the grid keeps its previous rows until the next load.
    ''' </summary>
    Private Sub item_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs)
        Select Case e.Link.Group.Tag
            Case "Client"
                ' Clicking the client that is already selected does nothing. A new client clears
                ' LocationID and the location flag so its locations are queried again.
                If e.Link.Item.Tag <> ClientID Then
                    LocationID = 0
                    LocationListloaded = False
                    ClientID = e.Link.Item.Tag
                    If Not BW_LoadData.IsBusy Then
                        BW_LoadData.RunWorkerAsync("LoadComputerList")
                    End If
                End If
            Case "Location"
                If e.Link.Item.Tag = -2 Then
                    NBG_Clients.Expanded = True
                Else
                    LocationID = e.Link.Item.Tag
                    If Not BW_LoadData.IsBusy Then
                        BW_LoadData.RunWorkerAsync("LoadComputerList")
                    End If
                End If
            Case "SearchFolder"
                ' Tag 0 is "No Search". It clears the search filter and reloads the computers
                ' without opening the Searches group.
                If e.Link.Item.Tag = 0 Then
                    SearchID = e.Link.Item.Tag
                    If Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync("LoadComputerList")
                Else
                    ' Choosing a different folder clears SearchID and the search flag so the
                    ' worker rebuilds the list. Choosing the same folder only reopens the list.
                    If e.Link.Item.Tag <> SearchFolderID Then
                        SearchID = 0
                        SearchListLoaded = False
                        SearchFolderID = e.Link.Item.Tag
                        If Not BW_LoadData.IsBusy Then
                            BW_LoadData.RunWorkerAsync("LoadSearchList")
                        End If

                    End If
                    NBG_Searches.Visible = True
                    NBG_Searches.Expanded = True
                End If

            Case "Search"
                ' The back link swaps the groups back but keeps SearchID, so the current search
                ' filter stays applied.
                If e.Link.Item.Tag = -2 Then
                    NBG_SearchFolders.Visible = True
                    NBG_Searches.Visible = False

                    NBG_SearchFolders.Expanded = True
                Else
                    SearchID = e.Link.Item.Tag
                    If Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync("LoadComputerList")
                End If

        End Select
    End Sub

    Private Sub BBI_ClearFilters_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ClearFilters.ItemClick
        clearFilters()
    End Sub

    ''' <summary>
    ''' Requires at least one selected row. The scan dialog is shown modally, and the task is
    ''' created on the worker only when the dialog returns OK.
    ''' </summary>
    Public Sub TaskCreateScan(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            If GV_EndpointTasks.SelectedRowsCount = 0 Then
                Select Case display
                    Case 4
                        Using CMB As New CenteredMessageBoxForm(Me.ParentForm)
                            MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                        End Using
                    Case Else
                        MsgBox("You have not selected any computers(s)", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
                End Select
                Return
            End If

            ' A new dialog is created when none exists or the last one was disposed. Both branches
            ' below dispose it, so each call builds a fresh one.
            If IsNothing(F_SCAN) OrElse F_SCAN.IsDisposed Then
                F_SCAN = New frmCreateScanTask(objHost, _ACCESSURL, _APIKEY, 3)
            End If

            F_SCAN.ShowDialog()
            If F_SCAN.DialogResult = DialogResult.OK Then
                selectedRows.Clear()
                ' Negative handles are DevExpress group rows, so only data rows are kept.
                For i As Integer = 0 To GV_EndpointTasks.SelectedRowsCount - 1
                    If GV_EndpointTasks.GetSelectedRows()(i) >= 0 Then
                        selectedRows.Add(GV_EndpointTasks.GetSelectedRows()(i))
                    End If
                Next
                ' The dialog's choices are read before it is disposed. If the worker is busy, the
                ' task is not created and no message is shown.
                scanType = F_SCAN.LUE_scanType.EditValue : scanName = F_SCAN.TE_scanTaskName.EditValue
                If Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync("CreateScanTask")
                F_SCAN.Dispose()
            Else
                F_SCAN.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the focused row in light blue, ARGB 255,153,203,255. Every other row resets to
    ''' the default appearance.
    ''' </summary>
    Private Sub GV_DeploymentExclusions_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_EndpointTasks.RowStyle
        If e.RowHandle = GV_EndpointTasks.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(&HFF, &H99, &HCB, &HFF)
        Else
            e.Appearance.Reset()
        End If
    End Sub
    ''' <summary>
    ''' When the view has no rows, draws a hint centred both ways, because Alignment copies
    ''' LineAlignment's Center.
    ''' </summary>
    Private Sub GV_DeploymentExclusions_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_EndpointTasks.CustomDrawEmptyForeground
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim emptyText As String = "No Records Found; Try adjusting the filters."
            Dim textFormat As New StringFormat()
            textFormat.LineAlignment = StringAlignment.Center
            textFormat.Alignment = textFormat.LineAlignment
            e.Graphics.DrawString(emptyText, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(CSng(e.Bounds.X), CSng(e.Bounds.Y), CSng(e.Bounds.Width), CSng(e.Bounds.Height)), textFormat)
            textFormat.Dispose()
        End If
    End Sub

End Class
