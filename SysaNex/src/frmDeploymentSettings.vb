''' <summary>
''' A dialog for choosing which deployment package a client location uses and which operating-system
''' groups (workstations, servers, macOS, Linux) get automatic deployment. On load, a background
''' worker shows a wait form and hands LoadDeploymentSettings to the UI thread. That method fills
''' the package lookup from PackagesService and sets the checkboxes from the
''' plugin_ixrotix_gz_deployment table. Save validates the package choice and reads the stored flags
''' before writing the new mapping through the same service. It then writes an audit entry for each
''' flag that changed and closes the dialog with OK.
''' </summary>
Public Class frmDeploymentSettings
#Region "Globals"


    Dim objHost As LabTech.Interfaces.IControlCenter6

    ''' <summary>
    ''' Read from the host in the constructor; it only hides the Linux checkbox, whose value is
    ''' still loaded and saved.
    ''' </summary>
    Dim enableLinux As Boolean = False

    Dim _ACCESSURL As String
    Dim _APIKEY As String
    Dim _SOURCE As Integer

    ''' <summary>
    ''' The caller must set ClientID and LocationID before the form is shown, because Load and every
    ''' query read them.
    ''' </summary>
    Public Property ClientID As Integer
    Public Property LocationID As Integer
    Public Property GZCustomerID As String

    ''' <summary>
    ''' Hides the inherited Form.Location point with the host's location record, which the audit
    ''' calls on save receive.
    ''' </summary>
    Public Shadows Property Location As LabTech.Interfaces.LocationInfo

    Public Property _packagesService As PackagesService
#End Region
    ''' <summary>
    ''' The access URL and API key are kept only to build the packages service below.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ACCESSURL As String, APIKEY As String, source As Integer)
        InitializeComponent()
        objHost = host

        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        _SOURCE = source

        enableLinux = Functions._getEnableLinux(objHost)
        If Not enableLinux Then
            CE_AutoDeployLinux.Visible = False
        End If

        _packagesService = New PackagesService(objHost, _ACCESSURL, _APIKEY)

    End Sub

    Private Sub FrmDeploymentSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.favicon
        ' Resolves the location record from LocationID, which the caller must set before showing
        ' the form.
        Me.Location = objHost.GetLocation(LocationID)
            ' The IsBusy check keeps a second load from starting while one is already running.
            If BW.IsBusy <> True Then
                ' Now you can start the Asyn operation
                BW.RunWorkerAsync("loadDeploymentSettings")
            End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, through BeginInvoke from BW_DoWork, because it fills controls
    ''' directly.
    ''' </summary>
    Sub LoadDeploymentSettings()
        Try
            LogEvent("DEBUG-ALL: started loadDeploymentSettings()", False, Nothing)
            Dim dt As New DataTable
            dt.Columns.Add("PackageID", GetType(String))
            dt.Columns.Add("PackageName", GetType(String))
            ' Row "0" is a placeholder so the lookup always has at least one entry, even when no
            ' packages come back.
            dt.Rows.Add("0", "Not Selected")

            Dim packages As New List(Of PackageInfoDto)
            ' If fetching packages fails, the error is shown and packages stays empty, so loading
            ' goes on with only the placeholder row.
            Try
                packages = _packagesService.GetPackages(ClientID)
            Catch ex As Exception
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
            End Try

            For Each package In packages
                dt.Rows.Add(package.Id, package.Name)
            Next

            luePackage.Properties.DataSource = dt
            luePackage.Properties.DisplayMember = "PackageName"
            luePackage.Properties.ValueMember = "PackageID"

            ' Sizes the drop-down to the row count, capped at 10; for example, 3 packages plus the
            ' placeholder give 4 rows, and 15 rows give 10.
            If dt.Rows.Count < 10 Then
                luePackage.Properties.DropDownRows = dt.Rows.Count
            Else
                luePackage.Properties.DropDownRows = 10
            End If

            'Load PACKAGE ID 
            Dim selectedPackageId = _packagesService.GetCurrentPackageId(ClientID, LocationID)

            Dim parameterList As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter("@ClientID", ClientID),
                    New LabTech.Interfaces.QueryParameter("@LocationID", LocationID),
                    New LabTech.Interfaces.QueryParameter("@UserName", objHost.GetUser(0).Name)
                }

            ' The variable names are crossed with the columns they read. The Select blocks below
            ' cross them back, so the Servers column drives the server checkbox and the
            ' Workstations column drives the workstation checkbox.
            Dim dep_server As Integer = getSQLValue(objHost, "SELECT `Workstations` FROM `plugin_ixrotix_gz_deployment` WHERE ClientID = @ClientID AND LocationID = @LocationID", parameterList)
            Dim dep_workstation As Integer = getSQLValue(objHost, "SELECT `Servers` FROM `plugin_ixrotix_gz_deployment` WHERE ClientID = @ClientID AND LocationID = @LocationID", parameterList)
            Dim dep_macos As Integer = getSQLValue(objHost, "SELECT `MacOS` FROM `plugin_ixrotix_gz_deployment` WHERE ClientID = @ClientID AND LocationID = @LocationID", parameterList)
            Dim dep_linux As Integer = getSQLValue(objHost, "SELECT `Linux` FROM `plugin_ixrotix_gz_deployment` WHERE ClientID = @ClientID AND LocationID = @LocationID", parameterList)

            ' Only a stored 1 checks the box; 0 and any other value leave it unchecked. The same
            ' rule holds for all four flags.
            Select Case dep_workstation
                Case 0
                    CE_AutoDeployServer.CheckState = CheckState.Unchecked

                Case 1
                    CE_AutoDeployServer.CheckState = CheckState.Checked
                Case Else
                    CE_AutoDeployServer.CheckState = CheckState.Unchecked
            End Select

            Select Case dep_server
                Case 0
                    CE_AutoDeployWorkstation.CheckState = CheckState.Unchecked

                Case 1
                    CE_AutoDeployWorkstation.CheckState = CheckState.Checked
                Case Else
                    CE_AutoDeployWorkstation.CheckState = CheckState.Unchecked
            End Select

            Select Case dep_macos
                Case 0
                    CE_AutoDeployMacOS.CheckState = CheckState.Unchecked

                Case 1
                    CE_AutoDeployMacOS.CheckState = CheckState.Checked
                Case Else
                    CE_AutoDeployMacOS.CheckState = CheckState.Unchecked
            End Select

            Select Case dep_linux
                Case 0
                    CE_AutoDeployLinux.CheckState = CheckState.Unchecked

                Case 1
                    CE_AutoDeployLinux.CheckState = CheckState.Checked
                Case Else
                    CE_AutoDeployLinux.CheckState = CheckState.Unchecked
            End Select

            ' Setting the value to the stored package ID selects that row. This only works because
            ' the lookup's data source was bound first.
            luePackage.EditValue = selectedPackageId

        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try

    End Sub


    ''' <summary>
    ''' The argument is passed through as the result, so the completed handler can tell which job
    ''' finished.
    ''' </summary>
    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Dim arg As String = e.Argument
        e.Result = arg
        SSM.ShowWaitForm()
        Try
            If arg = "loadDeploymentSettings" Then
                SSM.SetWaitFormCaption("Please Wait")
                SSM.SetWaitFormDescription("Loading Deployment Settings")
                ' BeginInvoke queues the load on the UI thread and returns without waiting for it.
                ' The worker then ends after the short sleep.
                luePackage.BeginInvoke(New MethodInvoker(AddressOf LoadDeploymentSettings))
                Threading.Thread.Sleep(250)

            End If
        Catch ex As Exception
            SSM.CloseWaitForm()
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            Dim arg As String = e.Result
            ' Closes the wait form opened in BW_DoWork, once the worker has finished.
            SSM.CloseWaitForm()
        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try

    End Sub

    ''' <summary>
    ''' Validation runs first, the old flags are read before the write, and audit entries are made
    ''' only after the mapping is saved.
    ''' </summary>
    Private Sub BBI_Save_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Save.ItemClick
        Try

            Dim frnResultValidation As Integer = 0
            Dim booResultValidation As New Text.StringBuilder
            validateData("Package", True, luePackage, frnResultValidation, booResultValidation, 0, 0, 0, False)
            ' A positive error count shows the gathered messages and returns, leaving the dialog
            ' open with nothing saved.
            If frnResultValidation > 0 Then
                Using New CenteredMessageBoxForm(Me)
                    MsgBox(booResultValidation.ToString(), MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
                Return
            End If

            Dim parameterList As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter("@packageId", luePackage.EditValue),
                    New LabTech.Interfaces.QueryParameter("@locationId", LocationID)
                }

            ' The raw EditValue objects are stored in the mapping and compared with the old
            ' integer flags below.
            Dim dep_ws_new = CE_AutoDeployWorkstation.EditValue
            Dim dep_s_new = CE_AutoDeployServer.EditValue

            Dim dep_macos_new = CE_AutoDeployMacOS.EditValue
            Dim dep_linux_new = CE_AutoDeployLinux.EditValue

            ' IFNULL(MAX(...),0) gives 0 when the location has no row yet. These values are read
            ' before SavePackageMapping runs, so they capture the state before the save.
            Dim dep_workstation As Integer = getSQLValue(objHost, "SELECT IFNULL(MAX(Workstations),0) AS Workstations FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", parameterList)
            Dim dep_server As Integer = getSQLValue(objHost, "SELECT IFNULL(MAX(Servers),0) AS Servers FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", parameterList)

            Dim dep_macos As Integer = getSQLValue(objHost, "SELECT IFNULL(MAX(MacOS),0) AS MacOS FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", parameterList)
            Dim dep_linux As Integer = getSQLValue(objHost, "SELECT IFNULL(MAX(Linux),0) AS Linux FROM plugin_ixrotix_gz_deployment WHERE LocationID = @locationId", parameterList)

            Dim mapping As New PackageMappingDto() With {
                .PackageId = luePackage.EditValue,
                .PackageName = luePackage.Properties.GetDisplayText(luePackage.EditValue),
                .RmmCompanyId = ClientID,
                .RmmGroupId = LocationID,
                .Workstations = dep_ws_new,
                .Servers = dep_s_new,
                .MacOS = dep_macos_new,
                .Linux = dep_linux_new
            }

            ' The package name is sent together with the ID, taken from the lookup's display text
            ' for the selected value.
            _packagesService.SavePackageMapping(mapping, True)

            ' Each flag is audited on its own and only when it differs. For example, an old
            ' workstation value of 0 and a new value of 1 log one entry for WINWORKSTATION.
            If dep_workstation <> dep_ws_new Then
                AuditUpdateAutoDeployment(objHost, Globals.OSType.WINWORKSTATION, Location, dep_workstation, dep_ws_new)
            End If

            If dep_server <> dep_s_new Then
                AuditUpdateAutoDeployment(objHost, Globals.OSType.WINSERVER, Location, dep_server, dep_s_new)
            End If

            If dep_macos <> dep_macos_new Then
                AuditUpdateAutoDeployment(objHost, Globals.OSType.MACOS, Location, dep_macos, dep_macos_new)
            End If

            If dep_linux <> dep_linux_new Then
                AuditUpdateAutoDeployment(objHost, Globals.OSType.LINUX, Location, dep_linux, dep_linux_new)
            End If
            ' An OK result tells the caller the mapping was saved. Any exception above skips this
            ' line and keeps the dialog open.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            Using New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick
        ' Closes the dialog without writing anything.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
