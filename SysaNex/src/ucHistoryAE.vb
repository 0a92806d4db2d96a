' Loads anti-exploit event history from the host database for one computer, location or client and
' shows it in a grid. The constructor keeps the host, URL, key and a display mode. Callers set the
' ID properties, then call loadAntiexploitHistory, which reads a base query from an embedded SQL
' resource, appends filters, title-cases the action column and binds the result. Two grid handlers
' highlight the focused row and draw a notice when there are no rows.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports LabTech.Interfaces
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class ucHistoryAE

    ''' <summary>
    ''' A value of zero or less adds no filter on that column.
    ''' </summary>
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0

    ''' <summary>
    ''' A value of 1 hides the client column, 2 also hides the location column and 3 also hides the
    ''' computer column; any other value hides none.
    ''' </summary>
    Dim display As Integer = 0

    Private _ACCESSURL As String
    Private _APIKEY As String

    Dim objHost As IControlCenter6

    Public Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' The ID properties must be set before this is called; with all of them at zero, every row of
    ''' the base query is returned. Any exception is shown in a message box and the grid is left
    ''' unchanged.
    ''' </summary>
    Public Sub loadAntiexploitHistory()
        Try
            'id computere GZ
            Dim RecordID As String = Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)
            Dim currentuser As UserInfo = objHost.GetUser(0)
            Dim q As New ParameterizedQuery
            ' All four parameters are always passed, even when their filter is not appended.
            Dim parameters As New List(Of IQueryParameter)
            parameters.Add(New QueryParameter("@ClientID", CStr(ClientID))) ' LabTech database access
            parameters.Add(New QueryParameter("@LocationID", CStr(LocationID))) ' LabTech database access
            parameters.Add(New QueryParameter("@ComputerID", CStr(ComputerID))) ' LabTech database access
            parameters.Add(New QueryParameter("@UserName", currentuser.Name)) ' LabTech database access


            Dim Query As New StringBuilder("")

            Using reader As New StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.antiexploitHistory.sql"))
                Query.Append(reader.ReadToEnd())
            End Using

            ' Filters are joined with AND, so the resource text must end in a WHERE clause and
            ' alias the computer table as c. With ClientID 5 and the others 0, only the client
            ' filter is added.
            If ClientID > 0 Then
                Query.Append(" AND c.`ClientID` = @ClientID")
            End If
            If LocationID > 0 Then
                Query.Append(" AND c.`LocationID` = @LocationID")
            End If

            If ComputerID > 0 Then
                Query.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            Query.Append(" ORDER BY `timestamp` DESC")

            q.Query = Query.ToString()
            q.Parameters = parameters

            Dim _datatable As DataSet = objHost.ParameterizedQuery(q)

            ' Clone copies only the schema; each row's action is rewritten before import, so
            ' "blocked exploit" becomes "Blocked Exploit".
            Dim _result As DataSet = _datatable.Clone
            For Each row As DataRow In _datatable.Tables(0).Rows
                row("action") = StrConv(row("action"), VbStrConv.ProperCase)
                _result.Tables(0).ImportRow(row)
            Next

            GC_History_Antiexploit.DataSource = _result.Tables(0)
            GV_History_Antiexploit.BestFitColumns()

            q = Nothing

            Select Case display
                Case 3
                    GC_History_Antiexploit_Client.Visible = False
                    GC_History_Antiexploit_Location.Visible = False
                    GC_History_Antiexploit_Computer.Visible = False
                Case 2
                    GC_History_Antiexploit_Client.Visible = False
                    GC_History_Antiexploit_Location.Visible = False
                Case 1
                    GC_History_Antiexploit_Client.Visible = False
                Case 4 ' Assume everything is visible
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub GV_History_Antiexploit_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GV_History_Antiexploit.RowStyle
        ' Resetting non-focused rows clears the highlight when focus moves.
        If e.RowHandle = GV_History_Antiexploit.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_Antiexploit_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) Handles GV_History_Antiexploit.CustomDrawEmptyForeground
        If TryCast(sender, GridView).RowCount = 0 Then
            Dim Text As String = "Advanced Anti-Exploit history unavailable, this may be because there are no events or Push Events for Advanced Anti-Exploit has not been configured."
            Using format As StringFormat = New StringFormat()
                format.LineAlignment = StringAlignment.Center
                ' Copying the vertical alignment centres the text on both axes.
                format.Alignment = format.LineAlignment
                e.Graphics.DrawString(Text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), format)
            End Using
        End If
    End Sub

End Class
