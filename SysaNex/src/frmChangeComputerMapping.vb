' Lets the user map a control-center computer to a remote endpoint and save that mapping in a
' plugin table. On load, a background worker shows a wait form and posts loadComputerList back to
' the UI thread. That method pages through the customer's managed endpoints, fills the lookup
' editor and preselects any stored mapping. The caller must set ComputerID and GZCustomerID before
' the form loads. Save upserts the chosen endpoint for ComputerID and closes the dialog with OK.
Imports DevExpress.XtraEditors.Controls
Public Class frmChangeComputerMapping
    ''' <summary>
    ''' Set by the caller before showing the form; ComputerID keys both the stored-mapping lookup
    ''' and the save, and GZCustomerID is the parent id for the endpoint listing.
    ''' </summary>
    Public Property ClientID As Integer
    Public Property ComputerID As Integer
    Public Property GZCustomerID As String

    Private objHost As LabTech.Interfaces.IControlCenter6
    Private _ACCESSURL As String
    Private _APIKEY As String
    ''' <summary>
    ''' Keeps the host for database access and user lookup, and keeps the URL and key that every
    ''' remote API call needs.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ACCESSURL As String, APIKEY As String)
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
    End Sub

    Private Sub frmChangeComputerMapping_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.favicon
        ' The IsBusy check keeps a second load from starting while one is still running.
        If BW.IsBusy = False Then
            BW.RunWorkerAsync("loadComputerList")
        End If
    End Sub
    ''' <summary>
    ''' Walks the group tree depth-first, adding each group id before its descendants, so A(child
    ''' A1) and B gives [A, A1, B]. An error at any level makes the whole call return Nothing.
    ''' </summary>
    Private Function _getCustomGroupListRecursive(customGroupID As String) As ArrayList
        Dim _computerIDs As New ArrayList
        Dim getCustomGroupsListParams As New getCustomGroupsList_Params With {.parentId = customGroupID}
        Dim getCustomGroupsListResponse As bridaTix_API_Response_getCustomGroupsList = BridaTix_API.getCustomGroupsList(_ACCESSURL, _APIKEY, getCustomGroupsListParams)
        If Functions.checkPropertyExists(getCustomGroupsListResponse, "error") Then
            Functions.LogEvent("DEBUG: Failed getting Custom Groups List with error - " & getCustomGroupsListResponse.error.data.details, False, Nothing)
            Return Nothing
        End If

        For Each response_Result As getCustomGroupsList_Result In getCustomGroupsListResponse.result
            _computerIDs.Add(response_Result.id)
            Dim _childIDs As ArrayList = _getCustomGroupListRecursive(response_Result.id)
            If _childIDs Is Nothing Then Return Nothing
            _computerIDs.AddRange(_childIDs)
        Next

        Return _computerIDs
    End Function
    Private Sub loadComputerList()
        Try
            ' The "0" row gives the editor a value for "no mapping", which also matches the 0 the
            ' stored-mapping query returns when nothing is saved.
            Dim _dtTicket As New DataTable
            _dtTicket.Columns.Add("endpointId", GetType(System.String))
            _dtTicket.Columns.Add("name", GetType(System.String))
            ' Have an entry for no computer selected.
            _dtTicket.Rows.Add({"0", "Not Selected"})

            Dim getEndpointsListFilter As New getEndpointsList_Params_Filters With {.depth = New Filters_Depth With {.allItemsRecursively = True}}
            Dim getEndpoints As New getEndpointsList_Params With {.parentId = GZCustomerID, .perPage = 30, .page = 1, .isManaged = True, .filters = getEndpointsListFilter}
            Dim getEndpointsResponse As bridaTix_API_Response_getEndpointsList = BridaTix_API.getEndpointsList(_ACCESSURL, _APIKEY, getEndpoints)
            If Functions.checkPropertyExists(getEndpointsResponse, "error") Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(getEndpointsResponse.error.data.details, vbCritical, "Ixrotix BridaTix")
                End Using
                Exit Sub
            End If
            Dim i As Integer = 0
            ' Runs pagesCount times, counted by i; with pagesCount 3 it runs for i = 0, 1, 2.
            While i < getEndpointsResponse.result.pagesCount
                getEndpointsResponse = BridaTix_API.getEndpointsList(_ACCESSURL, _APIKEY, getEndpoints)

                For Each endpointItem As getEndpointsList_Item In getEndpointsResponse.result.items
                    Dim _getManagedEndpointDetailParams As New getManagedEndpointDetails_Params With {.endpointId = endpointItem.id}
                    Dim _getManagedEndpointDetailsResponse As bridaTix_API_Response_getManagedEndpointDetails = BridaTix_API.getManagedEndpointDetails(_ACCESSURL, _APIKEY, _getManagedEndpointDetailParams)
                    ' Endpoints whose detail reports moveState 1 are left out of the list.
                    If _getManagedEndpointDetailsResponse.result.moveState = 1 Then Continue For
                    _dtTicket.Rows.Add({endpointItem.id, endpointItem.name})
                Next
                i += 1
                ' The next request's page number comes from the page the server says it returned,
                ' plus one.
                getEndpoints.page = getEndpointsResponse.result.page + 1
            End While
            lueComputerMapping.Properties.DataSource = _dtTicket
            lueComputerMapping.Properties.DisplayMember = "name"
            lueComputerMapping.Properties.ValueMember = "endpointId"
            ' Caps the visible drop-down at 10 rows. With 4 rows (including "Not Selected") it
            ' shows 4, and with 25 it shows 10 and scrolls.
            If _dtTicket.Rows.Count < 10 Then lueComputerMapping.Properties.DropDownRows = _dtTicket.Rows.Count Else lueComputerMapping.Properties.DropDownRows = 10
            Dim sqlParams As New List(Of LabTech.Interfaces.IQueryParameter)
            sqlParams.Add(New LabTech.Interfaces.QueryParameter("@ComputerID", ComputerID))
            sqlParams.Add(New LabTech.Interfaces.QueryParameter("@UserName", objHost.GetUser(0).Name))
            ' IFNULL(MAX(...),0) returns 0 when no mapping row exists, so the editor falls back to
            ' "Not Selected".
            Dim getEndpointID As String = Database.getSQLValue(objHost, "SELECT IFNULL(MAX(`endpointId`),0) as endpointId from `plugin_ixrotix_gz_computers` WHERE `ComputerID` = @ComputerID", sqlParams)
            lueComputerMapping.EditValue = getEndpointID
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, vbCritical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub
    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ' The argument string chooses the work to do and is passed through as the result for the
        ' completion handler.
        Dim level As String = DirectCast(e.Argument, String)
        e.Result = level
        SSM.ShowWaitForm()
        Try
            If level = "loadComputerList" Then
                SSM.SetWaitFormCaption("Please Wait")
                SSM.SetWaitFormDescription("Loading Computer Details")
                ' The editor and grid are UI controls, so the load is marshalled onto the UI
                ' thread with BeginInvoke and the worker thread only drives the wait form.
                lueComputerMapping.BeginInvoke(New MethodInvoker(AddressOf loadComputerList))
                System.Threading.Thread.Sleep(250)
            End If
        Catch ex As Exception
            ' The wait form is closed first so the error box is not hidden behind it.
            SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, vbCritical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub
    Private Sub BW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim level As String = DirectCast(e.Result, String)
            SSM.CloseWaitForm()
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, vbCritical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub
    Private Sub BBI_Save_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Save.ItemClick
        Dim validate As Integer = 0
        Dim msg As System.Text.StringBuilder = New System.Text.StringBuilder
        ' A nonzero validate after this call stops the save and shows the messages collected in
        ' msg.
        Functions.validateData("Computer", True, lueComputerMapping, validate, msg, 0, 0, 0, False)
        If validate > 0 Then
            Using New CenteredMessageBoxForm(Me)
                MsgBox(msg.ToString, vbCritical, "Ixrotix BridaTix")
            End Using
            Exit Sub
        End If
        Dim sqlParams As New List(Of LabTech.Interfaces.IQueryParameter)
        sqlParams.Add(New LabTech.Interfaces.QueryParameter("@endpointId", lueComputerMapping.EditValue))
        sqlParams.Add(New LabTech.Interfaces.QueryParameter("@ComputerID", ComputerID))
        ' Inserts a new mapping, or, when the insert hits an existing key, replaces endpointId and
        ' refreshes lastUpdated while leaving lastModified unchanged.
        Database.setSQLValue(objHost, "INSERT INTO `plugin_ixrotix_gz_computers` (`ComputerID`, `endpointId`, `lastUpdated`, `lastModified`) VALUES (@ComputerID, @endpointId, NOW(), NOW()) ON DUPLICATE KEY UPDATE `endpointId` = VALUES(`endpointId`), `lastUpdated` = VALUES(`lastUpdated`)", sqlParams)
        ' Setting DialogResult on a modal form closes it and gives OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
