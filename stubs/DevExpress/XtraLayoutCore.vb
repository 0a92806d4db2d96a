' Stand-in of the commercial UI library (DevExpress.XtraLayout): groups and items laid out in rows (an item moved beside another, or standing at the same
' height right of the one before it, shares its row); each item's caption and control are placed on the layout control.
Imports DevExpress.XtraLayout.Utils

Namespace Global.DevExpress.XtraLayout
  Partial Public Class LayoutControl
    Private _root As LayoutControlGroup, arranging As Boolean, depth As Integer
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
        Arrange()
      End Set
    End Property
    Public Sub BeginUpdate()
      depth += 1 : SuspendLayout()
    End Sub
    Public Sub EndUpdate()
      depth = Math.Max(0, depth - 1) : ResumeLayout(False) : Arrange()
    End Sub
    Public Function GetItemByControl(c As Control) As LayoutControlItem
      Return Root.AllItems().OfType(Of LayoutControlItem).FirstOrDefault(Function(i) i.Control Is c)
    End Function
    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
      MyBase.OnLayout(e) : Arrange()
    End Sub
    Friend Sub Arrange()
      If depth > 0 OrElse arranging OrElse _root Is Nothing Then Return
      arranging = True
      Try
        Dim used = _root.Arrange(New Point(2, 2), Me)
        If AutoSize Then Size = used + New Size(4, 4) ' an auto-sized layout fits the items it shows
      Finally
        arranging = False
      End Try
    End Sub
  End Class

  Partial Public Class BaseLayoutItem
    ''' <summary>True: placed right of the item before it; False: starts a row; Nothing: decided by the designer locations.</summary>
    Friend InRow As Boolean?
    Public Function OwnerControl() As LayoutControl
      Dim g = If(TryCast(Me, LayoutControlGroup), Parent)
      While g IsNot Nothing AndAlso g.Parent IsNot Nothing : g = g.Parent : End While
      Return g?.OwnerControl
    End Function
    Friend Overridable ReadOnly Property Shown As Boolean = True
    Friend Overridable Function Arrange(at As Point, host As LayoutControl) As Size
      Return Size.Empty
    End Function
    Friend Shared Function ArrangeRows(items As IEnumerable(Of BaseLayoutItem), at As Point, host As LayoutControl) As Size
      Dim x = 0, y = 0, rowH = 0, w = 0, prev As BaseLayoutItem = Nothing
      For Each i In items.Where(Function(c) c.Shown).ToList()
        If prev Is Nothing OrElse Not If(i.InRow, i.Location.Y = prev.Location.Y AndAlso i.Location.X > prev.Location.X) Then y += rowH : x = 0 : rowH = 0
        Dim s = i.Arrange(New Point(at.X + x, at.Y + y), host)
        x += s.Width : rowH = Math.Max(rowH, s.Height) : w = Math.Max(w, x) : prev = i
      Next
      Return New Drawing.Size(w, y + rowH)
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
      Items.Add(item) : MyBase.OwnerControl()?.Arrange()
    End Sub
    Public Sub Remove(item As BaseLayoutItem)
      Dim host = MyBase.OwnerControl()
      Items.Remove(item) : item.Parent = Nothing : host?.Arrange()
    End Sub
    Public Sub Clear()
      Items.Clear()
    End Sub
    Public Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
      For Each i In Items.ToList()
        Yield i
        Dim inner = If(TryCast(i, LayoutControlGroup)?.Items, TryCast(i, TabbedControlGroup)?.TabPages)
        For Each j In If(inner, Enumerable.Empty(Of BaseLayoutItem)())
          Yield j
          If TypeOf j Is LayoutControlGroup Then
            For Each k In DirectCast(j, LayoutControlGroup).AllItems() : Yield k : Next
          End If
        Next
      Next
    End Function
    ''' <summary>
    ''' A group's caption and border are never drawn here, and its Text, TextVisible, Padding and
    ''' Spacing play no part; DevExpress draws a captioned frame around a group whose borders are
    ''' visible.
    ''' </summary>
    Friend Overrides Function Arrange(at As Point, host As LayoutControl) As Size
      Return ArrangeRows(Items, at, host)
    End Function
  End Class

  Partial Public Class TabbedControlGroup
    Friend Overrides Function Arrange(at As Point, host As LayoutControl) As Size
      Dim h = 0, w = 0
      ' Every tab page is arranged and stacked below the one before it, whatever SelectedTabPage
      ' is; DevExpress shows only the selected page's items, with the tab headers above them.
      For Each p In TabPages
        Dim s = p.Arrange(New Point(at.X, at.Y + h), host)
        h += s.Height : w = Math.Max(w, s.Width)
      Next
      Return New Drawing.Size(w, h)
    End Function
  End Class

  Partial Public Class LayoutControlItem
    Private _control As Control, _visibility As LayoutVisibility, caption As Label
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
    Public Property Visibility As LayoutVisibility
      Get
        Return _visibility
      End Get
      Set(v As LayoutVisibility)
        _visibility = v
        If _control IsNot Nothing Then _control.Visible = Shown
        If caption IsNot Nothing Then caption.Visible = Shown
        OwnerControl()?.Arrange()
      End Set
    End Property
    Friend Overrides ReadOnly Property Shown As Boolean
      Get
        Return _visibility = LayoutVisibility.Always OrElse _visibility = LayoutVisibility.OnlyInRuntime
      End Get
    End Property
    ''' <summary>Moves this item next to another item (or group) in that one's group.</summary>
    Public Sub Move(target As BaseLayoutItem, type As InsertType)
      Parent?.Items.Remove(Me)
      Dim g = If(target.Parent, TryCast(target, LayoutControlGroup))
      Dim at = g.Items.IndexOf(target)
      Dim after = type = InsertType.Right OrElse type = InsertType.Bottom
      g.Items.Insert(If(at < 0, g.Items.Count, If(after, at + 1, at)), Me)
      Select Case type
        Case InsertType.Right : InRow = True
        Case InsertType.Left : InRow = target.InRow : target.InRow = True
        Case InsertType.Top : InRow = False : target.InRow = False
        Case InsertType.Bottom
          InRow = False
          If g.Items.Count > at + 2 Then g.Items(at + 2).InRow = False
      End Select
      If _control IsNot Nothing Then Control = _control
      OwnerControl()?.Arrange()
    End Sub
    Friend Overrides Function Arrange(at As Point, host As LayoutControl) As Size
      Dim pad = If(Padding, New DevExpress.XtraLayout.Utils.Padding(2)), textW = 0
      If TextVisible AndAlso Not String.IsNullOrEmpty(Text) Then
        If caption Is Nothing Then caption = New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        If caption.Parent IsNot host Then host.Controls.Add(caption)
        caption.Text = Text : If AppearanceItemCaption.Options.UseFont Then caption.Font = AppearanceItemCaption.Font
        textW = If(TextSize.Width > 0, TextSize.Width, TextRenderer.MeasureText(Text, caption.Font).Width) + 4
      End If
      Dim cw = If(_control?.Width, 0), ch = If(_control?.Height, 0)
      ' The caption always sits left of the control and TextLocation is ignored; in DevExpress it
      ' can also be placed above, right of or below the control.
      caption?.SetBounds(at.X + pad.Left, at.Y + pad.Top, textW, Math.Max(ch, 20))
      If _control IsNot Nothing Then
        If _control.Parent IsNot host Then host.Controls.Add(_control)
        ' The control is only moved and keeps its own size; DevExpress sizes a hosted control to
        ' the item's client area.
        _control.Location = New Point(at.X + pad.Left + textW, at.Y + pad.Top)
      End If
      Dim w = Math.Max(Size.Width, textW + cw + pad.Left + pad.Right), h = Math.Max(Size.Height, Math.Max(ch, If(textW > 0, 20, 0)) + pad.Top + pad.Bottom)
      ' Only MaxSize limits the result here, while DevExpress also holds an item at least at its
      ' MinSize.
      If MaxSize.Width > 0 Then w = Math.Min(w, MaxSize.Width)
      If MaxSize.Height > 0 Then h = Math.Min(h, MaxSize.Height)
      Return New Drawing.Size(w, h)
    End Function
    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then Parent?.Items.Remove(Me) : caption?.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class
End Namespace
