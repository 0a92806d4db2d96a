' Stand-in of the commercial UI library (DevExpress.XtraTab): tab control on the WinForms TabControl.
Namespace Global.DevExpress.XtraTab
  Partial Public Class XtraTabControl
    Private _show As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    Private _header As TabHeaderLocation
    Private previous As XtraTabPage
    Public Event SelectedPageChanged As EventHandler(Of TabPageChangedEventArgs)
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
      RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs With {.PrevPage = previous, .Page = SelectedTabPage})
      previous = SelectedTabPage
    End Sub
  End Class

  Partial Public Class TabPageChangedEventArgs
    Public Property PrevPage As XtraTabPage
  End Class

  Partial Public Class XtraTabPage
    Private hiddenFrom As TabControl, hiddenAt As Integer
    ''' <summary>A page tells of being shown or hidden only once it is on a form, not while its screen is still being built.</summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
      If FindForm() IsNot Nothing Then MyBase.OnVisibleChanged(e)
    End Sub
    ''' <summary>False takes the page out of its tab control; True puts it back where it was.</summary>
    Public Property PageVisible As Boolean
      Get
        Return hiddenFrom Is Nothing
      End Get
      Set(v As Boolean)
        If Not v AndAlso hiddenFrom Is Nothing AndAlso TypeOf Parent Is TabControl Then
          hiddenFrom = DirectCast(Parent, TabControl) : hiddenAt = hiddenFrom.TabPages.IndexOf(Me) : hiddenFrom.TabPages.Remove(Me)
        ElseIf v AndAlso hiddenFrom IsNot Nothing Then
          hiddenFrom.TabPages.Insert(Math.Min(hiddenAt, hiddenFrom.TabPages.Count), Me) : hiddenFrom = Nothing
        End If
      End Set
    End Property
  End Class
End Namespace
