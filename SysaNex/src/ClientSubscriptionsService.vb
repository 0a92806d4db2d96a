' Builds the client subscription grid table and saves grid edits back to the subscriptions API.
' CreateClientSubscriptionsTable narrows the API's subscription list to the clients that the
' current host user has client-level rights to. It appends one row per match to a table the caller
' supplies. SaveClientSubscriptions turns changed grid rows into DTOs, masks add-ons by the MSP
' license, and sends them in a single PUT. Both methods use the host object captured by the
' constructor for the database query and the HTTP calls.
Imports System.Data.SqlClient
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Public Class ClientSubscriptionsService
    Private Property _objHost As IControlCenter6

    Public Sub New(ByVal objHost As IControlCenter6)
        _objHost = objHost
    End Sub

    ''' <summary>
    ''' The caller must pass a table whose columns match the twelve values of Rows.Add below, in
    ''' that order. Rows are appended, existing rows are kept, and the same table instance is
    ''' returned.
    ''' </summary>
    Public Function CreateClientSubscriptionsTable(dt As DataTable) As DataTable
        Dim clientSql As String =
                        "SELECT DISTINCT " &
                        "c.ClientID, " &
                        "c.Name " &
                        "FROM `Clients` c " &
                        " JOIN `usersec` ON (usersec.`clientid` = c.`ClientID` AND usersec.computerid = 0)" &
                        " JOIN `users` ON (users.`userid` = usersec.`UserID`) " &
                        "WHERE `users`.name = @UserName"

        Dim queryParam As QueryParameter =
            New QueryParameter("@UserName", _objHost.GetUser(0).Name)

        Dim labTechQueryParams As New List(Of IQueryParameter) From {queryParam}

        Dim queryParams As New ParameterizedQuery With
            {
                .Query = clientSql.ToString(),
                .Parameters = New List(Of IQueryParameter)(labTechQueryParams)
            }

        Dim dsClients = _objHost.ParameterizedQuery(queryParams)
        Dim dtClients = dsClients.Tables(0)

        Dim clientSubs = ClientApiHttpClient.GetRequest(Of List(Of ClientSubscriptionsDto))(_objHost, "/api/clientsubscriptions")

        For Each subs As ClientSubscriptionsDto In clientSubs
            ' A subscription whose client is not in the user's permitted set yields Nothing and is
            ' skipped. SingleOrDefault throws if two rows share the ClientID.
            Dim client = dtClients.AsEnumerable().SingleOrDefault(Function(c) c("ClientID") = subs.ClientId)
            Functions.LogEvent($"DEBUG-ALL: client found {subs.ClientId}")
            If client IsNot Nothing Then
                ' Convert.ToInt32 maps each flag to 1 for True and to 0 for False or Nothing; for
                ' example, HyperDetect Nothing becomes 0.
                dt.Rows.Add(Convert.ToInt32(subs.ClientId), subs.SubscriptionType, client("Name"), Convert.ToInt32(subs.AssignedProductType),
                            Convert.ToInt32(subs.SecurityForExchange),
                            Convert.ToInt32(subs.FullDiskEncryption),
                            Convert.ToInt32(subs.SecurityForVirtualizedEnvironments),
                            Convert.ToInt32(subs.HyperDetect),
                            Convert.ToInt32(subs.SandboxAnalyzer),
                            Convert.ToInt32(subs.PatchManagement),
                            Convert.ToInt32(subs.Edr),
                            Convert.ToInt32(subs.EmailSecurity))
            End If
        Next

        Return dt
    End Function

    Public Sub SaveClientSubscriptions(changeList As ArrayList, mspLicenseInfo As BridaTix_API_Response_getLicenseInfo, clientSubscriptionsGrid As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim items As New List(Of ClientSubscriptionsDto)

        ' changeList holds grid row handles, which GetRowCellValue uses to read that row's cells.
        For Each row In changeList
            Dim clientId = clientSubscriptionsGrid.GetRowCellValue(row, "ClientID")
            Functions.LogEvent($"DEBUG: Saving changes for {clientId}")

            Dim model As New ClientSubscriptionsDto
            With model
                .ClientId = clientId
                ' An unlicensed Exchange add-on is sent as False, whereas the other unlicensed
                ' add-ons below are sent as Nothing (null).
                .SecurityForExchange = If(mspLicenseInfo.result.manageExchange, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageExchange")), False)
                .FullDiskEncryption = If(mspLicenseInfo.result.manageEncryption, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageEncryption")), CType(Nothing, Boolean?))
                .SecurityForVirtualizedEnvironments = If(mspLicenseInfo.result.manageRemoteEnginesScanning, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageRemoteEnginesScanning")), CType(Nothing, Boolean?))
                .HyperDetect = If(mspLicenseInfo.result.manageHyperDetect, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageHyperDetect")), CType(Nothing, Boolean?))
                .SandboxAnalyzer = If(mspLicenseInfo.result.manageSandboxAnalyzer, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageSandboxAnalyzer")), CType(Nothing, Boolean?))
                .PatchManagement = If(mspLicenseInfo.result.managePatchManagement, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "managePatchManagement")), CType(Nothing, Boolean?))
                .Edr = If(mspLicenseInfo.result.manageEventCorrelator, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageEventCorrelator")), CType(Nothing, Boolean?))
                .EmailSecurity = If(mspLicenseInfo.result.manageEmailSecurity, System.Convert.ToBoolean(clientSubscriptionsGrid.GetRowCellValue(row, "manageEmailSecurity")), CType(Nothing, Boolean?))
            End With

            items.Add(model)
        Next

        ' All changed rows go in one request, and an empty changeList sends an empty list.
        ClientApiHttpClient.PutRequest(Of List(Of ClientSubscriptionsDto))(_objHost, "/api/clientsubscriptions", items)
    End Sub

End Class
