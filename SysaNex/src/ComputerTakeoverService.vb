' Pushes install-state changes from the plugin's computers table to the cloud service, starting
' after the cursor the API reports for the last change it holds. The cursor is a (lastModified,
' computerId) pair. Each call reads at most 100 rows that sort after it and sends them with a PUT,
' which lets the next cursor move past them. Any exception during a run is logged and not
' rethrown.
Imports LabTech.Interfaces

Public Class ComputerTakeoverService
    Private Property _objHost As IControlCenter

    Public Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Public Sub PushComputersInfo()
        Try
            AppInsightsLogger.LogInfo(_objHost, "START PushComputersInfo")

            Dim latestComputerTakeover As LatestComputerTakeoverDto = GetLatestComputerTakeover()
            ' Only one batch is handled per call, so more than 100 pending changes take several
            ' calls.
            Dim computerChanges As List(Of ComputerTakeoverDto) = FetchComputerChanges(latestComputerTakeover)
            SendComputerChanges(computerChanges)

            AppInsightsLogger.LogInfo(_objHost, "END PushComputersInfo")
        Catch ex As Exception
            LogEvent($"DEBUG-ALL: {ex}", False, Nothing)
            AppInsightsLogger.LogError(_objHost, $"PushComputersInfo {ex}")
        End Try
    End Sub

    Private Function FetchComputerChanges(latestComputerTakeover As LatestComputerTakeoverDto) As List(Of ComputerTakeoverDto)
        Dim updatedComputers As New List(Of ComputerTakeoverDto)

        LogEvent($"DEBUG-ALL: Fetch Computer Changes for takeover newer than: {latestComputerTakeover.LatestChangeTime}", False, Nothing)

        ' The cursor time goes in as a string in the invariant universal sortable pattern, and the
        ' cursor computer id breaks ties on equal timestamps.
        Dim queryParams As New List(Of IQueryParameter) From
        {
            New QueryParameter() With {
                .Name = "@latestComputerTakeover",
                .Data = latestComputerTakeover.LatestChangeTime.ToString(Globalization.CultureInfo.InvariantCulture.DateTimeFormat.UniversalSortableDateTimePattern)
            },
            New QueryParameter() With {
                .Name = "@computerId",
                .Data = latestComputerTakeover.ComputerId
            }
        }

        ' Reads the page that follows the cursor in (lastModified, computerId) order. For example,
        ' with cursor (10:00:00, 42) the query returns rows at 10:00:00 with id 43 or higher, plus
        ' any later rows, so equal timestamps split across two pages are neither skipped nor
        ' repeated.
        Dim sqlQuery = "SELECT gzc.computerId as ComputerId, gzc.hardwareId as BridaTixHardwareId, gzc.endpointId as BridaTixEndpointId, c.ClientID as ClientId, c.LocationID as LocationId, gzc.excludeInstall as IsExcluded, gzc.installState as InstallState, gzc.lastModified as LastUpdated FROM plugin_ixrotix_gz_computers gzc INNER JOIN computers c on c.ComputerID = gzc.computerId WHERE gzc.lastModified > @latestComputerTakeover OR (gzc.lastModified = @latestComputerTakeover AND gzc.computerId > @computerId) ORDER BY gzc.lastModified, gzc.computerId ASC LIMIT 100"
        Using computerChanges As DataSet = getSQLDataSet(_objHost, sqlQuery, queryParams)
            If computerChanges IsNot Nothing AndAlso computerChanges.Tables(0).Rows.Count > 0 Then

                For Each computerChange As DataRow In computerChanges.Tables(0).Rows
                    ' The nullable columns become Nothing, while ComputerId, InstallState,
                    ' LastUpdated and IsExcluded are copied as read.
                    updatedComputers.Add(New ComputerTakeoverDto() With {
                        .ComputerId = computerChange("ComputerId"),
                        .ClientId = If(IsDBNull(computerChange("ClientId")), Nothing, computerChange("ClientId")),
                        .LocationId = If(IsDBNull(computerChange("LocationId")), Nothing, computerChange("LocationId")),
                        .BridaTixEndpointId = If(IsDBNull(computerChange("BridaTixEndpointId")), Nothing, computerChange("BridaTixEndpointId")),
                        .BridaTixHardwareId = If(IsDBNull(computerChange("BridaTixHardwareId")), Nothing, computerChange("BridaTixHardwareId")),
                        .InstallState = computerChange("InstallState"),
                        .LastUpdated = computerChange("LastUpdated"),
                        .IsExcluded = computerChange("IsExcluded")
                    })
                Next
            End If
        End Using

        Return updatedComputers
    End Function

    Private Sub SendComputerChanges(computerChanges As List(Of ComputerTakeoverDto))
        ' An empty batch sends no request.
        If computerChanges.Any() Then
            LogEvent($"DEBUG-ALL: Send computer takeover changes: {computerChanges.Count}", False, Nothing)

            ClientApiHttpClient.PutRequest(Of ComputerChangesDto)(_objHost, "/api/endpoints/takeover", computerChanges)
        End If
    End Sub

    Private Function GetLatestComputerTakeover() As LatestComputerTakeoverDto
        LogEvent("DEBUG-ALL: Get latest computer takeover", False, Nothing)


        Dim latestComputerTakeover As LatestComputerTakeoverDto = ClientApiHttpClient.GetRequest(Of LatestComputerTakeoverDto)(_objHost, "/api/v2/endpoints/takeover", Nothing)

        ' With no cursor from the API, the smallest date and integer are used so every row
        ' qualifies.
        If latestComputerTakeover Is Nothing Then
            latestComputerTakeover = New LatestComputerTakeoverDto() With {
                .LatestChangeTime = Date.MinValue,
                .ComputerId = Integer.MinValue
            }
        End If

        Return latestComputerTakeover
    End Function
End Class
