' Hosts a DevExpress grid showing Advanced Threat Control block history pulled from the host's
' database. After construction, callers set ClientID, LocationID or ComputerID and then call
' loadThreatControlHistory. That method builds a SQL query from an embedded script plus filters,
' title-cases each row's status and binds the rows to the grid. Grid event handlers highlight the
' focused row and draw a notice when the grid is empty.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LabTech.Interfaces
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class ucHistoryATC
    Public Property ComputerID As Integer = 0

    Public Property ClientID As Integer = 0

    Public Property LocationID As Integer = 0

    ''' <summary>
    ''' Chooses the columns to hide: 1 hides the client column, 2 also hides location, and 3 also
    ''' hides computer; 0 and 4 hide nothing.
    ''' </summary>
    Private display As Integer = 0

    Private _ACCESSURL As String
    Private _APIKEY As String
    Private objHost As IControlCenter6

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display

    End Sub

    Sub loadThreatControlHistory()
        Try

            Dim _gzcID As Integer = Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)
            ' The current user's name fills the @UserName parameter.
            Dim _cu As LabTech.Interfaces.UserInfo = objHost.GetUser(0)

            Dim _q As New LabTech.Interfaces.ParameterizedQuery
            Dim _q_Param As New List(Of LabTech.Interfaces.IQueryParameter)

            ' All four parameters are always supplied, even when a filter below is skipped.
            _q_Param.Add(New QueryParameter("@ClientID", ClientID))
            _q_Param.Add(New QueryParameter("@LocationID", LocationID))
            _q_Param.Add(New QueryParameter("@ComputerID", ComputerID))
            _q_Param.Add(New QueryParameter("@UserName", _cu.Name))

            Dim _sb As New StringBuilder("")
            ' Each appended filter begins with AND, so the embedded script must end where an AND
            ' condition can follow.
            Using _sr As New StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.threatControlHistory.sql"))
                _sb.Append(_sr.ReadToEnd())
            End Using

            ' Example: ClientID 5, LocationID 0 and ComputerID 12 add only the client and computer
            ' filters.
            If ClientID > 0 Then
                _sb.Append(" AND c.`ClientID` = @ClientID")
            End If
            If LocationID > 0 Then
                _sb.Append(" AND c.`LocationID` = @LocationID")
            End If
            If ComputerID > 0 Then
                _sb.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            ' The ordering must come after every filter, so it is appended last.
            _sb.Append(" ORDER BY `lastBlocked` DESC")

            _q.Query = _sb.ToString
            _q.Parameters = _q_Param

            Dim _ds_atc_history As DataSet = objHost.ParameterizedQuery(_q)
            ' Clone copies only the schema; the rows are imported below after their status is
            ' rewritten, e.g. "BLOCKED" becomes "Blocked".
            Dim _ds As DataSet = _ds_atc_history.Clone()

            For Each _dr As DataRow In _ds_atc_history.Tables(0).Rows
                _dr("status") = StrConv(_dr("status"), VbStrConv.ProperCase)
                _ds.Tables(0).ImportRow(_dr)
            Next

            GC_History_ThreatControl.DataSource = _ds.Tables(0)
            GV_History_ThreatControl.BestFitColumns()

            _q = Nothing

            ' Column hiding runs only after a successful load.
            Select Case display
                Case 0
                Case 1 : GC_History_ThreatControl_Client.Visible = False
                Case 2 : GC_History_ThreatControl_Client.Visible = False : GC_History_ThreatControl_Location.Visible = False
                Case 3 : GC_History_ThreatControl_Client.Visible = False : GC_History_ThreatControl_Location.Visible = False : GC_History_ThreatControl_Computer.Visible = False
                Case 4
            End Select

        Catch ex As Exception
            ' Any failure, such as a missing resource or a query error, shows the message and
            ' leaves the grid as it was.
            MsgBox(ex.Message, vbCritical + vbOKOnly, "Ixrotix BridaTix")
        End Try

    End Sub

    ''' <summary>
    ''' Paints the focused row light blue; every other row gets its default appearance back.
    ''' </summary>
    Private Sub GV_History_ThreatControl_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_History_ThreatControl.RowStyle

        If e.RowHandle = GV_History_ThreatControl.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If

    End Sub

    ''' <summary>
    ''' With no rows, draws a grey notice centred in the empty grid area.
    ''' </summary>
    Private Sub GV_History_ThreatControl_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) Handles GV_History_ThreatControl.CustomDrawEmptyForeground

        If (TryCast(sender, GridView).RowCount = 0) Then

            Dim _msg As String = "Advanced Threat Control history unavailable, this may be because there are no events or Push Events for Advanced Threat Control has not been configured."

            Using fmt As StringFormat = New StringFormat()
            fmt.LineAlignment = StringAlignment.Center
            ' Copies Center so the text is centred both vertically and horizontally.
            fmt.Alignment = fmt.LineAlignment
            e.Graphics.DrawString(_msg, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, CType(e.Bounds.Height, Single)), fmt)
            End Using
        End If

    End Sub

End Class
