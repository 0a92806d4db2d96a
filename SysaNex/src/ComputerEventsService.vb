' Fetches computer events from the client API and returns them as a DataTable enriched with client
' and location names from the local database, fetches a single event by id, and posts handled
' events back. LoadComputerEvents collects the endpoint id of every fetched event and passes them
' to GetComputerInformations, which only returns computers the current user (GetUser(0)) can see
' through the usersec and users joins. The control center given to the constructor serves every
' HTTP and database call in the class.
Imports System.Web.Script.Serialization
Imports LabTech

Public Class ComputerEventsService
    Private ReadOnly _controlCenter As Interfaces.IControlCenter

    Public Sub New(controlCenter As Interfaces.IControlCenter)
        _controlCenter = controlCenter
    End Sub

    ''' <summary>
    ''' Events with no matching visible computer still get a row, with "N/A" for client and
    ''' location.
    ''' </summary>
    Public Function LoadComputerEvents() As DataTable
        Dim eventsTable As New DataTable
        eventsTable.Columns.Add("EventId", GetType(Integer))
        eventsTable.Columns.Add("EventType", GetType(String))
        eventsTable.Columns.Add("ComputerName", GetType(String))
        eventsTable.Columns.Add("ClientName", GetType(String))
        eventsTable.Columns.Add("LocationName", GetType(String))
        eventsTable.Columns.Add("GeneratedAt", GetType(DateTime))

        Dim computerEvents = ClientApiHttpClient.GetRequest(Of List(Of ComputerEventDto))(_controlCenter, "/api/computers/events", Nothing)
        Dim computerIds = computerEvents.Select(Function(ce) ce.RmmEndpointId).ToList()
        Functions.LogEvent($"DEBUG-ALL: {computerEvents.Count} events found", False, Nothing)

        ' Returning here also keeps GetComputerInformations from building an "in ()" clause with
        ' no parameters.
        If Not computerEvents.Any() Then
            Return eventsTable
        End If

        Dim computerInformations = GetComputerInformations(computerIds)
        For Each computerEvent In computerEvents
            ' SingleOrDefault gives Nothing when the user cannot see the computer, so the ?.
            ' checks below fall back to "N/A"; it throws InvalidOperationException if two result
            ' rows share one ComputerId.
            Dim computerInfo = computerInformations.SingleOrDefault(Function(ci) ci.ComputerId = computerEvent.RmmEndpointId)
            ' Values must follow the column order added above. The RMM endpoint name is preferred,
            ' and the BridaTix name is used when it is empty.
            eventsTable.Rows.Add(computerEvent.Id,
                                 computerEvent.EventTypeName,
                                 If(Not String.IsNullOrEmpty(computerEvent.RmmEndpointName), computerEvent.RmmEndpointName, computerEvent.BridaTixEndpointName),
                                 If(Not String.IsNullOrEmpty(computerInfo?.ClientName), computerInfo.ClientName, "N/A"),
                                 If(Not String.IsNullOrEmpty(computerInfo?.LocationName), computerInfo.LocationName, "N/A"),
                                 computerEvent.Timestamp)
        Next

        Return eventsTable
    End Function

    Private Function GetComputerInformations(computerIds As List(Of String)) As List(Of ComputerInformation)
        Dim parameters = New List(Of Interfaces.IQueryParameter) From {
            New Interfaces.QueryParameter() With {
                .Name = "@UserName",
                .Data = _controlCenter.GetUser(0).Name
            }
        }

        Dim computerIdParameterNames As New List(Of String)
        For index As Integer = 0 To computerIds.Count - 1
            Dim parameterName As String = "@ComputerId" & index
            parameters.Add(New Interfaces.QueryParameter() With {.Name = parameterName, .Data = computerIds(index)})
            computerIdParameterNames.Add(parameterName)
        Next

        Dim query As New Interfaces.ParameterizedQuery With {
            .Query = $"select e.ComputerID, c.Name as ClientName, l.Name as LocationName 
                from clients c 
                inner join locations l 
                on c.ClientID = l.ClientID 
                inner join computers e 
                on e.ClientID = c.ClientID and e.LocationID = l.locationID 
                join usersec 
                on usersec.ComputerID = e.ComputerID 
                join users 
                on users.UserID = usersec.UserID 
                where users.Name = @UserName and e.ComputerID in ({String.Join(",", computerIdParameterNames)})",
            .Parameters = parameters
        }

        ' The control center must also implement IDatabaseAccess, or this cast throws
        ' InvalidCastException.
        Dim ds = CType(_controlCenter, Interfaces.IDatabaseAccess).ParameterizedQuery(query)
        Dim computerInformations As New List(Of ComputerInformation)

        ' A Nothing dataset or an empty first table yields an empty list, which the caller treats
        ' as "no information" for every event.
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                computerInformations.Add(New ComputerInformation() With {
                                            .ClientName = CStr(row("ClientName")),
                                            .ComputerId = CStr(row("ComputerId")),
                                            .LocationName = CStr(row("LocationName"))})
            Next
        End If

        Return computerInformations
    End Function

    Public Function GetComputerEvent(eventId As Integer) As ComputerEventDto
        LogEvent($"DEBUG-ALL: Start GetComputerEvent", False, Nothing)

        ' The event id is placed in the request path, so one call returns one DTO rather than a
        ' list.
        Dim computerEvent As ComputerEventDto = ClientApiHttpClient.GetRequest(Of ComputerEventDto)(_controlCenter, $"/api/computers/events/{eventId}", Nothing)
        Dim jsonSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        ' The whole DTO is serialized into the log, so every field it carries is written there.
        Functions.LogEvent($"DEBUG-ALL: Event found: {jsonSerializer.Serialize(computerEvent)}", False, Nothing)

        Return computerEvent
    End Function

    Public Sub HandleEvents(events As List(Of ComputerEventHandleDto))
        LogEvent($"DEBUG-ALL: Handling {events.Count} computer events", False, Nothing)
        ' The full list is sent as the request body in one call; nothing here inspects the
        ' response.
        ClientApiHttpClient.PostRequest(Of List(Of ComputerEventHandleDto))(_controlCenter, "/api/computers/events/handle", events)
    End Sub
End Class
