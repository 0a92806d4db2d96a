' Looks up one managed endpoint under a company by its hardware id through the network inventory
' API, and pairs the endpoint id and policy id it finds with the caller's computer id. The lookup
' is repeated, with growing pauses, until exactly one item matches or five attempts have run.
' Nothing is returned when the last response carries an error or when no single match is found.
Imports System.Threading

Public Class EndpointInformationService

    Public Function RetrieveEndpointInformation(companyId As String, hardwareId As String, computerId As Integer, _ACCESSURL As String, _APIKEY As String) As EndpointInfo
        Functions.LogEvent("DEBUG-ALL: Start retrieving endpoint information", False, Nothing)

        ' The filter asks for items managed in any of the three listed ways, matched on the
        ' lowercased hardware id and searched recursively under the company, so the caller's
        ' casing of the id does not change the query.
        Dim ComputerItemInformation = New getNetworkInventoryItems_Params() With
        {
            .parentId = companyId,
            .filters = New Filters() With
                {.security = New Filters_Security() With
                    {.management = New Filters_Security_Management() With
                        {
                            .managedWithBest = True,
                            .managedExchangeServers = True,
                            .managedRelays = True
                        }},
                 .details = New Filters_Details() With
                         {
                             .hardwareId = hardwareId.ToLower()
                         },
                         .depth = New Filters_Depth() With
                         {
                             .allItemsRecursively = True
                         }
                 }
        }

        Dim retryCount As Integer = 0
        Dim foundEndpoint = False
        Dim result As bridaTix_API_Response_getNetworkInventoryItems
        ' Each failed attempt sleeps delays(retryCount) before counting itself, so retryCount
        ' stays within 0 to 4 here; if all five calls fail, the pauses add up to 34000 ms, the
        ' last 15000 ms of it after the fifth call.
        Dim delays As New List(Of Integer) From {1000, 3000, 5000, 10000, 15000}

        'Try 5 times to get the inventory item
        Do
            result = BridaTix_API.getNetworkInventoryItems(_ACCESSURL, _APIKEY, ComputerItemInformation)
            ' Only a total of exactly 1 counts as found; a total of 0 or of 2 or more both lead to
            ' another attempt.
            If result.result IsNot Nothing AndAlso result.result.total = 1 Then
                foundEndpoint = True
            Else
                Thread.Sleep(delays(retryCount))
                retryCount += 1
                Functions.LogEvent("DEBUG-ALL: Retrying get network inventory", False, Nothing)
            End If
        Loop Until (foundEndpoint = True OrElse retryCount >= 5)

        ' This check runs after the loop, so only the error of the final response is logged.
        If Functions.checkPropertyExists(result, "error") Then
            Functions.LogEvent("DEBUG-ALL: " & result.error.data.details, False, Nothing)
            Return Nothing
        End If

        ' A match is read from items(0) only when the total is exactly 1, so a hardware id that
        ' matches several endpoints yields Nothing.
        If result.result IsNot Nothing AndAlso result.result.total = 1 Then
            Return New EndpointInfo() With
                                {
                                   .ComputerId = computerId,
                                   .EndpointId = result.result.items(0).id,
                                   .PolicyId = result.result.items(0).details.policy.id
                                }
        End If
        ' Reached only when the final response had no error and did not hold exactly one item.
        Functions.LogEvent("DEBUG-ALL: Finished retrieving endpoint information", False, Nothing)
        Return Nothing
    End Function

End Class
