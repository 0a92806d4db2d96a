' A user control that shows ransomware detection history in a grid. Callers set ClientID,
' LocationID and ComputerID, then call loadRansomwareHistory. That method reads a SQL script
' embedded in the assembly, appends a filter for each ID above zero, runs the query through the
' host and binds a copy of the result to the grid. It then hides scope columns according to the
' display mode given to the constructor, while the grid view's event handlers highlight the
' focused row and draw a message when no rows exist.
Imports LabTech.Interfaces
Imports System.IO
Imports System.Text

Public Class ucHistoryRW
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0
    ''' <summary>
    ''' Chooses which scope columns are hidden after loading: 1 hides client, 2 also location, 3
    ''' also computer; 0 and 4 hide none.
    ''' </summary>
    Private display As Integer = 0

    Dim _ACCESSURL As String
    Dim _APIKEY As String

    'Add host variable.
    Private objHost As IControlCenter6

    ''' <summary>
    ''' The host is cast to IControlCenter6, so construction fails with a cast error if it does not
    ''' implement that interface.
    ''' </summary>
    Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = 0)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set host variables.
        Me.objHost = CType(host, IControlCenter6)

        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        Me.display = _display
    End Sub

    Public Sub loadRansomwareHistory()

        Try
            Functions._getGZComputerIDByCWAComputerID(objHost, Me.ComputerID)

            ' get currently logged in user
            Dim u As UserInfo = objHost.GetUser(0)

            Dim pQuery As New ParameterizedQuery()

            ' All four parameters are always sent; the appended filter clauses reference only the
            ' IDs that are used.
            Dim qParams As New List(Of IQueryParameter) From {
                New QueryParameter("@ClientID", CStr(Me.ClientID)),
                New QueryParameter("@LocationID", CStr(Me.LocationID)),
                New QueryParameter("@ComputerID", CStr(Me.ComputerID)),
                New QueryParameter("@UserName", u.Name)
            }

            Dim sql As New StringBuilder("")

            ' The embedded script must end where appending " AND ..." conditions is valid, such as
            ' inside a WHERE clause.
            Using reader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.ransomwareHistory.sql"))
                sql.Append(reader.ReadToEnd())
            End Using

            ' An ID of zero or less adds no filter at that level; e.g. ClientID 5, LocationID 0,
            ' ComputerID 0 adds only the client condition, listing every computer of that client.
            If Me.ClientID > 0 Then
                sql.Append(" AND c.`ClientID` = @ClientID")
            End If

            If Me.LocationID > 0 Then
                sql.Append(" AND c.`LocationID` = @LocationID")
            End If

            If Me.ComputerID > 0 Then
                sql.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            sql.Append(" ORDER BY `detectedOn` DESC")

            pQuery.Query = sql.ToString()
            pQuery.Parameters = qParams

            Dim ds As DataSet = objHost.ParameterizedQuery(pQuery)

            ' Clone copies only the schema, so rows are imported into it and the grid binds to a
            ' table separate from the returned set.
            Dim newDS = ds.Clone()
            For Each row As DataRow In ds.Tables(0).Rows
                newDS.Tables(0).ImportRow(row)
            Next

            GC_History_Ransomware.DataSource = newDS.Tables(0)
            GV_History_Ransomware.BestFitColumns()

            pQuery = Nothing

            Select Case Me.display
                Case 3
                    GC_History_Ransomware_Client.Visible = False
                    GC_History_Ransomware_Location.Visible = False
                    GC_History_Ransomware_Computer.Visible = False
                Case 2
                    GC_History_Ransomware_Client.Visible = False
                    GC_History_Ransomware_Location.Visible = False
                Case 1
                    GC_History_Ransomware_Client.Visible = False
                Case 4

            End Select
        Catch ex As Exception
            ' Any failure, such as a missing resource or query error, is shown to the user and the
            ' grid keeps its previous data.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub


    Private Sub GV_History_Ransomware_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GV_History_Ransomware.RowStyle
        ' Custom Style for focused row
        If (e.RowHandle = GV_History_Ransomware.FocusedRowHandle) Then
            ' The other rows are reset so the highlight follows focus as it moves.
            e.Appearance.BackColor = Color.FromArgb(255, &H99, &HCB, &HFF)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_Ransomware_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_History_Ransomware.CustomDrawEmptyForeground
        ' Drawn only when the view has no rows, centred both horizontally and vertically.
        If (TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).RowCount = 0) Then
            Dim newLine As String = "Ransomware history unavailable, this may be because there are no events or Push Events for Ransomware Mitigation has not been configured."

            Dim myFormat As New StringFormat()
            myFormat.LineAlignment = StringAlignment.Center
            ' Alignment copies Center from LineAlignment.
            myFormat.Alignment = myFormat.LineAlignment
            e.Graphics.DrawString(newLine, e.Appearance.Font, System.Drawing.SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, CSng(e.Bounds.Height)), myFormat)
            myFormat.Dispose()
        End If
    End Sub
End Class
