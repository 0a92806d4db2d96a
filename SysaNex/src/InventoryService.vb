Imports Newtonsoft.Json

''' <summary>
''' Sends the client/location inventory only when it differs from the copy saved after the last
''' send.
''' </summary>
Public Class InventoryService
    ''' <summary>
    ''' Host handle passed to every database, logging and HTTP call in this class; it is set once in
    ''' the constructor and never replaced.
    ''' </summary>
    Private Property _objHost As LabTech.Interfaces.IControlCenter

    Public Sub New(objHost As LabTech.Interfaces.IControlCenter)
        _objHost = objHost
    End Sub


    ''' <summary>
    ''' Send comes before save. If PostRequest throws, the save is skipped, so the old last-seen
    ''' copy makes the next run send again.
    ''' </summary>
    Public Sub EnsureRmmInventoryIsUpToDate()
        ' Every step runs inside this Try, so a failed query, a failed post or a failed save ends
        ' the run here and is logged. It does not reach the host that called this method.
        Try
            ' Both inventories are built fresh on each call, and nothing is cached between runs.
            ' The saved tables are the only state that carries over.
            Dim currentInventory As InventoryDto = FetchCurrentInventory()
            Dim lastSeenInventory As InventoryDto = FetchLastSeenInventory()

            ' On a first run the saved tables are empty. With 5 clients, the counts differ (5
            ' against 0), so the inventory is sent and saved.
            If HasInventoryChanged(currentInventory, lastSeenInventory) Then
                SendInventory(currentInventory)
                ' This runs only after SendInventory returns, so the saved copy never runs ahead
                ' of what the server has accepted.
                SaveLastSeenInventory(currentInventory)
            Else
                AppInsightsLogger.LogInfo(_objHost, "RMMI inventory is up to date")
            End If
        Catch ex As Exception
            ' The full exception, including its stack trace, goes to telemetry, and only the
            ' message goes to the host event log.
            AppInsightsLogger.LogError(_objHost, $"RMMI inventory error: {ex}")
            Functions.LogEvent($"DEBUG: {ex.Message}", False, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A null dataset or an empty table gives an empty list rather than an error.
    ''' </summary>
    Private Function FetchCurrentInventory() As InventoryDto
        Dim currentInventory = New InventoryDto
        Using companiesDS As DataSet = Database.GetSQLDataSet(_objHost, "select clientid, name from clients", Nothing)
            ' Only the first table of the dataset is read. When that table has no rows, the loop
            ' is skipped and Companies stays empty.
            If Not companiesDS Is Nothing AndAlso companiesDS.Tables(0).Rows.Count > 0 Then
                For Each currentCompanyRow As DataRow In companiesDS.Tables(0).Rows
                    currentInventory.Companies.Add(New CompanyDto With {.Id = currentCompanyRow("clientid"), .Name = currentCompanyRow("name")})
                Next
            End If
        End Using

        ' This and the other debug events mark which stage was reached, which helps place a
        ' failure between the two queries.
        Functions.LogEvent("DEBUG: fetched clients", False, Nothing)
        Using locationsDS As DataSet = Database.GetSQLDataSet(_objHost, "select locationid, name, clientid from locations", Nothing)
            If Not locationsDS Is Nothing AndAlso locationsDS.Tables(0).Rows.Count > 0 Then
                For Each currentLocationRow As DataRow In locationsDS.Tables(0).Rows
                    ' Each location keeps its client id. Because HasInventoryChanged matches on
                    ' that id too, moving a location to another client counts as a change.
                    currentInventory.Groups.Add(New GroupDto With
                                                    {
                                                    .Id = currentLocationRow("locationid"),
                                                    .Name = currentLocationRow("name"),
                                                    .CompanyId = currentLocationRow("clientid")
                                                    })
                Next
            End If
        End Using

        Return currentInventory
    End Function

    Private Function FetchLastSeenInventory() As InventoryDto
        ' Starts empty, so missing or empty saved tables compare as "nothing seen yet" rather than
        ' failing.
        Dim lastSeenInventory = New InventoryDto()

        ' Reads the same columns as the live clients query. Both inventories therefore have the
        ' same shape, and HasInventoryChanged compares like with like.
        Using ds As DataSet = Database.GetSQLDataSet(_objHost, "select clientid, name from plugin_ixrotix_gz_last_seen_clients", Nothing)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each seenCompanyRow As DataRow In ds.Tables(0).Rows
                    lastSeenInventory.Companies.Add(New CompanyDto With
                                                    {
                                                    .Id = seenCompanyRow("clientid"),
                                                    .Name = seenCompanyRow("name")
                                                    })
                Next
            End If
        End Using

        Using ds As DataSet = Database.GetSQLDataSet(_objHost, "select locationid, name, clientid from plugin_ixrotix_gz_last_seen_locations", Nothing)
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each seenLocationRow As DataRow In ds.Tables(0).Rows
                    lastSeenInventory.Groups.Add(New GroupDto With
                                                     {
                                                     .Id = seenLocationRow("locationid"),
                                                     .Name = seenLocationRow("name"),
                                                     .CompanyId = seenLocationRow("clientid")
                                                    })
                Next
            End If
        End Using
        Functions.LogEvent("DEBUG: fetched last seen items", False, Nothing)

        Return lastSeenInventory
    End Function

    ''' <summary>
    ''' Count checks come first. With equal counts, each current item must have an exact match among
    ''' the last-seen items: id and name, plus company id for groups.
    ''' </summary>
    Private Function HasInventoryChanged(currentInventory As InventoryDto, lastSeenInventory As InventoryDto) As Boolean
        ' A client that was added or removed is caught here, before any item-by-item search.
        If currentInventory.Companies.Count <> lastSeenInventory.Companies.Count Then
            Return True
        End If

        If currentInventory.Groups.Count <> lastSeenInventory.Groups.Count Then
            Return True
        End If

        ' SingleOrDefault throws if two last-seen rows match the same item. That exception reaches
        ' the catch in EnsureRmmInventoryIsUpToDate, and nothing is sent that run.
        For Each cCompany In currentInventory.Companies
            ' Each current client is looked up by a linear search of the saved list, so the cost
            ' grows with the product of the two counts. Example: client 7 renamed from "A" to "B"
            ' has no saved row with Id 7 and Name "B", so the method returns True.
            If lastSeenInventory.Companies.
                SingleOrDefault(Function(c) c.Id = cCompany.Id And c.Name = cCompany.Name) Is Nothing Then
                Return True
            End If
        Next

        For Each cGroup In currentInventory.Groups
            ' All three fields must match. A location whose name is unchanged but whose client id
            ' differs is reported as changed.
            If lastSeenInventory.Groups.
                SingleOrDefault(Function(g) g.Id = cGroup.Id And g.Name = cGroup.Name And g.CompanyId = cGroup.CompanyId) Is Nothing Then
                Return True
            End If
        Next

        ' Reached only when the counts are equal and every current item found exactly one saved
        ' match.
        Return False
    End Function

    Private Sub SendInventory(currentInventory As InventoryDto)
        ' The whole inventory is serialized into the event log text before the post.
        Functions.LogEvent("DEBUG: Send Inventory fetched locations" + JsonConvert.SerializeObject(currentInventory), False, Nothing)

        ' The response body is not used. The call counts as done when it returns without throwing,
        ' which is what lets the caller go on to save.
        ClientApiHttpClient.PostRequest(Of InventoryDto)(_objHost, "/api/inventory", currentInventory)
    End Sub

    ''' <summary>
    ''' Both tables are cleared first, so the stored copy holds exactly the inventory just sent.
    ''' These statements run one by one, so a failure partway leaves a partial copy, and the next
    ''' comparison then resends.
    ''' </summary>
    Private Sub SaveLastSeenInventory(currentInventory As InventoryDto)
        ' Deleting before inserting makes the save a full replace, so rows for removed clients do
        ' not linger and cause endless resends.
        Database.setSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_clients`", Nothing)
        Database.setSQLValue(_objHost, "DELETE FROM `plugin_ixrotix_gz_last_seen_locations`", Nothing)

        For Each company In currentInventory.Companies
            ' Values are bound as query parameters instead of being pasted into the SQL text, so
            ' names containing quotes are stored as given.
            Dim parameters As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@clientid",
                        .Data = company.Id
                    },
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@name",
                        .Data = company.Name
                    }
                }
            ' One insert per client, so a save issues two deletes plus one statement per client
            ' and per location.
            Database.setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_last_seen_clients` (`clientid`, `name`) VALUES (@clientId, @name)", parameters)
        Next

        For Each group In currentInventory.Groups
            Dim parameters As List(Of LabTech.Interfaces.IQueryParameter) = New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@locationid",
                        .Data = group.Id
                    },
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@clientid",
                        .Data = group.CompanyId
                    },
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@name",
                        .Data = group.Name
                    }
                }
            ' Locations are stored with their client id, which FetchLastSeenInventory reads back
            ' for the three-field match in HasInventoryChanged.
            Database.setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_last_seen_locations` (`locationid`,`clientid`, `name`) VALUES (@locationid, @clientId, @name)", parameters)
        Next
    End Sub

End Class
