' Runs the incremental computer sync against the cloud service. It first reads a sync status from
' the API, which can stop the run or clear the local snapshot before anything is sent. It then
' repeatedly builds a batch of at most 100 added, changed and deleted computers by diffing the
' computers table against the last-seen table. Each batch is posted and then written back into
' that table, so the next query no longer returns it. The loop ends on the first empty batch or
' once five minutes have passed. Because sending comes before saving, a post that throws leaves
' the snapshot unchanged, and the same changes are found again on the next run.
Imports System.Threading
Imports LabTech.Interfaces
Imports System.Web.Script.Serialization

''' <summary>
''' Keeps the cloud service's computer list in step with the local computers table, using
''' plugin_ixrotix_gz_last_seen_computers as the record of what has already been sent.
''' </summary>
Public Class ComputerService
    ''' <summary>
    ''' Host used both for the SQL helpers and for the HTTP client calls.
    ''' </summary>
    Private Property _objHost As LabTech.Interfaces.IControlCenter

    Sub New(objHost As IControlCenter)
        _objHost = objHost
    End Sub

    Sub EnsureComputersAreUpToDate()
        Try
            LogEvent("DEBUG-ALL: Start EnsureComputersAreUpToDate", False, Nothing)
            AppInsightsLogger.LogInfo(_objHost, "START EnsureComputersAreUpToDate")

            ' The token only serves as a timer. The loop checks IsCancellationRequested between
            ' batches, so a batch already started still runs to the end and a run can exceed five
            ' minutes by up to one batch.
            Dim tokenSource As New CancellationTokenSource(TimeSpan.FromMinutes(5))

            Dim computerSyncStatus As SyncComputerStatusDto = ClientApiHttpClient.GetRequest(Of SyncComputerStatusDto)(_objHost, "/api/computers/status", Nothing)
            ' A missing status response counts as neither stop nor reset, so the sync proceeds
            ' normally.
            Dim resetComputerSync As Boolean = computerSyncStatus IsNot Nothing AndAlso computerSyncStatus.ResetComputerSync
            Dim stopComputerSync As Boolean = computerSyncStatus IsNot Nothing AndAlso computerSyncStatus.StopComputerSync

            LogEvent($"DEBUG-ALL: Sync computer status: {New JavaScriptSerializer().Serialize(computerSyncStatus)}", False, Nothing)

            ' Stop is checked before reset, so when both flags are set nothing is deleted.
            If stopComputerSync Then
                LogEvent("DEBUG: Sync computer is stopped", False, Nothing)
                Exit Sub
            End If

            If resetComputerSync Then
                ' Emptying the snapshot makes every computer count as added in the batches that
                ' follow.
                Me.ResetComputerSync()
            End If

            ' Each iteration saves what it sent, so the next fetch returns the following rows
            ' instead of the same ones.
            While Not tokenSource.IsCancellationRequested
                Dim computerChanges As ComputerChangesDto = FetchComputerChangesBatch()

                If HasChanged(computerChanges) Then
                    SendComputerChanges(computerChanges)
                    SaveLastSeenComputers(computerChanges)
                Else
                    Exit While
                End If
            End While

            LogEvent("DEBUG-ALL: End EnsureComputersAreUpToDate", False, Nothing)
            AppInsightsLogger.LogInfo(_objHost, "FINISH EnsureComputersAreUpToDate")
        Catch ex As Exception
            LogEvent($"DEBUG: {ex.Message}", False, Nothing)
            AppInsightsLogger.LogError(_objHost, $"EnsureComputersAreUpToDate error: {ex}")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the whole snapshot and then sends a PUT with False to clear the reset flag. An
    ''' exception from either step reaches the catch in EnsureComputersAreUpToDate, which skips the
    ''' sync loop for this run.
    ''' </summary>
    Private Sub ResetComputerSync()
        LogEvent("DEBUG: Resetting computer sync", False, Nothing)
        ' delete all saved computers
        setSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_computers`", Nothing)
        ' set reset sync to false
        ClientApiHttpClient.PutRequest(Of Boolean)(_objHost, "/api/computers/status", False)
    End Sub

    ''' <summary>
    ''' Fills one batch of up to 100 entries, taking added computers first, then updated ones, then
    ''' removed ones. Each query's LIMIT is whatever the earlier queries left over. For example,
    ''' with 70 new and 50 changed computers, this batch holds 70 added, 30 updated and no removals
    ''' (LIMIT 0); the remaining 20 updates and any removals come in later batches.
    ''' </summary>
    Private Function FetchComputerChangesBatch() As ComputerChangesDto
        Dim computerChanges = New ComputerChangesDto
        Dim remainingBatchSize = 100
        Dim sqlQuery

        ' store newly added computers
        sqlQuery = $"SELECT c.computerid, c.name, c.clientid, c.locationid, IF((LOCATE('microsoft', cos.`name`) > 0),IF(`64bit` = 1, 'Win64', 'Win32'),IF((LOCATE('mac',cos.`name`) > 0),'MacOS','Linux')) AS `ostype`,IF((LOCATE('Server',cos.`name`) > 0),1,0) AS `isServer` FROM computers c INNER JOIN `inv_operatingsystem` cos on c.ComputerID = cos.ComputerID LEFT JOIN `plugin_ixrotix_gz_last_seen_computers` lsc on (lsc.`computerId` = c.`computerid`) WHERE lsc.`computerId` IS NULL LIMIT {remainingBatchSize}"
        ' A computer counts as new when it has no last-seen row. ostype is Win64 or Win32 (by the
        ' 64bit column) when the OS name contains 'microsoft', MacOS when it contains 'mac', and
        ' Linux otherwise. isServer is 1 when the name contains 'Server'. Because of the inner
        ' join, a computer with no inv_operatingsystem row is not returned.
        Using ds As DataSet = GetSQLDataSet(_objHost, sqlQuery, Nothing)
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    computerChanges.Added.Add(New ComputerDto() With {.ComputerId = CType(row("computerid"), String), .Name = CType(row("name"), String), .ClientId = CType(row("clientid"), String), .LocationId = CType(row("locationid"), String), .OSType = CType(row("ostype"), String), .IsServer = CType(row("isServer"), Boolean)})
                Next
            End If
        End Using

        ' store updated computers
        remainingBatchSize -= computerChanges.Added.Count
        ' A computer counts as updated only when its name, clientid or locationid differs from the
        ' saved row. ostype is sent and saved but takes no part in the comparison.
        sqlQuery = $"SELECT c.computerid, c.name, c.clientid, c.locationid, IF((LOCATE('microsoft', cos.`name`) > 0),IF(`64bit` = 1, 'Win64', 'Win32'),IF((LOCATE('mac',cos.`name`) > 0),'MacOS','Linux')) AS `ostype`,IF((LOCATE('Server',cos.`name`) > 0),1,0) AS `isServer` FROM computers c INNER JOIN `inv_operatingsystem` cos on c.ComputerID = cos.ComputerID INNER JOIN `plugin_ixrotix_gz_last_seen_computers` lsc on (lsc.`computerId` = c.`computerid`) WHERE c.name <> lsc.name OR c.clientid <> lsc.clientid OR c.locationid <> lsc.locationid LIMIT {remainingBatchSize}"
        Using ds As DataSet = GetSQLDataSet(_objHost, sqlQuery, Nothing)
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    computerChanges.Updated.Add(New ComputerDto() With {.ComputerId = CType(row("computerid"), String), .Name = CType(row("name"), String), .ClientId = CType(row("clientid"), String), .LocationId = CType(row("locationid"), String), .OSType = CType(row("ostype"), String), .IsServer = CType(row("isServer"), Boolean)})
                Next
            End If
        End Using

        ' set removed computers
        remainingBatchSize -= computerChanges.Updated.Count
        ' Removed computers are last-seen rows whose computer no longer exists in computers; only
        ' their ids are sent.
        sqlQuery = $"SELECT lsc.computerid FROM `plugin_ixrotix_gz_last_seen_computers` lsc LEFT JOIN computers c on (lsc.`computerId` = c.`computerid`) WHERE c.`computerId` IS NULL LIMIT {remainingBatchSize}"
        Using ds As DataSet = GetSQLDataSet(_objHost, sqlQuery, Nothing)
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    computerChanges.RemovedComputerIds.Add(CType(row("computerid"), String))
                Next
            End If
        End Using

        LogEvent($"DEBUG: fetched computers", False, Nothing)
        Return computerChanges
    End Function

    Private Function HasChanged(computerChanges As ComputerChangesDto) As Boolean
        Return computerChanges.Added.Count > 0 Or computerChanges.Updated.Count > 0 Or computerChanges.RemovedComputerIds.Count > 0
    End Function

    Private Sub SendComputerChanges(computerChanges As ComputerChangesDto)
        LogEvent($"DEBUG-ALL: Send computer Changes: Added: {computerChanges.Added.Count}, Updated: {computerChanges.Updated.Count}, Removed: {computerChanges.RemovedComputerIds.Count}", False, Nothing)
        ' All three lists travel to the API in a single request.
        ClientApiHttpClient.PostRequest(Of ComputerChangesDto)(_objHost, "/api/computers", computerChanges)
    End Sub

    ''' <summary>
    ''' Mirrors the batch just sent into the snapshot: inserts added rows, updates changed ones and
    ''' deletes removed ones. isServer is not stored. Each row is a separate statement, so an
    ''' exception partway through keeps the rows already written, and the unsaved ones are found and
    ''' sent again on a later run.
    ''' </summary>
    Private Sub SaveLastSeenComputers(computerChanges As ComputerChangesDto)
        LogEvent($"DEBUG-ALL: SaveLastSeenComputers: Added: {computerChanges.Added.Count}, Updated: {computerChanges.Updated.Count}, Removed: {computerChanges.RemovedComputerIds.Count}", False, Nothing)

        ' added computers
        For Each computer As ComputerDto In computerChanges.Added
            Dim queryParams As New List(Of IQueryParameter) From {
                    New QueryParameter() With {
                        .Name = "@computerid",
                        .Data = computer.ComputerId
                    },
                    New QueryParameter() With {
                        .Name = "@name",
                        .Data = computer.Name
                    },
                    New QueryParameter() With {
                        .Name = "@clientid",
                        .Data = computer.ClientId
                    },
                    New QueryParameter() With {
                        .Name = "@locationid",
                        .Data = computer.LocationId
                    },
                    New QueryParameter() With {
                        .Name = "@ostype",
                        .Data = computer.OSType
                    }
                }
            ' Stores the values that the next updated-computers query compares against.
            setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_last_seen_computers` (`computerid`, `name`,`clientid`,`locationid`,`ostype`) VALUES (@computerid, @name, @clientid, @locationid, @ostype)", queryParams)
        Next

        ' updated computers
        For Each computer As ComputerDto In computerChanges.Updated
            Dim queryParams As New List(Of IQueryParameter) From {
                    New QueryParameter() With {
                        .Name = "@computerid",
                        .Data = computer.ComputerId
                    },
                    New QueryParameter() With {
                        .Name = "@name",
                        .Data = computer.Name
                    },
                    New QueryParameter() With {
                        .Name = "@clientid",
                        .Data = computer.ClientId
                    },
                    New QueryParameter() With {
                        .Name = "@locationid",
                        .Data = computer.LocationId
                    },
                    New QueryParameter() With {
                        .Name = "@ostype",
                        .Data = computer.OSType
                    }
                }
            setSQLValue(_objHost, "UPDATE `plugin_ixrotix_gz_last_seen_computers` SET `name` = @name, `clientid` = @clientid, `locationid` = @locationid, `ostype` = @ostype WHERE `computerid` = @computerid", queryParams)
        Next

        ' removed computers
        For Each removedComputerId As String In computerChanges.RemovedComputerIds
            Dim queryParams As New List(Of IQueryParameter) From {
                New QueryParameter() With {
                    .Name = "@computerid",
                    .Data = removedComputerId
                }
            }
            ' Once the row is gone, the removed-computers query no longer reports this id.
            setSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_computers` WHERE `computerid`= @computerid", queryParams)
        Next
    End Sub
End Class
