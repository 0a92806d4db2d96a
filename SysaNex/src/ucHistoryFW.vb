Imports System.IO
Imports System.Reflection
Imports System.Text
Imports LabTech.Interfaces
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Firewall blocks pushed by the service (event type "fw"), read from
''' plugin_ixrotix_gz_history_fw for the computers the current user may see.
''' </summary>
Public Class ucHistoryFW

    ''' <summary>
    ''' A value of zero or less means no filter on that level, though all three IDs are still sent
    ''' as query parameters.
    ''' </summary>
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0

    ''' <summary>
    ''' Set from the constructor's optional argument; values other than 1, 2 or 3 leave every column
    ''' visible.
    ''' </summary>
    Dim display As Integer = 0

    Private _ACCESSURL As String
    Private _APIKEY As String

    Dim objHost As IControlCenter6

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)
        InitializeComponent()

        ' The host is stored in an IControlCenter6 field, so the object passed in must also
        ' implement that interface or this assignment fails at run time.
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display
    End Sub

    Public Sub loadFirewallHistory()
        Try
            Dim currentuser As UserInfo = objHost.GetUser(0)
            Dim q As New ParameterizedQuery
            Dim parameters As New List(Of IQueryParameter) From {
                New QueryParameter("@ClientID", CStr(ClientID)),
                New QueryParameter("@LocationID", CStr(LocationID)),
                New QueryParameter("@ComputerID", CStr(ComputerID)),
                New QueryParameter("@UserName", currentuser.Name)
            }

            Dim Query As New StringBuilder("")
            ' The resource name must match the namespace plus the file name; if the stream is
            ' missing, the reader throws and control goes to the Catch below.
            Using reader As New StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.firewallHistory.sql"))
                Query.Append(reader.ReadToEnd())
            End Using

            ' The embedded SQL ends inside its WHERE clause; an ID of zero or less adds no filter.
            If ClientID > 0 Then Query.Append(" AND c.`ClientID` = @ClientID")
            If LocationID > 0 Then Query.Append(" AND c.`LocationID` = @LocationID")
            If ComputerID > 0 Then Query.Append(" AND c.`ComputerID` = @ComputerID")

            ' This must come after every filter so the newest blocks are listed first.
            Query.Append(" ORDER BY `lastBlocked` DESC")

            q.Query = Query.ToString()
            q.Parameters = parameters

            Dim _datatable As DataSet = objHost.ParameterizedQuery(q)
            ' Clone copies only the schema, so each row is imported after its status is put in
            ' proper case, e.g. "blocked" becomes "Blocked"; a null status becomes an empty
            ' string.
            Dim _result As DataSet = _datatable.Clone
            For Each row As DataRow In _datatable.Tables(0).Rows
                row("status") = StrConv(row("status").ToString, VbStrConv.ProperCase)
                _result.Tables(0).ImportRow(row)
            Next

            ' The grid is bound before any column is hidden.
            GC_History_FW.DataSource = _result.Tables(0)
            GV_History_FW.BestFitColumns()

            q = Nothing

            ' 1 hides the client, 2 also the location, 3 also the computer.
            Select Case display
                Case 3
                    GC_History_FW_Client.Visible = False
                    GC_History_FW_Location.Visible = False
                    GC_History_FW_Computer.Visible = False
                Case 2
                    GC_History_FW_Client.Visible = False
                    GC_History_FW_Location.Visible = False
                Case 1
                    GC_History_FW_Client.Visible = False
            End Select

        Catch ex As Exception
            ' On any failure the grid keeps whatever data source it already had.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub GV_History_FW_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_History_FW.RowStyle
        ' Resetting every other row keeps the highlight only on the focused row.
        If e.RowHandle = GV_History_FW.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_FW_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) Handles GV_History_FW.CustomDrawEmptyForeground
        ' The hint is drawn only while the view has no rows.
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim Text As String = "Firewall history unavailable, this may be because there are no events or Push Events for Firewall has not been configured."
            Dim format As StringFormat = New StringFormat()
            format.LineAlignment = StringAlignment.Center
            ' Copying the vertical alignment centres the message both ways.
            format.Alignment = format.LineAlignment
            e.Graphics.DrawString(Text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
            format.Dispose()
        End If
    End Sub

End Class
