' Lists the computers the current user may see, limited to Windows, Mac and optionally Linux
' operating systems and optionally to one client, one location or one saved search, and returns
' them as a DataSet. The query leaves InstallState, Installed and SyncType as placeholder columns;
' each row is then filtered against computer exclusions, client associations and inventory
' removals fetched from the client API, and the surviving rows get those columns filled in. The
' result is a schema clone of the query output holding only the rows that passed.
Imports System.Text
Imports LabTech

Public Class ComputerInfoService

    Private Property _objHost As Interfaces.IControlCenter6
    Private ReadOnly _computerExclusionsService As ComputerExclusionsService

    Public Sub New(objHost As Interfaces.IControlCenter6)
        _objHost = objHost
        ' The exclusions service shares this host, so its lookups use the same user and API
        ' connection.
        _computerExclusionsService = New ComputerExclusionsService(objHost)
    End Sub
    Public Function GetComputersInfo(clientID As Integer, locationID As Integer, searchID As Integer, ByVal enableLinux As Boolean) As DataSet

        Dim clntID As Integer = clientID
        Dim ui = CType(_objHost, Interfaces.IControlCenter).GetUser(0)
        Dim [paramArray] As New List(Of Interfaces.IQueryParameter)
        Dim clntIdParam = New Interfaces.QueryParameter("@ClientID", clntID)
        Dim lctnIdParam = New Interfaces.QueryParameter("@LocationID", locationID)
        Dim usrNmParam = New Interfaces.QueryParameter("@UserName", ui.Name)
        ' These are LIKE patterns matched anywhere in the OS text, e.g. "%Server%" matches any OS
        ' string containing "Server".
        Dim srvrTypeParam = New Interfaces.QueryParameter("@MachineType", "%Server%")
        Dim osTypeParam = New Interfaces.QueryParameter("@MachineOS", "%Windows%")
        Dim macOsTypeParam = New Interfaces.QueryParameter("@MacOS", "%Mac%")

        [paramArray].Add(clntIdParam)
        [paramArray].Add(lctnIdParam)
        [paramArray].Add(usrNmParam)
        [paramArray].Add(srvrTypeParam)
        [paramArray].Add(osTypeParam)
        [paramArray].Add(macOsTypeParam)

        ' The @Linux parameter is only added when enableLinux is true.
        If enableLinux Then
            Dim LinuxType = New Interfaces.QueryParameter("@Linux", "%Linux%")
            [paramArray].Add(LinuxType)
        End If

        ' MachineType tests Server first, then Mac, then Linux, and anything else is 'Windows
        ' Workstation'; OnlineState is 'Online' only when LastContact is within the last 5
        ' minutes.
        Dim sb As New StringBuilder("SELECT c.`ComputerID`, cl.`Name` as `Client`, cl.`ClientID`, l.`name` as `Location`, l.LocationID, " &
                                "c.`Name` as `Computer`, " &
                                "IF(OS Like @MachineType, 'Windows Server', IF(OS LIKE @MacOS,'Mac OS', IF(OS LIKE @Linux, 'Linux', 'Windows Workstation'))) AS `MachineType`, " &
                                "c.OS, 0 AS excludeInstall, 0 as InstallState, '' as Installed, IF(c.`LastContact` > DATE_SUB(NOW(), INTERVAL 5 MINUTE), 'Online', 'Offline') as OnlineState, '' as SyncType " &
                                "FROM Computers c " &
                                "LEFT JOIN locations l ON (l.locationid = c.locationid) " &
                                "LEFT JOIN clients cl ON (cl.clientid = c.clientid) " &
                                "JOIN `usersec` on (usersec.`computerid` = c.`computerid`) " &
                                "JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                                "WHERE `users`.name = @UserName " &
                                "AND (c.OS LIKE @MachineOS OR c.OS LIKE @MacOS or c.OS like @Linux) ")

        ' A client or location id of 0 or less adds no filter for that level.
        If clntID > 0 Then sb.Append(" AND c.`ClientID` = @ClientID")
        If locationID > 0 Then sb.Append(" AND c.`LocationID` = @LocationID")
        If searchID > 0 Then
            Dim paramArray2 As New List(Of Interfaces.IQueryParameter)
            Dim savdSrchParam = New Interfaces.QueryParameter("@SensID", searchID)
            paramArray2.Add(savdSrchParam)
            ' The saved search SQL is read from Sensorchecks, lowercased, its
            ' "computers.computerid," column aliased to `computer id`, and wrapped as a subquery;
            ' e.g. "select computers.computerid, computers.name from computers" becomes "Select
            ' `Computer ID` FROM (select computers.computerid as `computer id`, computers.name
            ' from computers) As tmpSearchTable". The result is appended to the query text.
            Dim savdSrchQry As String = Database.getSQLValue(_objHost, "SELECT CONCAT('Select `Computer ID` FROM (',REPLACE(lower(`SQL`), 'computers.computerid,', 'computers.computerid as `computer id`,'),') As tmpSearchTable') as SearchSQL FROM Sensorchecks where SensID = @SensID", paramArray2)
            sb.Append(" AND c.`ComputerID` IN (" & savdSrchQry & ")")
        End If
        ' Sorted by client, location, machine type and computer name, and rows keep this order
        ' when imported into the result.
        sb.Append(" ORDER BY cl.`Name` ASC, l.`Name` ASC, MachineType ASC, c.`Name` ASC")
        Dim qry1 As New Interfaces.ParameterizedQuery With {
                .Query = sb.ToString(),
                .Parameters = [paramArray]
            }

        Dim computerInfoDs As DataSet = CType(_objHost, Interfaces.IDatabaseAccess).ParameterizedQuery(qry1)
        ' Clone copies the tables and columns without rows, so only rows imported below appear in
        ' the result.
        Dim res As DataSet = computerInfoDs.Clone()

        ' All API data is fetched once before the loop and reused for every row.
        Dim computersInstallStates = ClientApiHttpClient.GetRequest(Of IEnumerable(Of ComputerInstallStateDto))(_objHost, "/api/computers/installstates", Nothing)
        Dim clientAssociations = ClientApiHttpClient.GetRequest(Of List(Of CompanyAssociationDto))(_objHost, "/api/clientassociations", Nothing)
        Dim clientAssociationsRmmIds = clientAssociations.Select(Function(ca) ca.RmmCompanyId)
        Dim excludedComputerEndpoints = _computerExclusionsService.GetExcludedComputers().Select(Function(ec) ec.RmmEndpointId)
        Dim inventoryEvents = ClientApiHttpClient.GetRequest(Of List(Of InventoryEventDto))(_objHost, "/api/inventory/events", Nothing)
        ' Company removals are compared with ClientID and group removals with LocationID.
        Dim companyInventoryItemsRemovals = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Company).Select(Function(ie) ie.RmmItemId)
        Dim groupInventoryItemsRemovals = inventoryEvents.Where(Function(ie) ie.EntityType = InventoryEntityType.Group).Select(Function(ie) ie.RmmItemId)

        For Each r As DataRow In computerInfoDs.Tables(0).Rows
            ' Computers in the exclusions list are dropped entirely.
            If Not excludedComputerEndpoints.Contains(CStr(r.Item("ComputerID"))) Then
                ' Without a client filter, each row is matched to the association for its own
                ' client, and both company and group removals apply.
                If clntID <= 0 Then
                    Dim associationToClient = clientAssociations.SingleOrDefault(Function(ca) ca.RmmCompanyId = r.Item("ClientID"))
                    If clientAssociationsRmmIds.Contains(CStr(r.Item("ClientID"))) AndAlso Not companyInventoryItemsRemovals.Contains(CStr(r.Item("ClientID"))) AndAlso Not groupInventoryItemsRemovals.Contains(CStr(r.Item("LocationID"))) AndAlso associationToClient IsNot Nothing Then
                        ' Any sync mode other than Policy is shown as "Package".
                        r.Item("SyncType") = If(associationToClient.FeaturesSyncMode = FeaturesSyncMode.Policy, "Policy", "Package")
                    Else
                        Continue For
                    End If
                Else
                    ' With a client filter, every row is matched against the association for
                    ' clntID, and only company removals are checked here, not group removals.
                    Dim associationToClient = clientAssociations.SingleOrDefault(Function(ca As CompanyAssociationDto) ca.RmmCompanyId = clntID)
                    If associationToClient IsNot Nothing AndAlso Not companyInventoryItemsRemovals.Contains(CStr(r.Item("ClientID"))) Then
                        r.Item("SyncType") = If(associationToClient.FeaturesSyncMode = FeaturesSyncMode.Policy, "Policy", "Package")
                    Else
                        ' Rows without an association, or whose client was removed, are skipped
                        ' and never imported.
                        Continue For
                    End If
                End If

                ' A computer with no install state from the API counts as NotInstalled.
                Dim computersInstallState = computersInstallStates.SingleOrDefault(Function(cis) cis.ComputerId = r.Item("ComputerID"))
                If computersInstallState Is Nothing Then
                    r.Item("InstallState") = InstallState.NotInstalled
                Else
                    r.Item("InstallState") = computersInstallState.InstallState
                End If
                ' The display text is built from the same lookup result, which can be Nothing.
                r.Item("Installed") = GetComputerInstallStateDisplayText(computersInstallState)

                ' ImportRow copies the row with the values set above into the cloned table.
                res.Tables(0).ImportRow(r)
            End If
        Next

        Return res
    End Function
End Class
