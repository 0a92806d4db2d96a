' STAND-IN for the RMM host's client, location and computer screens: a tab control holding the host's
' own details tab (a computer's also its commands) and each plug-in's tab from ClientInit / LocationInit / ComputerInit; closing the
' screen calls the matching ClientClose / LocationClose / ComputerClose.
Public Class ScreenForm
    Inherits Form

    Public ReadOnly Kind As ScreenKind
    Public ReadOnly Id As Integer
    Public ReadOnly TabControl As New TabControl With {.Dock = DockStyle.Fill, .ImageList = New ImageList}
    Private ReadOnly _console As MainForm

    Public Sub New(console As MainForm, kind As ScreenKind, id As Integer)
        _console = console
        Me.Kind = kind
        Me.Id = id
        Size = New Drawing.Size(1000, 700)
        Controls.Add(TabControl)
        TabControl.TabPages.Add(DetailsTab())
        If kind = ScreenKind.Computer Then TabControl.TabPages.Add(CommandsTab())
        For Each t In console.Tabs
            Try
                Dim page = If(kind = ScreenKind.Client, t.ClientInit(id), If(kind = ScreenKind.Location, t.LocationInit(id), t.ComputerInit(id)))
                If page IsNot Nothing Then TabControl.TabPages.Add(page)
            Catch ex As Exception
                MainForm.Log(t.Name, ex)
            End Try
        Next
    End Sub

    Private Function DetailsTab() As TabPage
        Dim h = _console.Host
        Dim lines As String()
        Select Case Kind
            Case ScreenKind.Client
                Dim c = h.GetClient(Id)
                Text = "Client: " & c?.Name
                lines = {"Client ID: " & Id, "Name: " & c?.Name}
            Case ScreenKind.Location
                Dim l = h.GetLocation(Id)
                Text = "Location " & Id
                lines = {"Location ID: " & Id, "Client: " & h.GetClient(If(l?.ClientID, 0))?.Name}
            Case Else
                Dim c = h.GetComputer(Id)
                Text = "Computer: " & c?.Name
                lines = {"Computer ID: " & Id, "Name: " & c?.Name, "OS: " & c?.OS, "Client: " & h.GetClient(If(c?.ClientID, 0))?.Name}
        End Select
        Dim page As New TabPage("Details")
        page.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = String.Join(vbCrLf, lines)})
        Return page
    End Function

    ''' <summary>The computer's commands, newest first, each output as the host gives it (through the agent plug-in's
    ''' IControlCommand of its number); reloaded whenever the tab is selected.</summary>
    Private Function CommandsTab() As TabPage
        Dim page As New TabPage("Commands")
        Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Dim load = Sub()
                       Dim t = _console.Host.ParameterizedQuery(New ParameterizedQuery With {.Query = "SELECT CmdID, Command, Parameters, ELT(Status + 1, 'Pending', 'Unknown', 'Executing', 'Complete', 'Failed') AS Status, Output FROM commands WHERE ComputerID = @id ORDER BY CmdID DESC",
                           .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@id", Id)}}).Tables(0)
                       For Each r As DataRow In t.Rows
                           r("Output") = _console.Host.GetCommandOutput(CInt(r("CmdID")))
                       Next
                       grid.DataSource = t
                   End Sub
        load()
        AddHandler TabControl.Selected, Sub(s, e) If e.TabPage Is page Then load()
        page.Controls.Add(grid)
        Return page
    End Function

    Public Sub SelectTab(tabName As String)
        For Each p As TabPage In TabControl.TabPages
            If p.Text = tabName Then TabControl.SelectedTab = p
        Next
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        For Each t In _console.Tabs
            Try
                Select Case Kind
                    Case ScreenKind.Client : t.ClientClose(Id)
                    Case ScreenKind.Location : t.LocationClose(Id)
                    Case Else : t.ComputerClose(Id)
                End Select
            Catch ex As Exception
                MainForm.Log(t.Name, ex)
            End Try
        Next
        MyBase.OnFormClosed(e)
    End Sub
End Class
