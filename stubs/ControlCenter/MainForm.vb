' STAND-IN for the RMM host's console main window: the plug-ins' tool strip items and the tree of
' clients -> locations -> computers; opening a node shows its screen with the plug-ins' tabs.
Imports System.Reflection

Public Enum ScreenKind
    Client
    Location
    Computer
End Enum

Public Class MainForm
    Inherits Form

    Public ReadOnly Host As Host
    Public ReadOnly Menus As New List(Of IMenu2)
    Public ReadOnly Tabs As New List(Of ITabs)
    Public ReadOnly ToolStrip As New ToolStrip
    Public ReadOnly Tree As New TreeView With {.Dock = DockStyle.Fill}
    Public ReadOnly Plugin As Assembly
    ''' <summary>The database agent whose sync the menu runs.</summary>
    Public Property DbAgent As DbAgent
    Private ReadOnly _screens As New Dictionary(Of String, ScreenForm)

    Public Sub New(host As Host, plugin As Assembly)
        Me.Host = host
        Me.Plugin = plugin
        host.Console = Me
        Text = "Control Center"
        Size = New Drawing.Size(900, 600)
        Controls.Add(Tree)
        Controls.Add(ToolStrip)
        Dim menu As New MenuStrip
        Dim hostMenu = CType(menu.Items.Add("Host"), ToolStripMenuItem)
        hostMenu.DropDownItems.Add("Run database agent sync", Nothing, Sub() Threading.ThreadPool.QueueUserWorkItem(Sub() DbAgent?.Sync()))
        hostMenu.DropDownItems.Add("Run script function...", Nothing, Sub() ScriptFunctions.ShowDialog(host, plugin, SelectedComputer()))
        Controls.Add(menu)
        MainMenuStrip = menu
        If plugin IsNot Nothing Then
            Menus.AddRange(Plugins.Create(Of IMenu2)(plugin))
            Tabs.AddRange(Plugins.Create(Of ITabs)(plugin))
        End If
        For Each m In Menus
            Try
                m.Initialize(host)
                Dim items = m.CreateMainToolStrip()
                If items IsNot Nothing Then ToolStrip.Items.AddRange(items.Where(Function(i) i IsNot Nothing).ToArray())
            Catch ex As Exception
                Log(m.Name, ex)
            End Try
        Next
        For Each t In Tabs.ToArray()
            Try
                t.Initialize(host)
            Catch ex As Exception
                Log(t.Name, ex)
                Tabs.Remove(t)
            End Try
        Next
        AddHandler Tree.NodeMouseDoubleClick, Sub(s, e) OpenNode(e.Node)
        AddHandler Tree.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter AndAlso Tree.SelectedNode IsNot Nothing Then OpenNode(Tree.SelectedNode)
        LoadTree()
    End Sub

    Public Shared Sub Log(source As String, ex As Exception)
        System.Console.Error.WriteLine("{0:u} {1}: {2}", Date.Now, source, ex)
    End Sub

    Private Function Rows(sql As String) As DataRowCollection
        Return Host.ParameterizedQuery(New ParameterizedQuery With {.Query = sql}).Tables(0).Rows
    End Function

    Public Sub LoadTree()
        Tree.Nodes.Clear()
        Dim nodes As New Dictionary(Of String, TreeNode)
        For Each r As DataRow In Rows("SELECT ClientID, Name FROM clients ORDER BY Name")
            nodes("c" & r(0).ToString()) = Tree.Nodes.Add(r(1).ToString())
            nodes("c" & r(0).ToString()).Tag = Tuple.Create(ScreenKind.Client, CInt(r(0)))
        Next
        For Each r As DataRow In Rows("SELECT LocationID, ClientID, Name FROM locations ORDER BY Name")
            If nodes.ContainsKey("c" & r(1).ToString()) Then
                nodes("l" & r(0).ToString()) = nodes("c" & r(1).ToString()).Nodes.Add(r(2).ToString())
                nodes("l" & r(0).ToString()).Tag = Tuple.Create(ScreenKind.Location, CInt(r(0)))
            End If
        Next
        For Each r As DataRow In Rows("SELECT ComputerID, LocationID, Name FROM computers ORDER BY Name")
            If nodes.ContainsKey("l" & r(1).ToString()) Then
                nodes("l" & r(1).ToString()).Nodes.Add(r(2).ToString()).Tag = Tuple.Create(ScreenKind.Computer, CInt(r(0)))
            End If
        Next
        Tree.ExpandAll()
    End Sub

    Private Function SelectedComputer() As Integer
        Dim tag = TryCast(Tree.SelectedNode?.Tag, Tuple(Of ScreenKind, Integer))
        Return If(tag IsNot Nothing AndAlso tag.Item1 = ScreenKind.Computer, tag.Item2, 0)
    End Function

    Private Sub OpenNode(node As TreeNode)
        Dim tag = TryCast(node.Tag, Tuple(Of ScreenKind, Integer))
        If tag IsNot Nothing Then OpenScreen(tag.Item1, tag.Item2, Nothing)
    End Sub

    ''' <summary>Shows the screen of a client, location or computer (one window each), on the tab named if given.</summary>
    Public Function OpenScreen(kind As ScreenKind, id As Integer, tabName As String) As ScreenForm
        Dim key = kind.ToString() & id
        Dim screen As ScreenForm = Nothing
        If Not _screens.TryGetValue(key, screen) OrElse screen.IsDisposed Then
            screen = New ScreenForm(Me, kind, id)
            _screens(key) = screen
            screen.Show()
        End If
        screen.SelectTab(tabName)
        screen.Activate()
        Return screen
    End Function
End Class
