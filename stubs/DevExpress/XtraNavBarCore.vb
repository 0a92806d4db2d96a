' Stand-in of the commercial UI library (DevExpress.XtraNavBar): groups of item links shown as a column of buttons; clicking a link selects it.
Namespace Global.DevExpress.XtraNavBar
  Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

  ''' <summary>Stacks each visible group's header and, when expanded, its visible links; tells of each newly selected link.</summary>
  Partial Public Class NavBarControl
    Private _selected As NavBarItemLink, laying As Boolean
    Public Sub New()
      AddHandler Groups.Changed, Sub()
                                   For Each g In Groups : g.Owner = Me : Next
                                   Reshow()
                                 End Sub
    End Sub
    Public Property SelectedLink As NavBarItemLink
      Get
        Return _selected
      End Get
      Set(v As NavBarItemLink)
        If v?.Group IsNot Nothing Then v.Group.SelectedLink = v Else Selected(v)
      End Set
    End Property
    Friend Sub Selected(link As NavBarItemLink)
      If link Is _selected Then Return
      _selected = link
      If link IsNot Nothing Then RaiseEvent SelectedLinkChanged(Me, New ViewInfo.NavBarSelectedLinkChangedEventArgs With {.Link = link})
    End Sub
    Friend Sub Reshow()
      laying = True
      Try
        Dim keep = Groups.SelectMany(Function(g) {g.Header}.Concat(g.ItemLinks.Select(Function(l) l.View))).ToList()
        For Each c In Controls.Cast(Of Control)().Except(keep).ToList() : Controls.Remove(c) : Next
      Finally
        laying = False
      End Try
      PerformLayout()
    End Sub
    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
      MyBase.OnLayout(e)
      If laying Then Return
      laying = True
      Try
        Dim y = 0
        For Each g In Groups
          ' Each group header is a WinForms Button placed at a fixed 26 pixels high and each shown
          ' link at 24, across the full control width, with hidden ones taking no room; the
          ' DevExpress control paints its groups and links itself from its view and skin and hosts
          ' no child buttons.
          Place(g.Header, g.Visible, y, 26)
          For Each l In g.ItemLinks : Place(l.View, g.Visible AndAlso g.Expanded AndAlso l.Item.Visible, y, 24) : Next
        Next
      Finally
        laying = False
      End Try
    End Sub
    Private Sub Place(v As Control, shown As Boolean, ByRef y As Integer, h As Integer)
      If v.Parent IsNot Me Then Controls.Add(v)
      v.Visible = shown
      If shown Then v.SetBounds(0, y, Width, h) : y += h
    End Sub
  End Class

  Partial Public Class NavBarGroup
    Friend Owner As NavBarControl
    Friend ReadOnly Header As New Button With {.FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleLeft}
    Private _links As NavLinkCollection, _selected As NavBarItemLink, _expanded As Boolean, _visible As Boolean = True
    Public Sub New()
      Header.Font = New Font(Header.Font, FontStyle.Bold)
      AddHandler Header.Click, Sub() Expanded = Not Expanded
    End Sub
    Public ReadOnly Property ItemLinks As NavLinkCollection
      Get
        If _links Is Nothing Then _links = New NavLinkCollection(Me) : AddHandler _links.Changed, Sub() Owner?.Reshow()
        Return _links
      End Get
    End Property
    Public Property Caption As String
      Get
        Return Header.Text
      End Get
      Set(v As String)
        Header.Text = v
      End Set
    End Property
    Public Property Expanded As Boolean
      Get
        Return _expanded
      End Get
      Set(v As Boolean)
        _expanded = v
        ' A navigation pane (with no explorer-bar view set over it) shows the links of one group: the last expanded.
        If v AndAlso Owner IsNot Nothing AndAlso Owner.PaintStyleKind = NavBarViewKind.NavigationPane AndAlso Owner.View Is Nothing Then
          Owner.ActiveGroup = Me
          For Each g In Owner.Groups.Where(Function(x) x IsNot Me) : g._expanded = False : Next
        End If
        Owner?.PerformLayout()
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return _visible
      End Get
      Set(v As Boolean)
        _visible = v : Owner?.PerformLayout()
      End Set
    End Property
    ''' <summary>Selecting a link of the group makes it the nav bar's selected link; Nothing only clears the group's selection.</summary>
    Public Property SelectedLink As NavBarItemLink
      Get
        Return _selected
      End Get
      Set(v As NavBarItemLink)
        Dim old = _selected
        _selected = v
        old?.Restyle() : v?.Restyle()
        If v IsNot Nothing Then
          Owner?.Selected(v)
        ElseIf Owner?.SelectedLink?.Group Is Me Then
          Owner.Selected(Nothing)
        End If
      End Set
    End Property
    Public Property SelectedLinkIndex As Integer
      Get
        Return ItemLinks.IndexOf(_selected)
      End Get
      Set(v As Integer)
        SelectedLink = If(v >= 0 AndAlso v < ItemLinks.Count, ItemLinks(v), Nothing)
      End Set
    End Property
  End Class

  Partial Public Class NavBarItem
    Friend ReadOnly LinkList As New List(Of NavBarItemLink)
    Private _caption As String, _enabled As Boolean = True, _visible As Boolean = True
    Public Sub New()
    End Sub
    Public Sub New(caption As String)
      Me.Caption = caption
    End Sub
    Public ReadOnly Property Links(index As Integer) As NavBarItemLink
      Get
        Return LinkList(index)
      End Get
    End Property
    Public Property Caption As String
      Get
        Return _caption
      End Get
      Set(v As String)
        _caption = v : Restyle()
      End Set
    End Property
    Public Property Enabled As Boolean
      Get
        Return _enabled
      End Get
      Set(v As Boolean)
        _enabled = v : Restyle()
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return _visible
      End Get
      Set(v As Boolean)
        _visible = v
        For Each l In LinkList : l.Group?.Owner?.PerformLayout() : Next
      End Set
    End Property
    Private Sub Restyle()
      For Each l In LinkList : l.Restyle() : Next
    End Sub
    Public Sub RaiseLinkClicked(link As NavBarItemLink)
      RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs With {.Link = link})
    End Sub
  End Class

  Partial Public Class NavBarItemLink
    Public ReadOnly Property Item As NavBarItem
    Public Property Group As NavBarGroup
    Friend ReadOnly View As New Button With {.FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleLeft, .Padding = New Padding(12, 0, 0, 0)}
    Public Sub New(item As NavBarItem)
      Me.Item = item : item.LinkList.Add(Me)
      View.FlatAppearance.BorderSize = 0
      AddHandler View.Click, Sub()
                               Group.SelectedLink = Me
                               item.RaiseLinkClicked(Me)
                             End Sub
      Restyle()
    End Sub
    Public ReadOnly Property Caption As String
      Get
        Return Item.Caption
      End Get
    End Property
    Friend Sub Restyle()
      View.Text = Item.Caption : View.Enabled = Item.Enabled
      Dim active = Group IsNot Nothing AndAlso Group.SelectedLink Is Me
      View.Font = New Font(View.Font, If(active, FontStyle.Bold, FontStyle.Regular))
      If active Then Group.Owner?.Appearance.ItemActive.ApplyTo(View) Else View.ResetBackColor() : View.ResetForeColor()
    End Sub
  End Class

  Partial Public Class NavLinkCollection
    Private ReadOnly group As NavBarGroup
    Public Sub New(group As NavBarGroup)
      Me.group = group
    End Sub
    Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
      Dim l As New NavBarItemLink(item)
      Add(l) : Return l
    End Function
    Protected Overrides Sub InsertItem(index As Integer, item As NavBarItemLink)
      item.Group = group : MyBase.InsertItem(index, item)
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
      Dim l = Me(index)
      l.Item.LinkList.Remove(l) : MyBase.RemoveItem(index)
      If group.SelectedLink Is l Then group.SelectedLink = Nothing
    End Sub
    Protected Overrides Sub ClearItems()
      Do While Count > 0 : RemoveAt(Count - 1) : Loop
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraNavBar.ViewInfo
  Partial Public Class StandardSkinExplorerBarViewInfoRegistrator
    Public ReadOnly Property SkinName As String
    ''' <summary>
    ''' Here the registrator only keeps the skin name and paints nothing, and a non-null View only
    ''' turns off the one-expanded-group rule in NavBarGroup.Expanded; in DevExpress, assigning it
    ''' gives the control the skinned explorer-bar look.
    ''' </summary>
    Public Sub New(skinName As String)
      Me.SkinName = skinName
    End Sub
  End Class
End Namespace
