' Stand-in of the commercial UI library (DevExpress.XtraLayout): the object model of groups and items; the control hosts the items' controls.
Imports DevExpress.XtraLayout.Utils

Namespace Global.DevExpress.XtraLayout
  Partial Public Class LayoutControl
    Private _root As LayoutControlGroup
    Public Sub New()
      Root = New LayoutControlGroup()
    End Sub
    Public Property Root As LayoutControlGroup
      Get
        Return _root
      End Get
      Set(v As LayoutControlGroup)
        _root = v
        If v IsNot Nothing Then v.OwnerControl = Me
      End Set
    End Property
    Public Sub BeginUpdate()
      SuspendLayout()
    End Sub
    Public Sub EndUpdate()
      ResumeLayout(True)
    End Sub
    Public Function GetItemByControl(c As Control) As LayoutControlItem
      Return Root.AllItems().OfType(Of LayoutControlItem).FirstOrDefault(Function(i) i.Control Is c)
    End Function
  End Class

  Partial Public Class BaseLayoutItem
    Public Function OwnerControl() As LayoutControl
      Dim g = If(TryCast(Me, LayoutControlGroup), Parent)
      While g IsNot Nothing AndAlso g.Parent IsNot Nothing : g = g.Parent : End While
      Return g?.OwnerControl
    End Function
  End Class

  Partial Public Class LayoutControlGroup
    Friend Shadows OwnerControl As LayoutControl
    Public Sub New()
      AddHandler Items.Changed, Sub()
                                  For Each i In Items : i.Parent = Me : Next
                                End Sub
    End Sub
    Default Public ReadOnly Property Item(index As Integer) As BaseLayoutItem
      Get
        Return Items(index)
      End Get
    End Property
    Public Function AddItem() As LayoutControlItem
      Dim i As New LayoutControlItem()
      Items.Add(i) : Return i
    End Function
    Public Sub Add(item As BaseLayoutItem)
      Items.Add(item)
    End Sub
    Public Sub Remove(item As BaseLayoutItem)
      Items.Remove(item) : item.Parent = Nothing
    End Sub
    Public Sub Clear()
      Items.Clear()
    End Sub
    Public Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
      For Each i In Items.ToList()
        Yield i
        If TypeOf i Is LayoutControlGroup Then
          For Each j In DirectCast(i, LayoutControlGroup).AllItems() : Yield j : Next
        End If
      Next
    End Function
  End Class

  Partial Public Class LayoutControlItem
    Private _control As Control
    ''' <summary>The hosted control; it is put on the layout control that owns this item.</summary>
    Public Property Control As Control
      Get
        Return _control
      End Get
      Set(v As Control)
        _control = v
        Dim owner = OwnerControl()
        If v IsNot Nothing AndAlso owner IsNot Nothing AndAlso v.Parent IsNot owner Then owner.Controls.Add(v)
      End Set
    End Property
    ''' <summary>Moves this item next to another item (or group) in that one's group.</summary>
    Public Sub Move(target As BaseLayoutItem, type As InsertType)
      Parent?.Items.Remove(Me)
      Dim g = If(target.Parent, TryCast(target, LayoutControlGroup))
      Dim at = g.Items.IndexOf(target)
      g.Items.Insert(If(at < 0, g.Items.Count, If(type = InsertType.Right OrElse type = InsertType.Bottom, at + 1, at)), Me)
      If _control IsNot Nothing Then Control = _control
    End Sub
  End Class
End Namespace
