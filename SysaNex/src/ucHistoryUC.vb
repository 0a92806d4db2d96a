' Loads web traffic scan history into a DevExpress grid from a SQL script embedded in the
' assembly, narrowed by client, location and computer. The constructor stores the host, access
' values and display mode, and callers set the three ID properties before calling
' loadUserControlHistory. After loading, the display mode decides which companion grids stay
' visible. Two grid event handlers highlight the focused row and draw a notice when the grid is
' empty.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Text
Imports LabTech.Interfaces
Imports System.IO

Public Class ucHistoryUC

    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0

    ''' <summary>
    ''' Display mode read by loadUserControlHistory; 0 and any value without a case leave every grid
    ''' visible.
    ''' </summary>
    Private display As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String
    Private objHost As LabTech.Interfaces.IControlCenter6

    Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)

        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display

    End Sub

    Public Sub loadUserControlHistory()

        Try


            Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)
            ' The host user's name is passed as @UserName, alongside the three IDs.
            Dim user As LabTech.Interfaces.UserInfo = objHost.GetUser(0)

            Dim parameterized = New ParameterizedQuery()

            Dim parameters = New List(Of IQueryParameter)
            parameters.Add(New QueryParameter("@ClientID", ClientID))
            parameters.Add(New QueryParameter("@LocationID", LocationID))
            parameters.Add(New QueryParameter("@ComputerID", ComputerID))
            parameters.Add(New QueryParameter("@UserName", user.Name))

            Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim myStream As Stream = myAssembly.GetManifestResourceStream("SysaNex.userControlHistory.sql")
            Dim SQL As New StringBuilder("")

            Using sr As New StreamReader(myStream)
                SQL.Append(sr.ReadToEnd())
            End Using

            ' Each filter is added only for an ID above zero, so zero means no restriction at that
            ' level. The script text must end where an AND clause can follow.
            If ClientID > 0 Then
                SQL.Append(" AND c.`ClientID` = @ClientID")
            End If

            If LocationID > 0 Then
                SQL.Append(" AND c.`LocationID` = @LocationID")
            End If

            If ComputerID > 0 Then
                SQL.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            SQL.Append(" ORDER BY `lastBlocked` DESC")

            parameterized.Query = SQL.ToString()
            parameterized.Parameters = parameters
            Dim ds As DataSet = objHost.ParameterizedQuery(parameterized)


            ' Clone copies only the table structure, so every row is re-added below after its
            ' status is recased.
            Dim dataTable As DataSet = ds.Clone()

            For Each r As DataRow In ds.Tables(0).Rows

                ' Proper casing turns a status such as "ALLOWED" or "allowed" into "Allowed".
                r("status") = StrConv(r("status"), VbStrConv.ProperCase)
                dataTable.Tables(0).ImportRow(r)
            Next

            GC_History_UserControl.DataSource = dataTable.Tables(0)
            GV_History_UserControl.BestFitColumns()


            parameterized = Nothing

            ' Each case hides more grids, from only the client grid up to all three.
            Select Case display
                Case 3 'popup
                    GC_History_UserControl_Client.Visible = False
                    GC_History_UserControl_Location.Visible = False
                    GC_History_UserControl_Computer.Visible = False
                    Exit Sub
                Case 2 'location/computer
                    GC_History_UserControl_Client.Visible = False
                    GC_History_UserControl_Location.Visible = False
                    Exit Sub
                Case 1 'computer
                    GC_History_UserControl_Client.Visible = False
                    Exit Sub
                Case 4 'general
                    Exit Sub
            End Select

        Catch ex As Exception
            ' On any failure the message is shown, and the grid keeps whatever data source it
            ' already had.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try

    End Sub

    Private Sub GV_History_UserControl_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_History_UserControl.RowStyle

        ' Only the focused row gets the blue background; resetting the other rows clears any
        ' highlight left over from an earlier focus.
        If e.RowHandle = Me.GV_History_UserControl.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If


    End Sub

    Private Sub GV_History_UserControl_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) Handles GV_History_UserControl.CustomDrawEmptyForeground
        ' The notice is drawn only when the view has no rows, centred both ways in the empty area.
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim message As String = "Web Traffic Scan history unavailable, this may be because there are no events or Push Events for Web Traffic Scan has not been configured."
            Dim stringFormat As StringFormat = New StringFormat()
            stringFormat.LineAlignment = StringAlignment.Center
            ' Horizontal alignment copies the vertical value, so both are Center.
            stringFormat.Alignment = stringFormat.LineAlignment
            e.Graphics.DrawString(message, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), stringFormat)
            stringFormat.Dispose()
        End If
    End Sub

End Class
