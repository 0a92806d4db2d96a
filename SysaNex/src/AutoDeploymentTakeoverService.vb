' Pushes changed auto-deployment rows from the local deployment table to the client API, in pages
' of at most 100. PushAutoDeploymentInfo first asks the API for the last change time and location
' it holds, then selects local rows strictly after that point, then posts them. The steps must run
' in this order because the query is keyed on that point. An error in any step is caught and
' logged locally and through AppInsightsLogger, and nothing further is sent in that run.
Imports LabTech.Interfaces

Public Class AutoDeploymentTakeoverService

    Private WithEvents _objHost As IControlCenter

    Public Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Public Sub PushAutoDeploymentInfo()
        Try
            Dim latestAutoDeploymentInfo As LatestAutoDeploymentTakeoverDto = GetLatestAutoDeploymentInfo()

            Dim autoDeploymentsChanges As List(Of AutoDeploymentTakeoverDto) = GetAutoDeploymentChanges(latestAutoDeploymentInfo)

            SendAutoDeploymentsChanges(autoDeploymentsChanges)
        Catch ex As Exception
            LogEvent($"DEBUG-ALL: {ex}", False, Nothing)
            AppInsightsLogger.LogError(_objHost, $"PushAutoDeploymentInfo error: {ex}")
        End Try
    End Sub

    Public Function GetAutoDeploymentChanges(latestAutoDeploymentInfoTakeover As LatestAutoDeploymentTakeoverDto) As List(Of AutoDeploymentTakeoverDto)
        Dim autoDeployments As New List(Of AutoDeploymentTakeoverDto)
        LogEvent($"DEBUG-ALL: Fetch Auto Deployment Infos for takeover newer than: {latestAutoDeploymentInfoTakeover.LatestChangeTime}", False, Nothing)
        ' The timestamp is passed as a string formatted with the invariant culture's universal
        ' sortable pattern, so the text does not depend on the server's locale.
        Dim sqlParams As New List(Of IQueryParameter) From {
            New QueryParameter() With {.Name = "@latestAutoDeploymentTakeover",
                                       .Data = latestAutoDeploymentInfoTakeover.LatestChangeTime.
                                                    ToString(Globalization.CultureInfo.InvariantCulture.DateTimeFormat.
                                                    UniversalSortableDateTimePattern)},
            New QueryParameter() With {.Name = "@locationId", .Data = latestAutoDeploymentInfoTakeover.LocationId}
            }

        ' Keyset paging on (lastUpdated, LocationID): a row is taken if its time is later, or if
        ' the time is equal and its location is higher. Example: from the point (T, 5), row (T, 3)
        ' is skipped, while (T, 7) and any row after T are taken. Rows are sorted the same way, so
        ' a page ends at its highest pair.
        Dim QueryAutoDeployments As String = "SELECT * FROM plugin_ixrotix_gz_deployment gzd " &
                                      "WHERE gzd.lastUpdated > @latestAutoDeploymentTakeover " &
                                      "OR (gzd.lastUpdated = @latestAutoDeploymentTakeover AND gzd.locationID > @locationId) " &
                                      "ORDER BY gzd.lastUpdated, gzd.LocationID ASC LIMIT 100"
        Using dsData = Database.GetSQLDataSet(_objHost, QueryAutoDeployments, sqlParams)
            If dsData IsNot Nothing AndAlso dsData.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In dsData.Tables(0).Rows
                    autoDeployments.Add(New AutoDeploymentTakeoverDto() With {
                                        .ClientId = CStr(row("ClientId")),
                                        .LastUpdated = CDate(row("LastUpdated")),
                                        .LocationId = CStr(row("LocationId")),
                                        .Linux = CBool(row("Linux")),
                                        .MacOS = CBool(row("MacOS")),
                                        .Servers = CBool(row("Servers")),
                                        .Workstations = CBool(row("Workstations"))})
                Next
            End If
        End Using
        Return autoDeployments
    End Function


    Public Sub SendAutoDeploymentsChanges(autoDeploymentsChanges As List(Of AutoDeploymentTakeoverDto))
        ' An empty page sends nothing, so no empty POST is made.
        If autoDeploymentsChanges.Any Then
            LogEvent($"DEBUG-ALL: Send autodeployment takeover changes: {autoDeploymentsChanges.Count}", False, Nothing)
            ClientApiHttpClient.PostRequest(_objHost, "/api/deploymentinfos", autoDeploymentsChanges)
        End If
    End Sub

    Private Function GetLatestAutoDeploymentInfo() As LatestAutoDeploymentTakeoverDto
        LogEvent("DEBUG-ALL: Get latest auto deployment info", False, Nothing)
        Dim latestAutoDeploymentInfo = ClientApiHttpClient.GetRequest(Of LatestAutoDeploymentTakeoverDto)(_objHost, "/api/v2/deploymentinfos/latest", Nothing)
        ' When the API returns no point, the minimum date and Int32.MinValue make the query start
        ' from the oldest rows.
        If latestAutoDeploymentInfo Is Nothing Then
            latestAutoDeploymentInfo = New LatestAutoDeploymentTakeoverDto() With {
                    .LatestChangeTime = DateTime.MinValue,
                    .LocationId = Int32.MinValue}
        End If
        Return latestAutoDeploymentInfo
    End Function

End Class
