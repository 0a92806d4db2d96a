''' <summary>
''' A user control that loads network attack defense history for a computer, location or client into
''' a grid and hides the columns that the current scope makes redundant. The host, access URL and
''' API key are supplied to the constructor, and the ComputerID, ClientID and LocationID properties
''' must be set before loadNetworkAttackDefenseHistory is called, because that method reads them to
''' build its query. The method reads a base SQL text embedded in the assembly, appends a filter for
''' each ID above zero, and runs the query through the host. It proper-cases the technique column
''' and binds the copied rows to the grid. Two grid event handlers highlight the focused row and
''' draw a centred message when no rows exist.
''' </summary>
Public Class ucHistoryNAD
    'Public Property
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0

    Private objHost As LabTech.Interfaces.IControlCenter6
    ''' <summary>
    ''' Chooses which scope columns to hide after loading; 0, 4 and any other value not handled
    ''' below leave every column visible.
    ''' </summary>
    Private display As Integer = 0
    Private _ACCESSURL As String
    Private _APIKEY As String

    ''' <summary>
    ''' An omitted display argument becomes 0, because Nothing converts to 0 for an Integer.
    ''' </summary>
    Public Sub New(ByRef host As LabTech.Interfaces.IControlCenter, ACCESSURL As String, APIKEY As String, Optional _display As Integer = Nothing)
        ' This call is required by the designer.
        InitializeComponent()
        objHost = host
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Sub loadNetworkAttackDefenseHistory()
        Try

            Dim gzComputerId As String = Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)
            Dim objUser = objHost.GetUser(0)
            Dim ParameterQuery = New LabTech.Interfaces.ParameterizedQuery()

            ' All four parameters are always sent, even when the matching filter below is not
            ' appended.
            Dim NadHistoryParams = New List(Of LabTech.Interfaces.IQueryParameter) From
                        {
                            New LabTech.Interfaces.QueryParameter("@ClientID", ClientID),
                            New LabTech.Interfaces.QueryParameter("@LocationID", LocationID),
                            New LabTech.Interfaces.QueryParameter("@ComputerID", ComputerID),
                            New LabTech.Interfaces.QueryParameter("@UserName", objUser.Name)
                        }


            Dim sb = New Text.StringBuilder("")
            Using sr As New IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.networkAttackDefenseHistory.sql"))
                sb.Append(sr.ReadToEnd())
            End Using


            ' The filters begin with AND, so the embedded query text must end where another
            ' condition can follow; an ID of 0 or less adds no filter for that level.
            If (ClientID > 0) Then
                sb.Append(" AND c.`ClientID` = @ClientID")

            End If

            If (LocationID > 0) Then
                sb.Append(" AND c.`LocationID` = @LocationID")
            End If

            If (ComputerID > 0) Then
                sb.Append(" AND c.`ComputerID` = @ComputerID")
            End If

            sb.Append(" ORDER BY `timestamp` DESC")

            ParameterQuery.Query = sb.ToString()
            ParameterQuery.Parameters = NadHistoryParams

            Dim sqlHistDs = objHost.ParameterizedQuery(ParameterQuery)

            ' Clone copies only the table structure, so the loop below fills the copy row by row.
            Dim filteredDs = sqlHistDs.Clone()

            For Each row As DataRow In sqlHistDs.Tables.Item(0).Rows
                ' Converts the technique text to proper case before the row is copied, for example
                ' "port SCAN" becomes "Port Scan".
                row("detectionAttackTechnique") = StrConv(row("detectionAttackTechnique"), vbProperCase)
                filteredDs.Tables.Item(0).ImportRow(row)
            Next

            GC_History_NetworkAttackDefense.DataSource = filteredDs.Tables.Item(0)
            GV_History_NetworkAttackDefense.BestFitColumns()
            ParameterQuery = Nothing

            ' A higher value hides more columns, for example 2 hides the client and location
            ' columns and keeps the computer column.
            Select Case display
                Case 3
                    GC_History_NetworkAttackDefense_Client.Visible = False
                    GC_History_NetworkAttackDefense_Location.Visible = False
                    GC_History_NetworkAttackDefense_Computer.Visible = False
                Case 2
                    GC_History_NetworkAttackDefense_Client.Visible = False
                    GC_History_NetworkAttackDefense_Location.Visible = False
                Case 1
                    GC_History_NetworkAttackDefense_Client.Visible = False
                Case 4
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Ixrotix BridaTix")
        End Try
    End Sub

    Private Sub GV_History_NetworkAttackDefense_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GV_History_NetworkAttackDefense.RowStyle
        ' Gives the focused row a light blue background and resets the appearance of every other
        ' row to the default.
        If e.RowHandle = GV_History_NetworkAttackDefense.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub
    Private Sub GV_History_NetworkAttackDefense_CustomDrawEmptyForeground(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles GV_History_NetworkAttackDefense.CustomDrawEmptyForeground
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If view.RowCount = 0 Then
            Dim drawstring As String = "Network Attack Defense history unavailable, this may be because there are no events or Push Events for Network Attack Defense has not been configured."
            Dim strF As New StringFormat With {
                    .LineAlignment = StringAlignment.Center
                }
            ' Reuses the vertical Center setting so the message is centred horizontally as well.
            strF.Alignment = strF.LineAlignment
            e.Graphics.DrawString(drawstring, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), strF)
            strF.Dispose()
        End If
    End Sub
End Class
