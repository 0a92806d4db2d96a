' Loads sandbox analyzer event history from the host's database into a grid and styles that grid.
' The caller sets ComputerID, ClientID and LocationID, then calls loadSandboxAnalyzerHistory. That
' method builds a query from an embedded SQL resource, adds a filter for each ID above zero,
' title-cases the threat types and binds the result. The display value given to the constructor
' then chooses which scope columns stay visible. Two grid event handlers highlight the focused row
' and draw a notice when there are no rows.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports LabTech.Interfaces

Public Class ucHistorySA

    Public Property ComputerID() As Integer = 0
    Public Property ClientID() As Integer = 0
    Public Property LocationID() As Integer = 0
    ''' <summary>
    ''' Column-visibility mode taken from the constructor and used only after the data is bound.
    ''' </summary>
    Private display As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String
    Private objHost As IControlCenter6

    Public Sub New(ByRef host As IControlCenter, ByVal ACCESSURL As String, ByVal APIKEY As String, Optional ByVal _display As Integer = 0)
        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display
    End Sub

    Public Sub loadSandboxAnalyzerHistory()
        Try
            _getGZComputerIDByCWAComputerID(objHost, Me.ComputerID)
            Dim current_user As UserInfo = objHost.GetUser(0)
            Dim pq As New ParameterizedQuery
            ' All four parameters are always passed, even when the matching filter is not appended
            ' below.
            Dim parameters As New List(Of IQueryParameter) From {
                New QueryParameter("@ClientID", ClientID),
                New QueryParameter("@LocationID", LocationID),
                New QueryParameter("@ComputerID", ComputerID),
                New QueryParameter("@UserName", current_user.Name)
            }
            ' The appended " AND" clauses rely on the embedded query ending inside a WHERE
            ' condition.
            Dim sqlQuery As New StringBuilder("")
            Using sr As StreamReader = New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.sandboxAnalyzerHistory.sql"))
                sqlQuery.Append(sr.ReadToEnd)
            End Using
            ' An ID of zero, the default, adds no filter, so that scope is not narrowed.
            If ClientID > 0 Then
                sqlQuery.Append(" AND c.`ClientID` = @ClientID")
            End If
            If LocationID > 0 Then
                sqlQuery.Append(" AND c.`LocationID` = @LocationID")
            End If
            If ComputerID > 0 Then
                sqlQuery.Append(" AND c.`ComputerID` = @ComputerID")
            End If
            ' Rows sort ascending by detectionTime, and ties sort by eventGuid descending.
            sqlQuery.Append(" ORDER BY `detectionTime`,  `eventGuid` DESC")
            pq.Query = sqlQuery.ToString()
            pq.Parameters = parameters

            Dim HistoryWebUserSessions As New DataSet
            Dim HistoryWebUserSessions2 As New DataSet
            HistoryWebUserSessions = objHost.ParameterizedQuery(pq)
            ' Clone copies only the schema, so the loop below fills the bound table row by row.
            HistoryWebUserSessions2 = HistoryWebUserSessions.Clone
            For Each r As DataRow In HistoryWebUserSessions.Tables(0).Rows
                ' Proper case turns a value such as "TROJAN" into "Trojan" before display.
                r.Item("threatType") = StrConv(r.Item("threatType"), VbStrConv.ProperCase)
                HistoryWebUserSessions2.Tables(0).ImportRow(r)
            Next
            GC_History_SandboxAnalyzer.DataSource = HistoryWebUserSessions2.Tables(0)
            GV_History_SandboxAnalyzer.BestFitColumns()

            pq = Nothing

            ' 3 hides client, location and computer, 2 hides client and location, and 1 hides
            ' client. Any other value, including 0 and 4, leaves all three shown.
            Select Case display
                Case 3
                    GC_History_SandboxAnalyzer_Client.Visible = False
                    GC_History_SandboxAnalyzer_Location.Visible = False
                    GC_History_SandboxAnalyzer_Computer.Visible = False
                Case 2
                    GC_History_SandboxAnalyzer_Client.Visible = False
                    GC_History_SandboxAnalyzer_Location.Visible = False
                Case 1
                    GC_History_SandboxAnalyzer_Client.Visible = False
                Case 4
            End Select

        Catch ex As Exception
            ' Any failure in the load shows only the message, and the grid keeps its previous data
            ' source.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub


    Private Sub GV_History_SandboxAnalyzer_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GV_History_SandboxAnalyzer.RowStyle
        If e.RowHandle = Me.GV_History_SandboxAnalyzer.FocusedRowHandle Then
            ' Only the focused row gets the fixed light-blue background, and all other rows are
            ' reset to their default appearance.
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_SandboxAnalyzer_CustomDrawEmptyForeground(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_History_SandboxAnalyzer.CustomDrawEmptyForeground
        Dim view As GridView = TryCast(sender, GridView)
        If view.RowCount = 0 Then
            Dim text As String = "Sandbox Analyzer history unavailable, this may be because there are no events or Push Events for SandboxAnalyzer has not been configured."
            Using f As New StringFormat()
                f.LineAlignment = StringAlignment.Center
                ' This copies the vertical centering to the horizontal axis, so the text is
                ' centered both ways within the empty view's bounds.
                f.Alignment = f.LineAlignment
                e.Graphics.DrawString(text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), f)
            End Using
        End If
    End Sub
End Class
