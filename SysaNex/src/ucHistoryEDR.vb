' Shows a grid of EDR history rows read from the host's database, narrowed to a client, location
' or computer. loadEDRHistory reads SQL text embedded in the assembly and appends a filter for
' each nonzero ID, then a newest-first ordering. It runs the query through the host's
' parameterized query, rewrites each timestamp and binds the rows to the grid. The display value
' passed to the constructor decides which identity columns are hidden. The ID properties must be
' set before loadEDRHistory is called.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LabTech.Interfaces

Public Class ucHistoryEDR
	''' <summary>
	''' A value of zero in any of these IDs adds no filter for that column.
	''' </summary>
	Public Property ComputerID As Integer = 0
	Public Property ClientID As Integer = 0
	Public Property LocationID As Integer = 0
	''' <summary>
	''' In loadEDRHistory, 3 hides the client, location and computer columns, 2 hides client and
	''' location, and 1 hides client; 0, 4 and any other value hide none.
	''' </summary>
	Private display As Integer = 0
	Private _ACCESSURL As String
	Private _APIKEY As String

	Private objHost As IControlCenter6

	Sub New(ByRef host As IControlCenter, ACCESSURL As String, APIKEY As String,
			Optional _display As Integer = 0)

		' This call is required by the designer.
		InitializeComponent()

		objHost = host

		' Add any initialization after the InitializeComponent() call.
		_ACCESSURL = ACCESSURL
		_APIKEY = APIKEY
		display = _display

	End Sub
	Public Sub loadEDRHistory()
		Try

			Dim gzCID As Integer = _getGZComputerIDByCWAComputerID(objHost, ComputerID)
			Dim objInfo As UserInfo = objHost.GetUser(0)

			Dim p As New ParameterizedQuery
			' All four parameters are always sent, even when the matching clause below is not
			' appended.
			Dim params As New List(Of IQueryParameter) From {
				New QueryParameter("@ClientID", ClientID),
				New QueryParameter("@LocationID", LocationID),
				New QueryParameter("@ComputerID", ComputerID),
				New QueryParameter("@UserName", objInfo.Name)
			}

			Dim sb As New StringBuilder("")
			' The embedded text must end inside a WHERE condition so that the appended AND clauses
			' and ORDER BY stay valid.
			Using reader As New StreamReader(Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.edrHistory.sql"))
				sb.Append(reader.ReadToEnd)
			End Using

			If ClientID > 0 Then
				sb.Append(" AND c.`ClientID` = @ClientID")
			End If

			If LocationID > 0 Then
				sb.Append(" AND c.`LocationID` = @LocationID")
			End If

			If ComputerID > 0 Then
				sb.Append(" AND c.`ComputerID` = @ComputerID")
			End If

			sb.Append(" ORDER BY `timestamp` DESC")

			p.Query = sb.ToString()
			p.Parameters = params
			Dim dt As DataSet = objHost.ParameterizedQuery(p)


			' Clone copies only the schema, so the loop refills it with rows whose timestamp is
			' reformatted as a current-culture date string.
			Dim tmpEdrHistoryDT = dt.Clone()
			For Each row As DataRow In dt.Tables(0).Rows
				Dim dr = row
				' A timestamp that DateTime.Parse cannot read throws, and the Catch then stops the
				' whole load before the grid is rebound.
				dr.Item("timestamp") = DateTime.Parse(dr.Item("timestamp")).ToString()
				tmpEdrHistoryDT.Tables(0).ImportRow(dr)
			Next

			GC_History_EDR.DataSource = tmpEdrHistoryDT.Tables(0)
			GV_History_EDR.BestFitColumns()

			p = Nothing

			Select Case display
				Case 3 'ucComputerManagement
					GC_History_EDR_Client.Visible = False
					GC_History_EDR_Location.Visible = False
					GC_History_EDR_Computer.Visible = False
				Case 2 'ucClientManagement -> MDR Summary Chart
					GC_History_EDR_Client.Visible = False
					GC_History_EDR_Location.Visible = False
				Case 1 ' ucLocationManagement
					GC_History_EDR_Client.Visible = False
				Case 4 'frmEDRHistory
			End Select

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
		End Try
	End Sub

	Private Sub GV_History_EDR_RowStyle(sender As Object, e As RowStyleEventArgs) _
		Handles GV_History_EDR.RowStyle
		' Only the focused row gets the custom background, and every other row is reset to its
		' default appearance.
		If e.RowHandle = GV_History_EDR.FocusedRowHandle Then
			e.Appearance.BackColor = Color.FromArgb(&HFF, &H99, &HCB, &HFF)
		Else
			e.Appearance.Reset()
		End If
	End Sub

	Private Sub GV_History_EDR_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) _
		Handles GV_History_EDR.CustomDrawEmptyForeground
		Dim View As GridView = TryCast(sender, GridView)
		If View.RowCount = 0 Then
			Dim text = "Endpoint Detection and Response (EDR) history unavailable, this may be because there are no events or Push Events for Endpoint Detection and Response (EDR) has not been configured."
			Dim f As New StringFormat()
			f.LineAlignment = StringAlignment.Center
			' Alignment takes the Center value from LineAlignment, so the message is centered both
			' across and down the empty grid.
			f.Alignment = f.LineAlignment
			e.Graphics.DrawString(text, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), f)
			f.Dispose()
		End If

	End Sub

End Class
