' Stand-in of the commercial UI library (DevExpress.XtraBars): bars shown as tool strips in their dock controls, ribbon pages as a strip of page buttons.
Imports System.ComponentModel

Namespace Global.DevExpress.XtraBars
  Public Class LinkPersistInfo
    Public ReadOnly Property Item As BarItem
    Public ReadOnly Property BeginGroup As Boolean
    Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
      Me.Item = item : Me.BeginGroup = beginGroup
    End Sub
  End Class

  ''' <summary>An item shows as one tool strip item per link; its properties are copied onto every one of them.</summary>
  Partial Public Class BarItem
    Friend ReadOnly Views As New List(Of ToolStripItem)
    Private _caption As String, _enabled As Boolean = True, _visibility As BarItemVisibility = BarItemVisibility.Always
    Public Property Id As Integer
    Public Property Name As String
    Public Property Alignment As BarItemLinkAlignment
    Public ReadOnly Property ImageOptions As New BarItemImageOptions()
    Public Property Caption As String
      Get
        Return _caption
      End Get
      Set(v As String)
        _caption = v : Refresh()
      End Set
    End Property
    Public Property Enabled As Boolean
      Get
        Return _enabled
      End Get
      Set(v As Boolean)
        _enabled = v : Refresh()
      End Set
    End Property
    Public Property Visibility As BarItemVisibility
      Get
        Return _visibility
      End Get
      Set(v As BarItemVisibility)
        _visibility = v : Refresh()
      End Set
    End Property
    Protected Overridable Function NewView() As ToolStripItem
      Return New ToolStripLabel()
    End Function
    Protected Overridable Function Picture() As Image
      Return ImageOptions.Image
    End Function
    Friend Function CreateView() As ToolStripItem
      Dim v = NewView()
      v.Tag = Me : Views.Add(v) : Show(v) : Return v
    End Function
    Friend Sub Refresh()
      For Each v In Views : Show(v) : Next
    End Sub
    Private Sub Show(v As ToolStripItem)
      v.Text = _caption : v.Image = Picture() : v.Enabled = _enabled
      v.Available = _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
      v.Alignment = If(Alignment = BarItemLinkAlignment.Right, ToolStripItemAlignment.Right, ToolStripItemAlignment.Left)
      v.Owner?.PerformLayout() ' an item hidden at the strip's last layout has no place in it until the strip is laid out again
    End Sub
    Friend Shared Sub Fill(items As ToolStripItemCollection, links As IEnumerable(Of LinkPersistInfo))
      For Each old In items.OfType(Of ToolStripItem)().Where(Function(i) TypeOf i.Tag Is BarItem) : DirectCast(old.Tag, BarItem).Views.Remove(old) : Next
      items.Clear()
      For Each l In links
        If l.BeginGroup Then items.Add(New ToolStripSeparator())
        items.Add(l.Item.CreateView())
      Next
    End Sub
  End Class

  Partial Public Class BarButtonItem
    Protected Overrides Function NewView() As ToolStripItem
      Dim b As New ToolStripButton()
      AddHandler b.Click, Sub() RaiseEvent ItemClick(Me, New ItemClickEventArgs With {.Item = Me, .Link = b})
      Return b
    End Function
    Protected Overrides Function Picture() As Image
      Return If(ImageOptions.Image, Glyph)
    End Function
    ''' <summary>Raises ItemClick, as a click on one of the item's links does.</summary>
    Public Sub PerformClick()
      RaiseEvent ItemClick(Me, New ItemClickEventArgs With {.Item = Me})
    End Sub
  End Class

  Partial Public Class BarStaticItem
    Protected Overrides Function Picture() As Image
      Return If(ImageOptions.Image, TryCast(Glyph, Image))
    End Function
  End Class

  Partial Public Class BarSubItem
    Protected Overrides Function NewView() As ToolStripItem
      Dim b As New ToolStripDropDownButton()
      b.DropDownItems.Add(New ToolStripSeparator())
      AddHandler b.DropDownOpening, Sub() Fill(b.DropDownItems, LinksPersistInfo)
      Return b
    End Function
  End Class

  Partial Public Class BarItemImageOptions
    Public Property Image As Image
  End Class

  Partial Public Class ItemClickEventArgs
    Public Property Item As BarItem
    Public Property Link As Object
  End Class

  ''' <summary>A bar is a tool strip of its links, put into the manager's dock control on its side or into its standalone dock control.</summary>
  Partial Public Class Bar
    Friend ReadOnly Strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top}
    Friend Manager As BarManager
    Private _dock As BarDockStyle, _standalone As StandaloneBarDockControl, _visible As Boolean = True
    Public Sub New()
      AddHandler LinksPersistInfo.Changed, Sub() BarItem.Fill(Strip.Items, LinksPersistInfo)
      AddHandler Strip.HandleCreated, Sub()
                                        For Each l In LinksPersistInfo : l.Item.Refresh() : Next
                                      End Sub
    End Sub
    Public Property DockStyle As BarDockStyle
      Get
        Return _dock
      End Get
      Set(v As BarDockStyle)
        _dock = v : Place()
      End Set
    End Property
    Public Property StandaloneBarDockControl As StandaloneBarDockControl
      Get
        Return _standalone
      End Get
      Set(v As StandaloneBarDockControl)
        _standalone = v : Place()
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return _visible
      End Get
      Set(v As Boolean)
        _visible = v : Strip.Visible = v
      End Set
    End Property
    Friend Sub Place()
      If Manager Is Nothing OrElse _dock = BarDockStyle.None Then Return
      Dim host As Control = _standalone
      If _dock <> BarDockStyle.Standalone Then
        Dim side = CType([Enum].Parse(GetType(DockStyle), _dock.ToString()), DockStyle)
        host = Manager.DockControls.OfType(Of BarDockControl)().FirstOrDefault(Function(d) d.Dock = side)
      End If
      If host Is Nothing Then Return
      host.Controls.Add(Strip)
      If TypeOf host Is BarDockControl Then host.Height = host.Controls.OfType(Of ToolStrip)().Sum(Function(s) s.Height)
      TryCast(host, StandaloneBarDockControl)?.Appearance.ApplyTo(Strip)
    End Sub
  End Class

  Partial Public Class BarManager
    Public Sub New()
      AddHandler Bars.Changed, Sub() PlaceBars()
      AddHandler DockControls.Changed, Sub() PlaceBars()
    End Sub
    Public Sub New(container As IContainer)
      Me.New() : container.Add(Me)
    End Sub
    Friend Sub PlaceBars()
      For Each b In Bars : b.Manager = Me : b.Place() : Next
    End Sub
  End Class

  Partial Public Class BarDockControl
    Private _manager As BarManager
    Public Property Manager As BarManager
      Get
        Return _manager
      End Get
      Set(v As BarManager)
        _manager = v : v?.PlaceBars()
      End Set
    End Property
    Protected Overrides Sub OnDockChanged(e As EventArgs)
      MyBase.OnDockChanged(e) : _manager?.PlaceBars()
    End Sub
    Protected Overrides ReadOnly Property DefaultSize As Size
      Get
        Return Size.Empty ' an empty dock side takes no room; a bar placed in it sizes it
      End Get
    End Property
  End Class

  Partial Public Class StandaloneBarDockControl
    Private _manager As BarManager
    Public Property Manager As BarManager
      Get
        Return _manager
      End Get
      Set(v As BarManager)
        _manager = v : v?.PlaceBars()
      End Set
    End Property
  End Class

  Partial Public Class BarAndDockingController
    Public Sub New()
    End Sub
    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraBars.Ribbon
  ''' <summary>The ribbon shows one button per page; clicking one selects that page.</summary>
  Partial Public Class RibbonControl
    Private ReadOnly strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill}
    Private _page As RibbonPage
    ''' <summary>
    ''' ExpandCollapseItem and SearchEditItem are plain button items that this stub never puts on
    ''' the page strip, so setting their Visibility or Caption changes nothing on screen. In
    ''' DevExpress they are the ribbon's own collapse button and search box.
    ''' </summary>
    Public ReadOnly Property ExpandCollapseItem As BarItem = New BarButtonItem()
    Public ReadOnly Property SearchEditItem As BarItem = New BarButtonItem()
    Public Sub New()
      Controls.Add(strip)
      AddHandler Pages.Changed, Sub()
                                  strip.Items.Clear()
                                  For Each p In Pages
                                    p.Owner = Me : strip.Items.Add(p.View)
                                  Next
                                  If Not Pages.Contains(_page) Then _page = Pages.FirstOrDefault()
                                  Mark()
                                End Sub
    End Sub
    Public Property SelectedPage As RibbonPage
      Get
        Return _page
      End Get
      Set(v As RibbonPage)
        If v Is _page Then Return
        _page = v : Mark()
        RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
      End Set
    End Property
    Private Sub Mark()
      For Each p In Pages : p.View.Checked = p Is _page : Next
    End Sub
  End Class

  Partial Public Class RibbonPage
    Friend ReadOnly View As New ToolStripButton()
    Friend Owner As RibbonControl
    Public Sub New()
      AddHandler View.Click, Sub() Owner.SelectedPage = Me
    End Sub
    Public Property Text As String
      Get
        Return View.Text
      End Get
      Set(v As String)
        View.Text = v
      End Set
    End Property
  End Class
End Namespace
