' Stand-in of the commercial UI library (DevExpress.XtraTab): tab control on the WinForms TabControl.
Namespace Global.DevExpress.XtraTab
  Partial Public Class XtraTabControl
    Private _show As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    Private _header As TabHeaderLocation
    Private previous As XtraTabPage
    Public Event SelectedPageChanged As EventHandler(Of TabPageChangedEventArgs)
    Private ReadOnly _pages As New XtraTabPageCollection(Me)
    ''' <summary>Every page, hidden ones included (the WinForms collection holds only the shown pages).</summary>
    Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
      Get
        Return _pages
      End Get
    End Property
    Friend ReadOnly Property ShownPages As TabPageCollection
      Get
        Return MyBase.TabPages
      End Get
    End Property
    Public Shadows Property Padding As System.Windows.Forms.Padding
    Public Property SelectedTabPage As XtraTabPage
      Get
        Return TryCast(SelectedTab, XtraTabPage)
      End Get
      Set(v As XtraTabPage)
        SelectedTab = v
      End Set
    End Property
    ''' <summary>False hides the page headers: the pages are then switched from code only.</summary>
    Public Property ShowTabHeader As DevExpress.Utils.DefaultBoolean
      Get
        Return _show
      End Get
      Set(v As DevExpress.Utils.DefaultBoolean)
        _show = v
        If v = DevExpress.Utils.DefaultBoolean.False Then
          Appearance = TabAppearance.FlatButtons : ItemSize = New Size(0, 1) : SizeMode = TabSizeMode.Fixed
        Else
          Appearance = TabAppearance.Normal : SizeMode = TabSizeMode.Normal : ItemSize = New Size(0, 18)
        End If
      End Set
    End Property
    Public Property HeaderLocation As TabHeaderLocation
      Get
        Return _header
      End Get
      Set(v As TabHeaderLocation)
        _header = v : Alignment = If(v = TabHeaderLocation.Left, TabAlignment.Left, TabAlignment.Top)
      End Set
    End Property
    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
      MyBase.OnSelectedIndexChanged(e)
      If SelectedTabPage IsNot previous Then RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs With {.PrevPage = previous, .Page = SelectedTabPage})
      previous = SelectedTabPage
    End Sub
    ''' <summary>Taking out or putting back pages can leave another page in the WinForms control's selected place, unshown and untold: shows it and tells of it.</summary>
    Friend Sub ShowSelected()
      If SelectedTabPage IsNot Nothing Then CType(SelectedTabPage, Control).Visible = True
      If SelectedTabPage IsNot previous Then OnSelectedIndexChanged(EventArgs.Empty)
    End Sub
  End Class

  Public Class XtraTabPageCollection
    Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)
    Private ReadOnly owner As XtraTabControl
    Friend Sub New(owner As XtraTabControl)
      Me.owner = owner
    End Sub
    Public Sub AddRange(pages As XtraTabPage())
      For Each p In pages : Add(p) : Next
    End Sub
    Protected Overrides Sub InsertItem(index As Integer, page As XtraTabPage)
      MyBase.InsertItem(index, page)
      If page.PageVisible Then owner.ShownPages.Add(page) Else page.HiddenIn = owner
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
      owner.ShownPages.Remove(Me(index))
      MyBase.RemoveItem(index)
    End Sub
  End Class

  Partial Public Class TabPageChangedEventArgs
    Public Property PrevPage As XtraTabPage
  End Class

  Partial Public Class XtraTabPage
    Friend HiddenIn As XtraTabControl
    ''' <summary>A page tells of being shown or hidden only once it is on a form, not while its screen is still being built; a shown page
    ''' has its window first, as on Windows, so the controls its handlers add get theirs at once.</summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
      If FindForm() Is Nothing Then Return
      If Visible Then CreateControl()
      MyBase.OnVisibleChanged(e)
    End Sub
    ''' <summary>False takes the page off its tab control's headers; True puts it back in its place among the shown pages.</summary>
    Public Property PageVisible As Boolean
      Get
        Return HiddenIn Is Nothing
      End Get
      Set(v As Boolean)
        Dim owner = TryCast(Parent, XtraTabControl)
        If Not v AndAlso HiddenIn Is Nothing AndAlso owner IsNot Nothing Then
          HiddenIn = owner : CType(Me, Control).Visible = False : owner.ShownPages.Remove(Me) : owner.ShowSelected() ' (a Mono tab page ignores its own Visible)
        ElseIf v AndAlso HiddenIn IsNot Nothing Then
          owner = HiddenIn : HiddenIn = Nothing
          Dim selected = owner.SelectedTabPage
          owner.ShownPages.Insert(owner.TabPages.TakeWhile(Function(p) p IsNot Me).Count(Function(p) p.PageVisible), Me)
          If selected IsNot Nothing Then owner.SelectedTabPage = selected ' a page put back before the selected one leaves that one selected
          owner.ShowSelected()
        End If
      End Set
    End Property
  End Class
End Namespace
