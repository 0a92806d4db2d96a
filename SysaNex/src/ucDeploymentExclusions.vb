Imports System.Text
Imports LabTech.Interfaces
Imports DevExpress.XtraGrid.Views.Grid
''' <summary>
''' Lists the computers the current user may see with their deployment exclusion, filtered by
''' client, location or saved search, and switches the exclusion of the selected rows on or off
''' from the host form's bar buttons.
''' </summary>
Public Class ucDeploymentExclusions
#Region "Properties"
    ''' <summary>
    ''' A filter ID of 0 means no filter on that field.
    ''' </summary>
    Property ClientID As Integer = 0
    ''' <summary>
    ''' Set by a click in the Location group and reset to 0 whenever a different client is picked,
    ''' so a location never outlives its client.
    ''' </summary>
    Property LocationID As Integer = 0
    ''' <summary>
    ''' Picks which folder's searches loadSearchList shows; it is not a filter in the computer query
    ''' itself, only SearchID is.
    ''' </summary>
    Property SearchFolderID As Integer = 0
    Property SearchID As Integer = 0
    Property GroupID As Integer = 0
    ''' <summary>
    ''' Set once in the constructor; every list loader and updateFilterState return at once while it
    ''' is True, so the filter pane is never filled.
    ''' </summary>
    Property hideFilter As Boolean = False
#End Region

    ''' <summary>
    ''' 1 and 2 hide grid columns; 4 shows message boxes through CenteredMessageBoxForm.
    ''' </summary>
    Dim display As Integer = 0
    ''' <summary>
    ''' These flags stop a list from being queried and rebuilt twice. The client and search folder
    ''' lists load once; the location flag is cleared when the client changes, and the search flag
    ''' when the folder changes.
    ''' </summary>
    Dim ClientListLoaded As Boolean = False
    Dim LocationListloaded As Boolean = False
    Dim SearchFolderListLoaded As Boolean = False
    Dim SearchListLoaded As Boolean = False
    ''' <summary>
    ''' Holds the host cast to IControlCenter6 because ParameterizedQuery is called on that
    ''' interface.
    ''' </summary>
    Private objHost As IControlCenter6
    ''' <summary>
    ''' Filled on the UI thread by StartExclusionChange before the worker starts, then read by
    ''' SetExclusion inside DoWork.
    ''' </summary>
    Private selectedComputerIds As New List(Of Integer)
    Private ReadOnly _computerExclusionsService As ComputerExclusionsService

    ''' <summary>
    ''' On a client or location screen (isClientScope) the filter pane is hidden: the screen sets
    ''' ClientID and LocationID itself.
    ''' </summary>
    Public Sub New(ByRef host As IControlCenter, isClientScope As Boolean, screenSource As Integer)
        InitializeComponent()
        ' CType throws InvalidCastException if the host does not implement IControlCenter6, so
        ' construction fails rather than leaving objHost unset.
        objHost = CType(host, IControlCenter6)
        ' The same screenSource value drives the column hiding below and the message box style in
        ' ShowMessage.
        display = screenSource
        _computerExclusionsService = New ComputerExclusionsService(objHost)

        ' Past 350 clients the filter pane is hidden, as on the other computer lists.
        hideFilter = isClientScope OrElse CInt(Database.getSQLValue(objHost, "SELECT COUNT(`ClientID`) FROM clients", Nothing)) > 350
        If hideFilter Then
            NBC_Filter.Visible = False
            BAR_FILTER.Visible = False
            BBI_ClearFilters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            BSI_Filters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        ' Case 1 hides the Client column and case 2 hides both Client and Location; any other
        ' value keeps every column visible.
        Select Case screenSource
            Case 1
                GV_DeploymentExclusions.Columns("Client").Visible = False
            Case 2
                GV_DeploymentExclusions.Columns("Location").Visible = False
                GV_DeploymentExclusions.Columns("Client").Visible = False
        End Select

        NBG_Clients.Expanded = True
    End Sub

    ''' <summary>
    ''' Wraps the host's parameterized query; with no parameters the ParamArray is an empty array,
    ''' so the list passed on is empty rather than Nothing.
    ''' </summary>
    Private Function Query(sql As String, ParamArray parameters As IQueryParameter()) As DataSet
        Return objHost.ParameterizedQuery(New ParameterizedQuery With {.Query = sql, .Parameters = parameters.ToList()})
    End Function

    Public Sub loadClientList()
        If hideFilter OrElse ClientListLoaded Then Return
        Try
            ' Only clients where the user has a usersec row with computerid 0 are listed, i.e.
            ' client-level rights, not rights to single computers.
            Dim clients = Query("SELECT c.ClientID, c.Name as `Client` FROM `Clients` c " &
                                "JOIN `usersec` on (usersec.`clientid` = c.`clientid` and usersec.computerid = 0) " &
                                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                "WHERE `users`.name = @UserName ORDER BY c.`name`", New QueryParameter("@UserName", objHost.GetUser(0).Name))
            ' "All Clients" goes first with tag 0, so selecting index 0 below means no client
            ' filter.
            AddNavBarItem(NBG_Clients, "All Clients", 0, True)
            For Each Row As DataRow In clients.Tables(0).Rows
                AddNavBarItem(NBG_Clients, Row("Client"), Row("ClientID"))
            Next
            NBG_Clients.SelectedLinkIndex = 0
            ClientListLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub loadLocationList()
        ' There is no location list for "All Clients" (ClientID 0), so nothing is loaded until a
        ' real client is picked.
        If hideFilter OrElse ClientID <= 0 Then Return
        Try
            ' Links are cleared first because each client gets its own list; without this, a
            ' second client's locations would be appended to the first's.
            NBG_Locations.ItemLinks.Clear()
            Dim locations = Query("SELECT l.locationid, l.name as `Location` FROM locations l " &
                                  "JOIN `usersec` on (usersec.`clientid` = l.`clientid` and usersec.computerid = 0) " &
                                  "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                  "WHERE `users`.name = @UserName AND l.clientid = @ClientID",
                                  New QueryParameter("@UserName", objHost.GetUser(0).Name), New QueryParameter("@ClientID", ClientID))
            ' The group is captioned with the selected client's name, so NBG_Clients must already
            ' have a selected link.
            NBG_Locations.Caption = NBG_Clients.SelectedLink.Caption
            AddNavBarItem(NBG_Locations, "All Locations", 0, True)
            For Each Row As DataRow In locations.Tables(0).Rows
                AddNavBarItem(NBG_Locations, Row("Location"), Row("locationid"))
            Next
            ' The back link is added last with tag -2, which item_LinkClicked handles by expanding
            ' the Clients group instead of filtering.
            AddNavBarItem(NBG_Locations, "< Back to Clients", "-2", True)
            NBG_Locations.SelectedLinkIndex = 0
            LocationListloaded = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub loadSearchFolderList()
        If hideFilter OrElse SearchFolderListLoaded Then Return
        Try
            ' Only folders that hold at least one sensorcheck with QueryType 4 are listed, so
            ' empty folders do not appear.
            Dim folders = Query("select sf.FolderID, sf.Name FROM SearchFolders SF " &
                                "WHERE FolderID IN (SELECT FolderID from sensorchecks where QueryType =4 Group by FolderID) order by SF.Name")
            ' Tag 0 here means "no search": item_LinkClicked clears SearchID and reloads instead
            ' of opening a folder.
            AddNavBarItem(NBG_SearchFolders, "No Search", 0, True)
            For Each Row As DataRow In folders.Tables(0).Rows
                AddNavBarItem(NBG_SearchFolders, Row("Name"), Row("FolderID"))
            Next
            NBG_SearchFolders.SelectedLinkIndex = 0
            SearchFolderListLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub loadSearchList()
        If hideFilter OrElse SearchListLoaded Then Return
        Try
            ' Cleared for the same reason as the location list: each folder has its own set of
            ' searches.
            NBG_Searches.ItemLinks.Clear()
            Dim searches = Query("SELECT SensID as `SearchID`, `Name` as Name FROM Sensorchecks s WHERE s.FolderID = @FolderID ORDER BY s.Name",
                                 New QueryParameter("@FolderID", SearchFolderID))
            NBG_Searches.Caption = NBG_SearchFolders.SelectedLink.Caption
            ' The back link is at index 0 and "No Search" at index 1, which is why index 1 is
            ' selected below.
            AddNavBarItem(NBG_Searches, "< Back to Search Folders", "-2", True)
            AddNavBarItem(NBG_Searches, "No Search", 0, True)
            For Each Row As DataRow In searches.Tables(0).Rows
                AddNavBarItem(NBG_Searches, Row("Name"), Row("SearchID"))
            Next
            NBG_Searches.SelectedLinkIndex = 1
            SearchListLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With endpoint management active the exclusions are the service's; otherwise they are the
    ''' excludeInstall flags of plugin_ixrotix_gz_computers that the install checks skip.
    ''' </summary>
    Public Sub LoadExcludeComputerList()
        Try
            ' MachineType is decided in order: an OS containing "Server" counts as Windows Server
            ' before the Mac and Linux checks run, and anything left over is a Windows
            ' Workstation. OnlineState is Online only when LastContact falls within the last 5
            ' minutes. Excluded starts empty and is filled in the loop below.
            Dim sqlBuilder As New StringBuilder("SELECT c.`ComputerID`, cl.`Name` as `Client`, l.`name` as `Location`, c.`Name` as `Computer`, " &
                                                "IF(OS Like @MachineType, 'Windows Server', IF(OS LIKE @MacOS,'Mac OS', IF(OS LIKE @Linux, 'Linux', 'Windows Workstation'))) AS `MachineType`, " &
                                                "IF(c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE), 'Online', 'Offline') as OnlineState, " &
                                                "IFNULL(cmp.`excludeInstall`, 0) AS excludeInstall, '' AS Excluded " &
                                                "FROM Computers c " &
                                                "LEFT JOIN locations l ON (l.locationid = c.locationid) " &
                                                "LEFT JOIN clients cl ON (cl.clientid = c.clientid) " &
                                                "LEFT JOIN `plugin_ixrotix_gz_computers` cmp on (cmp.`computerId` = c.`computerid`) " &
                                                "JOIN `usersec` on (usersec.`computerid` = c.`computerid`) " &
                                                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                                "WHERE `users`.name = @UserName AND (c.OS LIKE @MachineOS OR c.OS LIKE @MacOS or c.OS like @Linux)")
            ' All seven parameters are always passed to Query; @ClientID and @LocationID only take
            ' effect when these clauses are appended, i.e. for values above 0.
            If ClientID > 0 Then sqlBuilder.Append(" AND c.`ClientID` = @ClientID")
            If LocationID > 0 Then sqlBuilder.Append(" AND c.`LocationID` = @LocationID")
            If SearchID > 0 Then
                ' Reads the saved search's SQL, lowercases it, aliases computers.computerid as
                ' `computer id` and wraps it in a subselect, so its `Computer ID` column can feed
                ' the IN list appended next.
                Dim search_SQL As String = CStr(Database.getSQLValue(objHost, "SELECT CONCAT('Select `Computer ID` FROM (',REPLACE(lower(`SQL`), 'computers.computerid,', 'computers.computerid as `computer id`,'),') As tmpSearchTable') as SearchSQL FROM Sensorchecks where SensID = @SensID", New List(Of IQueryParameter) From {New QueryParameter("@SensID", SearchID)}))
                sqlBuilder.Append(" AND c.`ComputerID` IN (" + search_SQL + ")")
            End If
            sqlBuilder.Append(" ORDER BY cl.`Name` ASC, l.`Name` ASC, MachineType ASC, c.`Name` ASC")

            Dim computers = Query(sqlBuilder.ToString, New QueryParameter("@ClientID", ClientID), New QueryParameter("@LocationID", LocationID),
                                  New QueryParameter("@UserName", objHost.GetUser(0).Name), New QueryParameter("@MachineType", "%Server%"),
                                  New QueryParameter("@MachineOS", "%Windows%"), New QueryParameter("@MacOS", "%Mac%"), New QueryParameter("@Linux", "%Linux%")).Tables(0)

            ' Nothing here means endpoint management is inactive, and the loop below falls back to
            ' the excludeInstall column.
            Dim excludedEndpoints As IEnumerable(Of String) = Nothing
            If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
                excludedEndpoints = _computerExclusionsService.GetExcludedComputers().Select(Function(ec) ec.RmmEndpointId).ToList()
            End If
            For Each r As DataRow In computers.Rows
                ' With the service, the integer ComputerID is compared as text to RmmEndpointId,
                ' e.g. computer 42 is excluded only if the list holds "42"; otherwise
                ' excludeInstall must equal exactly 1.
                Dim excluded = If(excludedEndpoints Is Nothing, CInt(r("excludeInstall")) = 1, excludedEndpoints.Contains(CStr(r("ComputerID"))))
                r("Excluded") = If(excluded, "Yes", "No")
            Next

            ' Replacing the DataSource rebinds the grid, and BestFitColumns then sizes the columns
            ' to the new rows.
            GC_DeploymentExclusions.DataSource = computers
            GV_DeploymentExclusions.BestFitColumns()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub actionEnableExclude(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        StartExclusionChange("ExcludeOn")
    End Sub

    Public Sub ActionDisableExclude(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        StartExclusionChange("ExcludeOff")
    End Sub

    Private Sub StartExclusionChange(task As String)
        Try
            ' Negative row handles belong to group rows in a DevExpress grid and have no
            ' ComputerID, so they are dropped before the IDs are read.
            selectedComputerIds = GV_DeploymentExclusions.GetSelectedRows().Where(Function(h) h >= 0).
                Select(Function(h) CInt(GV_DeploymentExclusions.GetRowCellValue(h, "ComputerID"))).ToList()
            If selectedComputerIds.Count = 0 Then
                ShowMessage("You have not selected any computers(s)")
                Return
            End If
            ' While the worker is busy the click is silently ignored; the selection has still been
            ' stored in selectedComputerIds.
            If Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync(task)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' With display 4, the message box is shown while a CenteredMessageBoxForm tied to the parent
    ''' form exists, and the Using block disposes it straight after.
    ''' </summary>
    Private Sub ShowMessage(message As String)
        If display = 4 Then
            Using New CenteredMessageBoxForm(Me.ParentForm)
                MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
            End Using
        Else
            MsgBox(message, MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
        End If
    End Sub

    ''' <summary>
    ''' Each computer is switched the way its screen and the legacy-OS gatherer do it: through the
    ''' exclusions service (audited here) with endpoint management active, otherwise through
    ''' Functions.toggleExcludeInstallOn/Off, which audit themselves.
    ''' </summary>
    Private Sub SetExclusion(exclude As Boolean)
        ' The service takes every selected ID in a single call, and each computer is then audited
        ' one by one.
        If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
            Dim ids = selectedComputerIds.Select(Function(id) CStr(id)).ToList()
            If exclude Then _computerExclusionsService.CreateComputerExclusions(ids) Else _computerExclusionsService.DeleteComputerExclusions(ids)
            For Each id In selectedComputerIds
                ' The old value passed to the audit is taken as the opposite of the new one ("0"
                ' to "1" when excluding), not read from the computer.
                auditFunctions.AuditUpdateComputerExclude(objHost, objHost.GetComputer(id), If(exclude, "0", "1"), If(exclude, "1", "0"))
            Next
        Else
            For Each id In selectedComputerIds
                ' The wait form shows which computer is in progress, because this branch handles
                ' one computer per call.
                SSM.SetWaitFormDescription(If(exclude, "Excluding ", "Including ") & objHost.GetComputer(id).Name)
                If exclude Then Functions.toggleExcludeInstallOn(objHost, objHost.GetComputer(id)) Else Functions.toggleExcludeInstallOff(objHost, objHost.GetComputer(id))
            Next
        End If
    End Sub

    ''' <summary>
    ''' SearchFolderID and the loaded flags are left as they are, so the folder and client lists are
    ''' not queried again. With ClientID back at 0, the LoadComputerList task hides the Locations
    ''' group.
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
        If Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync("LoadComputerList")
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the UI thread, so the grid can be changed here directly.
    ''' </summary>
    Private Sub BW_LoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_LoadData.RunWorkerCompleted
        If SSM.IsSplashFormVisible Then SSM.CloseWaitForm()
        If e.Error IsNot Nothing Then
            ShowMessage(e.Error.Message)
        ElseIf CStr(e.Result).StartsWith("Exclude") Then
            GV_DeploymentExclusions.ClearSelection()
            LoadExcludeComputerList()
        End If
    End Sub

    Private Sub BW_LoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_LoadData.DoWork
        Dim Argument As String = DirectCast(e.Argument, String)
        ' The task name is returned as the result so RunWorkerCompleted can tell which task
        ' finished.
        e.Result = Argument
        SSM.ShowWaitForm()
        Select Case Argument
            Case "LoadComputerList"
                ' BeginInvoke queues the list load on the grid's UI thread and returns at once, so
                ' DoWork does not wait for the query.
                GC_DeploymentExclusions.BeginInvoke(New MethodInvoker(AddressOf LoadExcludeComputerList))
                updateFilterState()
                ' Because a new client clears LocationListloaded, the locations are loaded only on
                ' the first LoadComputerList after the client changes, not on each location click.
                If ClientID > 0 AndAlso Not LocationListloaded Then
                    NBG_Locations.SelectedLinkIndex = -1
                    NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf loadLocationList))
                    NBG_Locations.Visible = True
                    NBG_Locations.Expanded = True
                ElseIf ClientID = 0 Then
                    NBG_Locations.Visible = False
                End If
            Case "LoadSearchList"
                ' The folder group is swapped for the searches group only when a real folder is
                ' chosen and its searches are not loaded yet.
                If SearchFolderID > 0 AndAlso Not SearchListLoaded Then
                    NBG_SearchFolders.Visible = False
                    NBG_Searches.Visible = True
                    NBC_Filter.BeginInvoke(New MethodInvoker(AddressOf loadSearchList))
                End If
            Case "ExcludeOn", "ExcludeOff"
                SSM.SetWaitFormCaption("Please Wait")
                ' The argument string is mapped to a Boolean: "ExcludeOn" excludes and
                ' "ExcludeOff" includes.
                SetExclusion(Argument = "ExcludeOn")
        End Select
    End Sub

    ''' <summary>
    ''' Example: ClientID 5 and SearchID 3 with no location gives " Client = &lt;client&gt;, Search
    ''' = &lt;search&gt;": each part starts with a space and they are joined by commas.
    ''' </summary>
    Public Sub updateFilterState()
        If hideFilter Then Return
        Dim filters As New List(Of String)
        If ClientID > 0 Then filters.Add(" Client = " & NBG_Clients.SelectedLink.Caption)
        If LocationID > 0 Then filters.Add(" Location = " & NBG_Locations.SelectedLink.Caption)
        If SearchID > 0 Then filters.Add(" Search = " & NBG_Searches.SelectedLink.Caption)
        BSI_Filters.Caption = If(filters.Count > 0, String.Join(",", filters), "No Filters Applied")
    End Sub

    ''' <summary>
    ''' The tag is stored as a string, so numeric IDs such as Row("ClientID") are converted, and
    ''' item_LinkClicked reads it back with CInt.
    ''' </summary>
    Private Function AddNavBarItem(group As DevExpress.XtraNavBar.NavBarGroup, caption As String, itemTag As String, Optional bold As Boolean = False) As DevExpress.XtraNavBar.NavBarItemLink
        Dim item As New DevExpress.XtraNavBar.NavBarItem(caption) With {.Tag = itemTag, .Hint = caption}
        Dim link As DevExpress.XtraNavBar.NavBarItemLink = group.ItemLinks.Add(item)
        ' The bold font is built from the Clients group font for every group, so all bold entries
        ' look the same.
        If bold Then item.Appearance.Font = New Font(NBG_Clients.Appearance.Font, FontStyle.Bold)
        AddHandler item.LinkClicked, AddressOf item_LinkClicked
        Return link
    End Function

    ''' <summary>
    ''' Tag -2 is a back link; any other tag is the filter value of its group.
    ''' </summary>
    Private Sub item_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs)
        Dim tag = CInt(e.Link.Item.Tag)
        Dim task As String = Nothing
        ' The clicked link's group Tag decides which filter the tag value sets.
        Select Case CStr(e.Link.Group.Tag)
            Case "Client"
                ' Clicking the client that is already selected does nothing; a different client
                ' resets the location and forces its list to reload.
                If tag <> ClientID Then
                    LocationID = 0
                    LocationListloaded = False
                    ClientID = tag
                    task = "LoadComputerList"
                End If
            Case "Location"
                If tag = -2 Then
                    NBG_Clients.Expanded = True
                Else
                    LocationID = tag
                    task = "LoadComputerList"
                End If
            Case "SearchFolder"
                If tag = 0 Then
                    SearchID = 0
                    task = "LoadComputerList"
                ElseIf tag <> SearchFolderID Then
                    SearchID = 0
                    SearchListLoaded = False
                    SearchFolderID = tag
                    task = "LoadSearchList"
                End If
            Case "Search"
                If tag = -2 Then
                    NBG_SearchFolders.Visible = True
                    NBG_Searches.Visible = False
                    NBG_SearchFolders.Expanded = True
                Else
                    SearchID = tag
                    task = "LoadComputerList"
                End If
        End Select
        ' Back links and repeated clicks leave task as Nothing, so no work starts; a click during
        ' a busy worker is dropped.
        If task IsNot Nothing AndAlso Not BW_LoadData.IsBusy Then BW_LoadData.RunWorkerAsync(task)
    End Sub

    Private Sub BBI_ClearFilters_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_ClearFilters.ItemClick
        clearFilters()
    End Sub

    Private Sub GV_DeploymentExclusions_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_DeploymentExclusions.RowStyle
        ' Only the focused row gets the fixed back colour; Reset on every other row removes colour
        ' left from an earlier focus.
        If e.RowHandle = GV_DeploymentExclusions.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(&HFF, &H99, &HCB, &HFF)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_DeploymentExclusions_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_DeploymentExclusions.CustomDrawEmptyForeground
        ' The hint is drawn only when no rows are shown, whether because the query returned none
        ' or because of the grid's own filter.
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim textFormat As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            e.Graphics.DrawString("No Records Found; Try adjusting the filters.", e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), textFormat)
            textFormat.Dispose()
        End If
    End Sub

End Class
