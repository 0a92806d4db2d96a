Imports LabTech.Interfaces

''' <summary>
''' Fills the Auto-deployment grid: one row per location the user may see, with the stored
''' deployment flags, the mapped company and the location's current package.
''' </summary>
Public Class AutoDeploymentService
    Private ReadOnly _packagesService As PackagesService

    Public Sub New(packagesService As PackagesService)
        _packagesService = packagesService
    End Sub

    ''' <summary>
    ''' table must have the columns ClientID, LocationID, BDCustomerID, Name, Location,
    ''' Workstations, Servers, MacOS, Linux, PackageID; parameters holds @UserName. With endpoint
    ''' management active the flags and company are those the client API keeps (saved there too).
    ''' </summary>
    Public Sub LoadAutoDeployment(objHost As IControlCenter, table As DataTable, parameters As List(Of IQueryParameter))
        Dim sql = "SELECT DISTINCT c.ClientID, l.LocationID, c.Name, l.Name AS Location, " &
                  "IFNULL(d.Workstations,0) AS Workstations, IFNULL(d.Servers,0) AS Servers, IFNULL(d.MacOS,0) AS MacOS, IFNULL(d.Linux,0) AS Linux " &
                  "FROM `clients` c JOIN `locations` l ON (l.ClientID = c.ClientID) " &
                  "LEFT JOIN `plugin_ixrotix_gz_deployment` d ON (d.ClientID = c.ClientID AND d.LocationID = l.LocationID) " &
                  "JOIN `usersec` ON (usersec.ClientID = c.ClientID AND usersec.ComputerID = 0) " &
                  "JOIN `users` ON (users.UserID = usersec.UserID) " &
                  "WHERE users.Name = @UserName ORDER BY c.Name, l.Name"
        Dim onScreen As List(Of AutoDeploymentForScreenDto) = Nothing
        If IntegrationStatusService.IsEndpointManagementRegistrationActive(objHost) Then
            onScreen = ClientApiHttpClient.GetRequest(Of List(Of AutoDeploymentForScreenDto))(objHost, Paths.AutoDeploymentInfos, Nothing)
        End If
        Dim companies As New Dictionary(Of Integer, String)
        For Each row As DataRow In Database.GetSQLDataSet(objHost, sql, parameters).Tables(0).Rows
            Dim clientId = CInt(row("ClientID"))
            Dim kept = onScreen?.FirstOrDefault(Function(d) d.LocationId = CStr(row("LocationID")))
            If kept IsNot Nothing Then
                companies(clientId) = kept.GzCompanyId
                row("Workstations") = If(kept.Workstations, 1, 0)
                row("Servers") = If(kept.Servers, 1, 0)
                row("MacOS") = If(kept.MacOS, 1, 0)
                row("Linux") = If(kept.Linux, 1, 0)
            End If
            If Not companies.ContainsKey(clientId) Then companies(clientId) = Functions._getGZCompanyIDByCWAClientID(objHost, clientId)
            Dim packageId As String = Nothing
            Try
                packageId = _packagesService.GetCurrentPackageId(CStr(clientId), CStr(row("LocationID")))
            Catch ex As Exception
                LogEvent($"DEBUG: No package for location {row("LocationID")}: {ex.Message}", False, Nothing)
            End Try
            table.Rows.Add(clientId, CInt(row("LocationID")), companies(clientId), row("Name"), row("Location"),
                           CInt(row("Workstations")), CInt(row("Servers")), CInt(row("MacOS")), CInt(row("Linux")), packageId)
        Next
    End Sub
End Class
