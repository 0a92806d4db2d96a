' Lets the user pick a package for one client and location and saves that choice as a package
' mapping. On load, the form hands the "loadPackageList" job to the BW work handler, which shows a
' wait form and queues loadPackageList back onto the UI thread. loadPackageList fills the dropdown
' from the packages service and preselects the current package. Save validates the selection, then
' sends it to the same service. ClientID and LocationID must be set before the form loads, because
' every service call reads them.
Imports System.Text
Imports SysaNex.PackagesService
Imports LabTech.Interfaces

Public Class frmChangePackage
    Dim objHost As IControlCenter6
    Dim _ACCESSURL As String
    Dim _APIKEY As String
    Public Property ClientID As Integer
    Public Property LocationID As Integer
    Public Property GZCustomerID As String

    Public Property _packagesService As PackagesService

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String)
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        ' Built once here from the host, URL and key, then shared by loading and saving.
        _packagesService = New PackagesService(objHost, _ACCESSURL, _APIKEY)
    End Sub

    Private Sub frmChangePackage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.favicon

        ' A second start is skipped while the earlier work is still running.
        If BW.IsBusy <> True Then
            BW.RunWorkerAsync("loadPackageList")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread because it sets control properties. If GetPackages throws, the error
    ''' is shown and the list keeps only the placeholder row, but the current package is still
    ''' looked up.
    ''' </summary>
    Public Sub loadPackageList()
        Try
            'Create new table to store packages
            Dim dtList As New DataTable()
            dtList.Columns.Add("PackageID", GetType(String))
            dtList.Columns.Add("PackageName", GetType(String))
            ' The placeholder row comes first so the dropdown always has an entry, with "0"
            ' meaning no package.
            dtList.Rows.Add("0", "Not Selected")

            Dim oBW As New Generic.List(Of PackageInfoDto)

            Try
                oBW = _packagesService.GetPackages(ClientID)
            Catch ex As Exception
                Using dlg As New CenteredMessageBoxForm(Me)
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
            End Try

            For Each Item In oBW
                dtList.Rows.Add(Item.Id, Item.Name)
            Next

            luePackage.Properties.DataSource = dtList
            luePackage.Properties.DisplayMember = "PackageName"
            luePackage.Properties.ValueMember = "PackageID"

            'Increase number of visible rows in dropdown list proportionally
            If dtList.Rows.Count < 10 Then
                luePackage.Properties.DropDownRows = dtList.Rows.Count
            Else
                luePackage.Properties.DropDownRows = 10
            End If

            Dim packageID As String = _packagesService.GetCurrentPackageId(ClientID, LocationID)
            ' Selection works by matching this ID against the PackageID column, so an ID not in
            ' the list leaves nothing visibly chosen.
            luePackage.EditValue = packageID
        Catch ex As Exception
            Using dlg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub


    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        'Get the Type of work for this thread
        Dim type As String = e.Argument
        e.Result = type

        SSM.ShowWaitForm()

        Try

            ' The argument names the job. Only "loadPackageList" does anything; other values just
            ' show the wait form.
            If type = "loadPackageList" Then
                'Loading Package List
                SSM.SetWaitFormCaption("Please Wait")
                SSM.SetWaitFormDescription("Loading Package Details")
                ' BeginInvoke only queues the load on the UI thread and returns at once. The short
                ' sleep keeps this handler running briefly before completion closes the wait form.
                luePackage.BeginInvoke(New MethodInvoker(AddressOf loadPackageList))

                Threading.Thread.Sleep(250)
            End If

        Catch ex As Exception
            SSM.CloseWaitForm()
            Using dlg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Try
            'Get the Return Result of this type/thread
            Dim result As String = CType(e.Result, String)
            ' The wait form opened in the work handler is closed here once that handler returns.
            SSM.CloseWaitForm()

        Catch ex As Exception
            Using dlg As New CenteredMessageBoxForm(Me)
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
            End Using
        End Try
    End Sub

    Private Sub BBI_Save_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Save.ItemClick
        Try

            Dim valCount As Integer = 0
            Dim valString As New StringBuilder
            ' validateData reports problems by incrementing valCount and appending text to
            ' valString. Any count above zero shows the text and stops the save.
            validateData("Package", True, luePackage, valCount, valString, 0, 0, 0, False)

            If valCount > 0 Then
                Using dlg As New CenteredMessageBoxForm(Me)
                    MsgBox(valString.ToString, MsgBoxStyle.Critical, "Ixrotix BridaTix")
                End Using
                Exit Sub
            End If

            ' The package name is the dropdown's display text for the chosen ID, looked up from
            ' the loaded table.
            Dim packageMapping As New PackageMappingDto() With {
                    .PackageId = luePackage.EditValue,
                    .RmmCompanyId = ClientID,
                    .RmmGroupId = LocationID,
                    .PackageName = luePackage.Properties.GetDisplayText(luePackage.EditValue)
                }

            _packagesService.SavePackageMapping(packageMapping, False)

            ' An OK result tells the caller the mapping was saved. If saving throws, only a
            ' message is shown and the dialog stays open.
            DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BBI_Cancel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Cancel.ItemClick
        DialogResult = DialogResult.Cancel
    End Sub
End Class
