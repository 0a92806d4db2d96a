' Loads antiphishing history for a client, location or computer into a grid and adjusts how the
' grid looks. The constructor stores the host, the access settings and a display mode. Callers set
' the ID properties and then call loadAntiphishingHistory. It builds a filtered query from an
' embedded SQL resource, runs it through the host, proper-cases the status text and binds the
' result. The display mode then hides grid columns. Two grid event handlers highlight the focused
' row and draw a message when there are no rows.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports LabTech.Interfaces
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid


Public Class ucHistoryAph
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0
    ''' <summary>
    ''' Column display mode: 1 hides the client column, 2 also hides location, 3 also hides
    ''' computer, and any other value hides none.
    ''' </summary>
    Private display As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String

    Dim objHost As IControlCenter6
    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional ByVal _display As Integer = 0)
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display
    End Sub
    Sub loadAntiphishingHistory()
        Try
            Dim gzComputerID = _getGZComputerIDByCWAComputerID(objHost, ComputerID)
            Dim currentUser As UserInfo = objHost.GetUser(0)
            Dim q As New ParameterizedQuery()
            ' All four parameters are always passed, bound by name to whatever the resource SQL
            ' and the appended filters reference.
            Dim currentUserParam As New List(Of IQueryParameter)() From {
                New QueryParameter("@ClientID", ClientID),
                New QueryParameter("@LocationID", LocationID),
                New QueryParameter("@ComputerID", ComputerID),
                New QueryParameter("@UserName", currentUser.Name)
            }

            Dim rSQLquery As New StringBuilder("")
            Using reader = New StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.antiphishingHistory.sql"))
                rSQLquery.Append(reader.ReadToEnd())
            End Using


            ' An ID of zero or less adds no filter, so with all three at 0 every row the base
            ' query returns is listed; the resource text must end where an " AND" clause can
            ' follow.
            If ClientID > 0 Then
                rSQLquery.Append(" AND c.`ClientID` = @ClientID")
            End If
            If LocationID > 0 Then
                rSQLquery.Append(" AND c.`LocationID` = @LocationID")
            End If
            If ComputerID > 0 Then
                rSQLquery.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            rSQLquery.Append(" ORDER BY `lastBlocked` DESC")

            q.Query = rSQLquery.ToString()
            q.Parameters = currentUserParam
            Dim dt As New DataSet
            Dim dtAph As New DataSet
            dt = objHost.ParameterizedQuery(q)
            ' Clone copies the schema without rows, and each row is imported after its status is
            ' rewritten, so "BLOCKED" becomes "Blocked".
            dtAph = dt.Clone
            For Each dr As DataRow In dt.Tables(0).Rows
                dr.Item("status") = StrConv(dr.Item("status"), VbStrConv.ProperCase)
                dtAph.Tables(0).ImportRow(dr)
            Next
            GC_History_Antiphishing.DataSource = dtAph.Tables(0)
            GV_History_Antiphishing.BestFitColumns()
            q = Nothing
            Select Case display
                Case 3
                    GC_History_Antiphishing_Client.Visible = False
                    GC_History_Antiphishing_Location.Visible = False
                    GC_History_Antiphishing_Computer.Visible = False
                Case 2
                    GC_History_Antiphishing_Client.Visible = False
                    GC_History_Antiphishing_Location.Visible = False
                Case 1
                    GC_History_Antiphishing_Client.Visible = False
                ' Mode 4, like any unlisted value, leaves all columns visible.
                Case 4

            End Select
        Catch ex As Exception
            ' A failure in the lookup, resource read or query is shown in a message box instead of
            ' being raised to the caller.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub GV_History_ThreatControl_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_History_Antiphishing.RowStyle
        ' Only the focused row gets the light blue back colour; Reset returns every other row to
        ' the default appearance.
        If e.RowHandle = GV_History_Antiphishing.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_ThreatControl_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_History_Antiphishing.CustomDrawEmptyForeground
        If (TryCast(sender, GridView)).RowCount = 0 Then
            Dim emptyText As String = "Antiphishing history unavailable, this may be because there are no events or Push Events for Antiphishing has not been configured."
            Using format As New StringFormat()
            format.LineAlignment = StringAlignment.Center
            ' Both alignments are Center, so the message sits in the middle of the empty grid
            ' area.
            format.Alignment = format.LineAlignment
            e.Graphics.DrawString(emptyText, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
            End Using
        End If
    End Sub
End Class
