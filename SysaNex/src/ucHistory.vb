' Shows a grid of remote command results for a fixed set of command IDs, limited to computers the
' current host user is linked to and optionally to one client or location. The constructor stores
' the display mode and builds the row context menu from it. loadDeploymentHistory later runs the
' query through the host, fills the grid and hides columns for that same mode. A background worker
' can trigger the load by posting it to the grid's UI thread. Right-clicking a row focuses it, and
' the menu handlers read that row's ComputerID to open host screens.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports LabTech.Interfaces

Public Class ucHistory

    ''' <summary>
    ''' Zero or less means no client filter, and LocationID works the same way; both are read only
    ''' when loadDeploymentHistory runs, so set them before loading.
    ''' </summary>
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0
    ''' <summary>
    ''' Mode 1 and mode 2 each drop one menu item and hide grid columns; any other value shows all
    ''' columns and all three items.
    ''' </summary>
    Private Display As Integer = 0
    Private _ACCESSURL, _APIKEY As String

#Region "   Context Menu "

    Private cmHistory As New ContextMenu
    Friend WithEvents miClient As New MenuItem
    Friend WithEvents miLocation As New MenuItem
    Friend WithEvents miComputer As New MenuItem

    ''' <summary>
    ''' Depends on Display, so the constructor sets Display before calling it. Mode 1 leaves out the
    ''' client item, mode 2 leaves out the location item, and any other mode adds all three.
    ''' </summary>
    Private Sub createContextMenu()
        miClient.Index = 0
        miClient.Text = "Launch Client Screen"
        miLocation.Index = 1
        miLocation.Text = "Launch Location Screen"
        miComputer.Index = 2
        miComputer.Text = "Launch Computer Screen"

        Select Case Display
            Case 1
                cmHistory.MenuItems.Add(miLocation)
                cmHistory.MenuItems.Add(miComputer)
            Case 2
                cmHistory.MenuItems.Add(miClient)
                cmHistory.MenuItems.Add(miComputer)
            Case Else
                cmHistory.MenuItems.Add(miClient)
                cmHistory.MenuItems.Add(miLocation)
                cmHistory.MenuItems.Add(miComputer)
        End Select
    End Sub

#End Region

    Private objHost As IControlCenter6

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)
        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
        ' Add any initialization after the InitializeComponent() call.
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        Display = _display

        createContextMenu()
    End Sub

    Public Sub loadDeploymentHistory()
        Try
            objHost.GetUser(0)
            ' All three parameters are always passed, but the client and location ones are only
            ' referenced if the filters below are appended.
            Dim params = New List(Of IQueryParameter) From {
                New QueryParameter("@UserName", objHost.GetUser(0).Name),
                New QueryParameter("@ClientID", CStr(ClientID)),
                New QueryParameter("@LocationID", CStr(LocationID))
            }
            ' The joins to usersec and users on the current user's name keep only commands on
            ' computers linked to that user. Status 3 becomes Success, 4 becomes Failed, and any
            ' other value shows as Pending/Executing.
            Dim sb_sql = New Text.StringBuilder("SELECT cmd.`cmdid`," &
" cmd.`command`," &
" cmd.`ComputerID`," &
" cl.`Name` as 'Client'," &
" l.`Name` as 'Location'," &
" c.`Name`," &
" r.`name` as 'CommandName'," &
" CASE cmd.`Status` WHEN '3' THEN 'Success' WHEN '4' THEN 'Failed' ELSE 'Pending/Executing' END as 'Status'," &
" cmd.`Output`," &
" cmd.`DateUpdated` " &
"FROM commands cmd " &
"LEFT JOIN `Computers` c ON (c.`ComputerID` = cmd.`ComputerID`) " &
"LEFT JOIN `Clients` cl ON (c.`ClientID` = cl.`ClientID`) " &
" LEFT JOIN `Locations` l ON (c.`LocationID` = l.`LocationID`)" &
" LEFT JOIN `remotecommands` r ON (r.`ID` = cmd.`command`)" &
" JOIN `usersec` ON (usersec.`computerid` = c.`computerid`)" &
" JOIN `users` ON (users.`userid` = usersec.`UserID`)" &
" WHERE`users`.name = @UserName" &
" AND cmd.`command` IN (1070,1071,1072,1073,1074,1075)")
            ' Example: with ClientID 5 and LocationID 0, only the client condition is appended, so
            ' every location of client 5 is listed.
            If ClientID > 0 Then sb_sql.Append(" AND c.`ClientID` = @ClientID")
            If LocationID > 0 Then sb_sql.Append(" AND c.`LocationID` = @LocationID")

            'Deployment Policy Screen
            'Do not show the client or location columns
            Select Case Display
                Case 1
                    GV_DeploymentHistory.Columns("Client").Visible = False
                    miClient.Enabled = False
                Case 2
                    GV_DeploymentHistory.Columns("Location").Visible = False
                    GV_DeploymentHistory.Columns("Client").Visible = False
                    miLocation.Enabled = False
            End Select

            Dim query As New ParameterizedQuery With {
                .Query = sb_sql.ToString,
                .Parameters = params
            }
            ' Only the first table of the result is bound. BestFitColumns sizes the columns to the
            ' loaded data, so it must come after the DataSource assignment.
            GC_DeploymentHistory.DataSource = objHost.ParameterizedQuery(query).Tables(0)
            GV_DeploymentHistory.BestFitColumns()
            query = Nothing
        Catch ex As Exception
            ' Any failure is shown in a message box, including a column name not found in the hide
            ' step. Because the DataSource line is never reached, the grid keeps its previous
            ' data.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with the ShowWaitForm call in BW_LoadData_DoWork.
    ''' </summary>
    Private Sub BW_LoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_LoadData.RunWorkerCompleted
        SSM.CloseWaitForm()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so the load is posted to the grid's UI thread with BeginInvoke
    ''' instead of being called directly. Any argument other than the string LoadCommandHistory
    ''' loads nothing.
    ''' </summary>
    Private Sub BW_LoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_LoadData.DoWork
        Dim eArg As String = DirectCast(e.Argument, String)
        SSM.ShowWaitForm()
        If eArg = "LoadCommandHistory" Then
            GC_DeploymentHistory.BeginInvoke(New MethodInvoker(AddressOf loadDeploymentHistory))
        End If
    End Sub


    Private Sub GV_DeploymentHistory_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GV_DeploymentHistory.RowStyle
        ' Only the focused row gets the light blue background; Reset on every other row clears the
        ' highlight left from an earlier focus.
        If e.RowHandle = GV_DeploymentHistory.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_DeploymentHistory_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_DeploymentHistory.CustomDrawEmptyForeground
        ' Draws placeholder text in the middle of the empty grid area when there are no rows to
        ' show.
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim text = "No Records Found."
            Dim format As New System.Drawing.StringFormat
            format.LineAlignment = StringAlignment.Center
            ' Copying LineAlignment centers the text horizontally as well as vertically.
            format.Alignment = format.LineAlignment
            e.Graphics.DrawString(text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
        End If
    End Sub


#Region "   Row Popup Menu "

    Private Sub GV_DeploymentHistory_PopupMenuShowing(ByVal sender As System.Object,
                    ByVal e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) _
                    Handles GV_DeploymentHistory.PopupMenuShowing
        Try
            Dim View As GridView = DirectCast(sender, GridView)
            ' Right-clicks outside data rows, such as on headers or empty space, show no menu.
            Dim info As GridHitInfo = View.CalcHitInfo(e.Point)
            If info.InRow Then
                'set the focused row to make it easier to see which record the menu applies to
                View.FocusedRowHandle = info.RowHandle
                ' The menu opens at the click point, relative to the grid control.
                cmHistory.Show(GV_DeploymentHistory.GridControl, e.Point)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the focused row's computer through the host to find its client. A zero ID opens
    ''' nothing, and an empty cell makes CInt throw, which the catch reports.
    ''' </summary>
    Private Sub miClient_ItemClick(sender As Object, e As EventArgs) Handles miClient.Click
        Try
            Dim _computerID As Integer = 0
            If TypeOf sender Is System.Windows.Forms.MenuItem Then
                _computerID = CInt(GV_DeploymentHistory.GetRowCellValue(GV_DeploymentHistory.FocusedRowHandle, "ComputerID"))
            End If
            If _computerID > 0 Then
                Dim computerInfo = objHost.GetComputer(_computerID)
                objHost.OpenClientScreen(computerInfo.ClientID, "Ixrotix BridaTix")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Same steps as miClient_ItemClick, but opens the computer's location screen.
    ''' </summary>
    Private Sub miLocation_ItemClick(sender As Object, e As EventArgs) Handles miLocation.Click
        Try
            Dim _computerID As Integer = 0
            If TypeOf sender Is System.Windows.Forms.MenuItem Then
                _computerID = CInt(GV_DeploymentHistory.GetRowCellValue(GV_DeploymentHistory.FocusedRowHandle, "ComputerID"))
            End If
            If _computerID > 0 Then
                Dim computerInfo = objHost.GetComputer(_computerID)
                objHost.OpenLocationScreen(computerInfo.LocationID, "Ixrotix BridaTix")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same steps as miClient_ItemClick, but opens the screen for the computer itself.
    ''' </summary>
    Private Sub miComputer_ItemClick(sender As Object, e As EventArgs) Handles miComputer.Click
        Try
            Dim _computerID As Integer = 0
            If TypeOf sender Is System.Windows.Forms.MenuItem Then
                _computerID = CInt(GV_DeploymentHistory.GetRowCellValue(GV_DeploymentHistory.FocusedRowHandle, "ComputerID"))
            End If
            If _computerID > 0 Then
                Dim computerInfo = objHost.GetComputer(_computerID)
                objHost.OpenComputerScreen(computerInfo.ComputerID, "Ixrotix BridaTix")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region
End Class
