' Fills the dashboard's client mapping, auto-deployment and client subscription grids, and routes
' navigation clicks to tabs. Client mappings and subscriptions each take one of two paths. When
' RMM unification registration is active on objHost, injected services build the data. Otherwise
' the code queries the host database for clients tied to the user from objHost.GetUser(0), and for
' subscriptions it also calls the BridaTix license API once per mapped company. Each loader builds
' a DataTable whose column names the grids depend on, binds it, and logs any exception instead of
' rethrowing it.
Imports System.Security.Cryptography
Imports DevExpress.XtraNavBar
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports LabTech.Interfaces

Partial Public Class frmDashboard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Builds the rows behind GC_ClientMapping. On the unification path the service supplies both
    ''' the grid table and the company list for the rep_lue_BDCustomers lookup. On the other path
    ''' only the grid is rebound, and the lookup's existing data source is used to vet each stored
    ''' company ID.
    ''' </summary>
    Private Sub loadCWAClientList()
        Try

            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                ' This is called before the mappings are read, so whatever it refreshes is in
                ' place when GetClientMappingsInfo runs.
                _inventoryService.EnsureRmmInventoryIsUpToDate()

                Dim clientMappingsData = _clientMappingsService.GetClientMappingsInfo()
                GC_ClientMapping.DataSource = clientMappingsData.ClientMappingsDataTable
                rep_lue_BDCustomers.DataSource = clientMappingsData.BridaTixCompaniesDataTable
                ' The lookup shows BDCustomerName but stores BDCustomerID, the same column name
                ' the fallback table below uses for a client's company.
                rep_lue_BDCustomers.DisplayMember = "BDCustomerName"
                rep_lue_BDCustomers.ValueMember = "BDCustomerID"
            Else

                ' The grid is rebound to this table, so these column names and types must match
                ' what GC_ClientMapping expects. BDCustomerID is a string so that negative marker
                ' values and real IDs share one column.
                Dim MappingDT As DataTable = New DataTable
                MappingDT.Columns.Add("ClientID", GetType(Integer))
                MappingDT.Columns.Add("Name", GetType(String))
                MappingDT.Columns.Add("BDCustomerID", GetType(String))
                MappingDT.Columns.Add("createGroups", GetType(Integer))

                ' The LEFT JOIN keeps clients without a mapping row, and IFNULL turns their
                ' missing GZCustomerID into -1. The usersec and users joins limit the list to
                ' clients the named user has an entry for. DISTINCT collapses the duplicates those
                ' joins can produce when one client has several usersec rows.
                Dim clientMappingsQuery As String = "SELECT DISTINCT c.ClientID, c.Name, IFnull(cm.GZCustomerID,-1) as BDCustomerID, cm.createGroups FROM `Clients` c LEFT JOIN `plugin_ixrotix_gz_clientmapping` cm ON (c.clientID = cm.ClientID) JOIN `usersec` ON (usersec.`clientid` = c.`ClientID`) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName"
                Dim queryWithParams As ParameterizedQuery = New ParameterizedQuery With {.Query = clientMappingsQuery, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@UserName", objHost.GetUser(0).Name)}}

                For Each linkedClient As DataRow In objHost.ParameterizedQuery(queryWithParams).Tables(0).Rows
                    ' The values -1, -2 and -3 are copied unchanged without a lookup check. Any
                    ' other value is kept only if rep_lue_BDCustomers finds it. Example: a stored
                    ' ID of 57 that the lookup's data source does not contain is written to the
                    ' grid as -1.
                    Select Case linkedClient("BDCustomerID")
                        Case "-1"
                            MappingDT.Rows.Add(Convert.ToInt32(linkedClient("ClientID")), linkedClient("Name"), linkedClient("BDCustomerID"), linkedClient("createGroups"))
                        Case "-2"
                            MappingDT.Rows.Add(Convert.ToInt32(linkedClient("ClientID")), linkedClient("Name"), linkedClient("BDCustomerID"), linkedClient("createGroups"))
                        Case "-3"
                            MappingDT.Rows.Add(Convert.ToInt32(linkedClient("ClientID")), linkedClient("Name"), linkedClient("BDCustomerID"), linkedClient("createGroups"))
                        Case Else
                            If rep_lue_BDCustomers.GetDataSourceRowIndex("BDCustomerID", linkedClient("BDCustomerID")) >= 0 Then
                                MappingDT.Rows.Add(Convert.ToInt32(linkedClient("ClientID")), linkedClient("Name"), linkedClient("BDCustomerID"), linkedClient("createGroups"))
                            Else
                                ' An ID the lookup does not find is stored as -1. That
                                ' is the same value an unmapped client gets, so the editor never
                                ' points at an unknown company.
                                MappingDT.Rows.Add(Convert.ToInt32(linkedClient("ClientID")), linkedClient("Name"), "-1", linkedClient("createGroups"))
                            End If
                    End Select
                Next

                ' Only the grid is rebound here. rep_lue_BDCustomers keeps whatever data source it
                ' already had, which is what the check above relied on.
                GC_ClientMapping.DataSource = MappingDT

            End If

        Catch ex As Exception
            ' Only the exception message is logged and nothing is rethrown, so the caller cannot
            ' tell that the load failed.
            Functions.LogEvent(String.Format("Error while loading client mappings, ex: {0}", ex.Message), False, Nothing)
        End Try
    End Sub

    Private Sub loadCWADeploymentClientList()
        ' Exceptions are logged. On failure the grid keeps whatever data source it had
        ' before.
        Try
            ' The service receives this empty schema and fills its rows. These ten column names
            ' and types are what the grid binds to once the table is assigned.
            Dim DeploymentDt As DataTable = New DataTable
            DeploymentDt.Columns.Add("ClientID", GetType(Integer))
            DeploymentDt.Columns.Add("LocationID", GetType(Integer))
            DeploymentDt.Columns.Add("BDCustomerID", GetType(String))
            DeploymentDt.Columns.Add("Name", GetType(String))
            DeploymentDt.Columns.Add("Location", GetType(String))
            DeploymentDt.Columns.Add("Workstations", GetType(Integer))
            DeploymentDt.Columns.Add("Servers", GetType(Integer))
            DeploymentDt.Columns.Add("MacOS", GetType(Integer))
            DeploymentDt.Columns.Add("Linux", GetType(Integer))
            DeploymentDt.Columns.Add("PackageID", GetType(String))

            ' This is passed to the service together with objHost and the empty table. The
            ' @UserName name must match the placeholder that the service's query uses.
            Dim param = New QueryParameter("@UserName", objHost.GetUser(0).Name)
            Dim parameters = New List(Of IQueryParameter) From {param}

            _autoDeploymentService.LoadAutoDeployment(objHost, DeploymentDt, parameters)

            GC_AutoDeployment.DataSource = DeploymentDt


            ' Column widths are fitted after binding, so they reflect the loaded rows.
            GV_AutoDeployment.BestFitColumns()
        Catch ex As Exception
            Functions.LogEvent(String.Format("Error while loading auto deployment list, ex: {0}", ex.Message), False, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the subscriptions grid with one row per client license. It then uses the selected
    ''' product type and the MSP's own license to set which add-on columns show and whether the grid
    ''' is editable. Finally it filters the rows to that product type.
    ''' </summary>
    Sub LoadClientSubscriptions()

        Try
            ' The table has twelve columns: client identity, subscription type, product type and
            ' one integer per add-on flag. Both paths fill this same schema.
            Dim dtSubscriptions As New DataTable
            dtSubscriptions.Columns.Add("ClientID", GetType(Integer))
            dtSubscriptions.Columns.Add("SubscriptionType", GetType(Integer))
            dtSubscriptions.Columns.Add("Name", GetType(String))
            dtSubscriptions.Columns.Add("assignedProductType", GetType(Integer))
            dtSubscriptions.Columns.Add("manageExchange", GetType(Integer))
            dtSubscriptions.Columns.Add("manageEncryption", GetType(Integer))
            dtSubscriptions.Columns.Add("manageRemoteEnginesScanning", GetType(Integer))
            dtSubscriptions.Columns.Add("manageHyperDetect", GetType(Integer))
            dtSubscriptions.Columns.Add("manageSandboxAnalyzer", GetType(Integer))
            dtSubscriptions.Columns.Add("managePatchManagement", GetType(Integer))
            dtSubscriptions.Columns.Add("manageEventCorrelator", GetType(Integer))
            dtSubscriptions.Columns.Add("manageEmailSecurity", GetType(Integer))

            If IntegrationStatusService.IsRmmUnificationRegistrationActive(objHost) Then
                _clientSubscriptionsService.CreateClientSubscriptionsTable(dtSubscriptions)
            Else

                Dim clientParam As List(Of IQueryParameter) = New List(Of IQueryParameter) From {
                    New QueryParameter("@UserName", objHost.GetUser(0).Name)
                }

                ' Only clients with a positive GZCustomerId are returned. NULL from the LEFT JOIN
                ' and values such as -1 are excluded, so unmapped clients get no subscription row.
                ' Only usersec rows with computerid 0 match. Rows come back sorted by client name,
                ' which becomes the table's order.
                Dim query As String = "SELECT c.ClientID, c.`Name`, gzcm.GZCustomerId FROM `clients` c LEFT JOIN `plugin_ixrotix_gz_clientmapping` gzcm USING (`clientId`) JOIN `usersec` ON (usersec.`clientid` = c.`clientid` AND usersec.computerid = 0) JOIN `users` ON (users.`userid` = usersec.`UserID`) WHERE `users`.name = @UserName AND GZCustomerId IS NOT NULL AND NOT GZCustomerId <= 0 ORDER BY c.`name`"


                Dim scriptWithParams As ParameterizedQuery3 = New ParameterizedQuery3() With {.Query = query.ToString, .Parameters = clientParam}
                For Each result As DataRow In objHost.ParameterizedQuery(scriptWithParams).Tables(0).Rows

                    ' There is one synchronous API call per mapped client, made in sequence, so
                    ' load time grows with the number of clients. The company ID is sent as text.
                    Dim api_getLicenseInfo_Params As New getLicenseInfo_Params With {.companyId = CStr(result.Item("GZCustomerId"))}
                    Dim resultLicenseInfo As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, api_getLicenseInfo_Params)

                    ' A client whose license lookup returns an error is logged and left out of the
                    ' table, and the loop moves on to the next client.
                    If Not resultLicenseInfo.error Is Nothing Then
                        Functions.LogEvent(String.Format("DEBUG: Error while fetching license info for BridaTix comapany {0}, ex: {1}", result.Item("GZCustomerId"), resultLicenseInfo.error.message), False, Nothing)
                    Else
                        ' The argument order must match the column order defined above. Add-on
                        ' values go through Convert.ToInt32 to fit the integer columns, so a
                        ' Boolean True becomes 1 and False becomes 0.
                        dtSubscriptions.Rows.Add(result.Item("ClientID"),
                                                 resultLicenseInfo.result.subscriptionType,
                                                 result.Item("Name"),
                                                Convert.ToInt32(resultLicenseInfo.result.assignedProductType),
                                                Convert.ToInt32(resultLicenseInfo.result.manageExchange),
                                                Convert.ToInt32(resultLicenseInfo.result.manageEncryption),
                                                Convert.ToInt32(resultLicenseInfo.result.manageRemoteEnginesScanning),
                                                Convert.ToInt32(resultLicenseInfo.result.manageHyperDetect),
                                                Convert.ToInt32(resultLicenseInfo.result.manageSandboxAnalyzer),
                                                Convert.ToInt32(resultLicenseInfo.result.managePatchManagement),
                                                Convert.ToInt32(resultLicenseInfo.result.manageEventCorrelator),
                                                Convert.ToInt32(resultLicenseInfo.result.manageEmailSecurity))
                    End If

                Next
            End If

            ' Add-on columns follow the MSP's own license in mspLicenseInfo, not the per-client
            ' rows. This runs before the DataSource is set, so a missing mspLicenseInfo throws
            ' into the Catch, which logs it and leaves the grid unbound.
            Select Case lueProductType.EditValue
                ' Under BEST, each add-on column is visible exactly when the MSP's own license
                ' flag for it is set, and the cells can be edited.
                Case ProductTypes.BEST
                    If mspLicenseInfo.result.manageExchange = True Then
                        GCO_CA_Exchange.Visible = True
                    Else
                        GCO_CA_Exchange.Visible = False
                    End If

                    If mspLicenseInfo.result.manageEncryption = True Then
                        GCO_CA_Encryption.Visible = True
                    Else
                        GCO_CA_Encryption.Visible = False
                    End If

                    If mspLicenseInfo.result.manageRemoteEnginesScanning = True Then
                        GCO_CA_RemoteEnginesScanning.Visible = True
                    Else
                        GCO_CA_RemoteEnginesScanning.Visible = False
                    End If
                    If mspLicenseInfo.result.manageHyperDetect = True Then
                        GCO_CA_HyperDetect.Visible = True
                    Else
                        GCO_CA_HyperDetect.Visible = False
                    End If

                    If mspLicenseInfo.result.manageSandboxAnalyzer = True Then
                        GCO_CA_SandboxAnalyzer.Visible = True
                    Else
                        GCO_CA_SandboxAnalyzer.Visible = False
                    End If

                    If mspLicenseInfo.result.managePatchManagement = True Then
                        GCO_CA_PatchManagement.Visible = True
                    Else
                        GCO_CA_PatchManagement.Visible = False
                    End If
                    If mspLicenseInfo.result.manageEventCorrelator = True Then
                        GCO_CA_EventCorrelator.Visible = True
                    Else
                        GCO_CA_EventCorrelator.Visible = False
                    End If

                    If mspLicenseInfo.result.manageEmailSecurity = True Then
                        GCO_CA_EmailSecurity.Visible = True
                    Else
                        GCO_CA_EmailSecurity.Visible = False
                    End If

                    GV_ClientSubscriptions.OptionsBehavior.Editable = True

                ' EDR shows only the event correlator column and makes the grid read-only.
                Case ProductTypes.EDR
                    GCO_CA_Exchange.Visible = False
                    GCO_CA_Encryption.Visible = False
                    GCO_CA_RemoteEnginesScanning.Visible = False
                    GCO_CA_HyperDetect.Visible = False
                    GCO_CA_SandboxAnalyzer.Visible = False
                    GCO_CA_PatchManagement.Visible = False
                    GCO_CA_EventCorrelator.Visible = True
                    GCO_CA_EmailSecurity.Visible = False

                    GV_ClientSubscriptions.OptionsBehavior.Editable = False

                ' Any other product type leaves column visibility and editability as an earlier
                ' call set them.
                Case Else
            End Select

            GC_ClientSubscriptions.DataSource = dtSubscriptions

            ' Rows of other product types stay in the table but are hidden by the filter. Example:
            ' an EditValue of 2 gives the filter "[AssignedProductType] = 2".
            GV_ClientSubscriptions.ActiveFilterString = "[AssignedProductType] = " & lueProductType.EditValue


            ' Columns are fitted after the filter is applied, so widths follow the rows that
            ' remain visible.
            GV_ClientSubscriptions.BestFitColumns()
        Catch ex As Exception
            Functions.LogEvent(String.Format("Error while loading client subscriptions, ex: {0}", ex.Message), False, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' ShowTab receives the caption text of the clicked item, so renaming a navigation caption
    ''' changes which tab is requested.
    ''' </summary>
    Private Sub NBC_SelectedLinkChanged(sender As Object, e As DevExpress.XtraNavBar.ViewInfo.NavBarSelectedLinkChangedEventArgs) Handles NBC.SelectedLinkChanged
        ShowTab(e.Link.Item.Caption)
    End Sub
End Class
