' Stand-in of the commercial UI library (DevExpress.XtraNavBar): the object model of groups, items and links.
Namespace Global.DevExpress.XtraNavBar
  Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

  Partial Public Class NavBarItem
    Friend ReadOnly LinkList As New List(Of NavBarItemLink)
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
    Public Sub RaiseLinkClicked(link As NavBarItemLink)
      RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs With {.Link = link})
    End Sub
  End Class

  Partial Public Class NavBarItemLink
    Public ReadOnly Property Item As NavBarItem
    Public Property Group As NavBarGroup
    Public Sub New(item As NavBarItem)
      Me.Item = item : item.LinkList.Add(Me)
    End Sub
    Public ReadOnly Property Caption As String
      Get
        Return Item.Caption
      End Get
    End Property
  End Class

  Partial Public Class NavBarGroup
    Private _links As NavLinkCollection
    Public ReadOnly Property ItemLinks As NavLinkCollection
      Get
        If _links Is Nothing Then _links = New NavLinkCollection(Me)
        Return _links
      End Get
    End Property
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
      Me(index).Item.LinkList.Remove(Me(index)) : MyBase.RemoveItem(index)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraNavBar.ViewInfo
  Partial Public Class StandardSkinExplorerBarViewInfoRegistrator
    Public ReadOnly Property SkinName As String
    Public Sub New(skinName As String)
      Me.SkinName = skinName
    End Sub
  End Class
End Namespace
