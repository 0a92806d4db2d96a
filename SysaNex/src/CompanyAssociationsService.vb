Imports LabTech.Interfaces

''' <summary>
''' Looks up the client API's company associations (RMM client id ↔ BridaTix company id).
''' </summary>
Public Class CompanyAssociationsService
    Private ReadOnly _objHost As IControlCenter

    Public Sub New(objHost As IDatabaseAccess)
        _objHost = objHost
    End Sub

    ''' <summary>Nothing when the client has no association (404).</summary>
    Public Function GetClientAssociation(rmmCompanyId As String) As CompanyAssociationDto
        ' The three parts are joined with no separator added, so the path constants must carry
        ' their own slashes.
        Return ClientApiHttpClient.GetRequest(Of CompanyAssociationDto)(_objHost, Paths.ClientAssociations & Paths.RmmCompanyClientAssociationsPath & rmmCompanyId)
    End Function

    Public Function GetBridaTixCompanyIdByAssociation(rmmCompanyId As String) As String
        ' Nothing when the client has no association.
        Return GetClientAssociation(rmmCompanyId)?.BridaTixCompanyId
    End Function

    Public Function GetRmmCompanyIdByAssociation(bridaTixCompanyId As String) As String
        ' Reverse lookup by BridaTix company id; Nothing when no association exists.
        Return ClientApiHttpClient.GetRequest(Of CompanyAssociationDto)(_objHost, Paths.ClientAssociations & Paths.BridaTixCompanyClientAssociationsPath & bridaTixCompanyId)?.RmmCompanyId
    End Function

    Public Function GetFeaturesSyncModeByAssociation(rmmCompanyId As String) As FeaturesSyncMode
        ' A client with no association defaults to Package.
        Return If(GetClientAssociation(rmmCompanyId)?.FeaturesSyncMode, FeaturesSyncMode.Package)
    End Function

    ''' <summary>
    ''' Clients holding a computer the current user may see (usersec) that have an association;
    ''' columns ClientID, Name, GZCustomerID (the associated BridaTix company).
    ''' </summary>
    Public Function GetMappedClientsForAUserWithComputerPermission() As DataTable
        Dim table As New DataTable
        table.Columns.Add("ClientID", GetType(Integer))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("GZCustomerID", GetType(String))

        ' All associations are fetched once. If the call returns Nothing, the caller gets an empty
        ' table that still has its columns.
        Dim associations = ClientApiHttpClient.GetRequest(Of List(Of CompanyAssociationDto))(_objHost, Paths.ClientAssociations)
        If associations Is Nothing Then Return table

        ' DISTINCT is needed because the joins yield one row per visible computer.
        Dim sql = "SELECT DISTINCT c.ClientID, c.Name FROM `clients` c " &
                  "JOIN `computers` e ON (e.ClientID = c.ClientID) " &
                  "JOIN `usersec` ON (usersec.ComputerID = e.ComputerID) " &
                  "JOIN `users` ON (users.UserID = usersec.UserID) " &
                  "WHERE users.Name = @UserName ORDER BY c.Name"
        ' The user name is taken from GetUser(0).
        Dim parameters As New List(Of IQueryParameter) From {New QueryParameter("@UserName", _objHost.GetUser(0).Name)}
        For Each row As DataRow In Database.GetSQLDataSet(_objHost, sql, parameters).Tables(0).Rows
            ' ClientID is compared as text with RmmCompanyId. Clients without an association are
            ' left out of the table.
            Dim association = associations.FirstOrDefault(Function(a) a.RmmCompanyId = CStr(row("ClientID")))
            If association IsNot Nothing Then table.Rows.Add(CInt(row("ClientID")), CStr(row("Name")), association.BridaTixCompanyId)
        Next
        Return table
    End Function
End Class
