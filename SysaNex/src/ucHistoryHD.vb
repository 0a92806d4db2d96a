' A user control that loads HyperDetect event history through the host's parameterized query and
' shows it in a grid. The constructor stores the host, connection values and a display mode. The
' caller sets the ID properties and then calls loadHyperDetectHistory, which reads a base SQL
' script from an embedded resource, adds filters, reformats two columns and binds the rows. Two
' grid handlers highlight the focused row and draw a notice when the grid is empty.
Imports System.IO
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LabTech.Interfaces

Public Class ucHistoryHD

#Region "Properties"

    ''' <summary>
    ''' Set by casting the constructor's host, so a host that does not implement IControlCenter6
    ''' makes construction throw.
    ''' </summary>
    Dim objHost As IControlCenter6

    ''' <summary>
    ''' A value of zero means no filter on that scope, so these must be set before loading.
    ''' </summary>
    Public Property ComputerID As Integer = 0
    Public Property ClientID As Integer = 0
    Public Property LocationID As Integer = 0

    Private _ACCESSURL As String
    Private _APIKEY As String

    ''' <summary>
    ''' Column mode: 1 hides Client, 2 also hides Location, 3 also hides Computer, and any other
    ''' value leaves all columns visible.
    ''' </summary>
    Private display As Integer = 0

#End Region

#Region "Constructors"

    Public Sub New(ByRef host As IControlCenter, ByVal ACCESSURL As String, ByVal APIKEY As String, Optional ByVal _display As Integer = 0)

        ' This call is required by the designer.
        InitializeComponent()

        objHost = CType(host, IControlCenter6)
        _ACCESSURL = ACCESSURL
        _APIKEY = APIKEY
        display = _display

    End Sub

#End Region

#Region "Methods" 'loads the history

    Public Sub loadHyperDetectHistory()

        Try

            Functions._getGZComputerIDByCWAComputerID(objHost, ComputerID)

            Dim CurrentUser As UserInfo = objHost.GetUser(0)

            Dim Query As New ParameterizedQuery

            ' All four parameters are always passed, even when their filter clause is not
            ' appended.
            Dim pList As List(Of IQueryParameter) = New List(Of IQueryParameter) _
                                From {
                                    New QueryParameter("@ClientID", CStr(ClientID)),
                                    New QueryParameter("@LocationID", CStr(LocationID)),
                                    New QueryParameter("@ComputerID", CStr(ComputerID)),
                                    New QueryParameter("@UserName", CurrentUser.Name)
                                }

            Dim SQLScript As New StringBuilder("")

            ' Each appended filter starts with AND, so the embedded script must end where another
            ' condition can follow.
            Using sr As New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SysaNex.hyperDetectHistory.sql"))
                SQLScript.Append(sr.ReadToEnd())
            End Using

            ' Example: ClientID 5, LocationID 0, ComputerID 12 appends the ClientID and ComputerID
            ' filters, then the ORDER BY.
            If ClientID > 0 Then SQLScript.Append(" AND c.`ClientID` = @ClientID")
            If LocationID > 0 Then SQLScript.Append(" AND c.`LocationID` = @LocationID")
            If ComputerID > 0 Then SQLScript.Append(" AND c.`ComputerID` = @ComputerID")

            SQLScript.Append(" ORDER BY `detectionTime` DESC")

            Query.Query = SQLScript.ToString()
            Query.Parameters = pList

            Dim ds As New System.Data.DataSet
            Dim newds As New System.Data.DataSet


            ds = objHost.ParameterizedQuery(Query)
            ' Clone copies only the schema, so the rows are imported again after the two text
            ' columns are reformatted, for example "blocked" becomes "Blocked".
            newds = ds.Clone

            For Each r As System.Data.DataRow In ds.Tables(0).Rows

                r("finalStatus") = StrConv(r("finalStatus").ToString, VbStrConv.ProperCase)
                r("attackType") = StrConv(r("attackType").ToString, VbStrConv.ProperCase)
                newds.Tables(0).ImportRow(r)

            Next

            GC_History_Hyperdetect.DataSource = newds.Tables(0)

            GV_History_HyperDetect.BestFitColumns()

            Query = Nothing


            ' Columns are hidden only after the data is bound, and mode 4 ends the method without
            ' hiding anything.
            Select Case display
                Case 3
                    GC_History_HyperDetect_Client.Visible = False
                    GC_History_HyperDetect_Location.Visible = False
                    GC_History_HyperDetect_Computer.Visible = False
                Case 2
                    GC_History_HyperDetect_Client.Visible = False
                    GC_History_HyperDetect_Location.Visible = False
                Case 1
                    GC_History_HyperDetect_Client.Visible = False
                Case 4
                    Exit Sub
            End Select
        Catch ex As Exception
            ' Any failure, such as a missing resource, column or table, is shown to the user and
            ' not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ixrotix BridaTix")
        End Try
    End Sub


    Private Sub GV_History_HyperDetect_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GV_History_HyperDetect.RowStyle
        ' Only the focused row gets the blue back colour, and every other row is reset so the
        ' highlight does not stay on a row after focus moves.
        If e.RowHandle = GV_History_HyperDetect.FocusedRowHandle Then
            e.Appearance.BackColor = Color.FromArgb(255, 153, 203, 255)
        Else
            e.Appearance.Reset()
        End If
    End Sub

    Private Sub GV_History_HyperDetect_CustomDrawEmptyForeground(sender As Object, e As CustomDrawEventArgs) Handles GV_History_HyperDetect.CustomDrawEmptyForeground

        ' The notice is drawn only when the view has no rows, centred both ways within the view's
        ' bounds.
        If (TryCast(sender, GridView)).RowCount = 0 Then

            Dim msg As String = "HyperDetect history unavailable, this may be because there are no events or Push Events for HyperDetect has not been configured."
            Dim sf As StringFormat = New StringFormat()
            sf.LineAlignment = StringAlignment.Center
            sf.Alignment = sf.LineAlignment

            e.Graphics.DrawString(msg, e.Appearance.Font, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sf)
            sf.Dispose()

        End If

    End Sub

#End Region

End Class
