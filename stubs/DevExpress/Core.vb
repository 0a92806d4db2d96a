' Stand-in of the commercial UI library (DevExpress.* namespaces): shared collections, appearance, look-and-feel and skins.
Imports System.ComponentModel

Namespace Global.DevExpress.Utils
  ''' <summary>List used for every collection of the library; subclasses react to changes through the protected overrides.</summary>
  Public Class StandInCollection(Of T)
    Inherits System.Collections.ObjectModel.Collection(Of T)
    Public Sub AddRange(ParamArray items() As T)
      For Each i In items : Add(i) : Next
    End Sub
    Public Sub AddRange(items As System.Collections.IEnumerable)
      For Each i In items : Add(CType(i, T)) : Next
    End Sub
    Public Event Changed As EventHandler
    Protected Sub OnChanged()
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub InsertItem(index As Integer, item As T)
      MyBase.InsertItem(index, item) : RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index) : RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub ClearItems()
      MyBase.ClearItems() : RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub SetItem(index As Integer, item As T)
      MyBase.SetItem(index, item) : RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
  End Class

  Partial Public Class AppearanceObject
    Private _back, _fore As Color
    Private _font As Font
    Public Event Changed As EventHandler
    Public Property BackColor As Color
      Get
        Return _back
      End Get
      Set(v As Color)
        _back = v : Options.UseBackColor = True : RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property ForeColor As Color
      Get
        Return _fore
      End Get
      Set(v As Color)
        _fore = v : Options.UseForeColor = True : RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    ''' <summary>The font set, else the default font (as in the library).</summary>
    Public Property Font As Font
      Get
        Return If(_font, Control.DefaultFont)
      End Get
      Set(v As Font)
        _font = v : Options.UseFont = v IsNot Nothing : RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    Public Sub Reset()
      _back = Color.Empty : _fore = Color.Empty : _font = Nothing
      Options.UseBackColor = False : Options.UseForeColor = False : Options.UseFont = False
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    ''' <summary>Copies the colours and font this appearance sets onto a WinForms control.</summary>
    Public Sub ApplyTo(c As Control)
      If Not _back.IsEmpty Then c.BackColor = _back
      If Not _fore.IsEmpty Then c.ForeColor = _fore
      If _font IsNot Nothing Then c.Font = _font
      If FontStyleDelta <> FontStyle.Regular AndAlso c.Font IsNot Nothing Then c.Font = New Font(c.Font, c.Font.Style Or FontStyleDelta)
    End Sub
    Public Sub Follow(c As Control)
      AddHandler Changed, Sub() ApplyTo(c)
    End Sub
  End Class

  Partial Public Class KeyShortcut
    Public ReadOnly Property Key As Keys
    Public Sub New(key As Keys)
      Me.Key = key
    End Sub
  End Class

  Partial Public Class ToolTipController
    Inherits Component
    Private ReadOnly tip As New ToolTip()
    Public Sub New()
    End Sub
    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub
    ''' <summary>
    ''' Flattens the super tip into a plain WinForms tooltip of its items' texts joined by line
    ''' breaks, whereas the library shows a formatted multi-item tip.
    ''' </summary>
    Public Sub SetSuperTip(c As Control, st As SuperToolTip)
      tip.SetToolTip(c, String.Join(vbCrLf, st.Items.Select(Function(i) i.Text)))
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.Utils.Drawing
  Partial Public Class GraphicsCache
    Public ReadOnly Property Graphics As Graphics
    Public Sub New(g As Graphics)
      Graphics = g
    End Sub
    ''' <summary>
    ''' Takes a Brush or a Color as one Object where the library has separate overloads; any other
    ''' non-null value throws an InvalidCastException at the cast.
    ''' </summary>
    Public Sub FillRectangle(brushOrColor As Object, r As Rectangle)
      If TypeOf brushOrColor Is Brush Then
        Graphics.FillRectangle(DirectCast(brushOrColor, Brush), r)
      Else
        Using b As New SolidBrush(CType(brushOrColor, Color)) : Graphics.FillRectangle(b, r) : End Using
      End If
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.Utils.Layout
  Partial Public Class StackPanel
    Public Sub New()
      FlowDirection = FlowDirection.TopDown : WrapContents = False
    End Sub
    Public Function CalcBestSize() As Size
      Return GetPreferredSize(Size.Empty)
    End Function
    ''' <summary>As under .NET, a call goes through the first of the panel and its parents whose window exists (Mono would run it on the calling thread).</summary>
    Public Shadows Function Invoke(method As [Delegate]) As Object
      Return Marshaller().Invoke(method)
    End Function
    Public Shadows Function BeginInvoke(method As [Delegate]) As IAsyncResult
      Return Marshaller().BeginInvoke(method)
    End Function
    Private Function Marshaller() As Control
      Dim c As Control = Me
      While Not c.IsHandleCreated AndAlso c.Parent IsNot Nothing : c = c.Parent : End While
      Return c
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.Utils.Svg
  Public Class SvgColor
    Public Property Name As String
    Public Property Value As Object
  End Class
  Public Class SvgPalette
    Public ReadOnly Property Colors As New SvgColorCollection()
    Public Function GetColor(name As String) As Color
      Dim c = Colors.FirstOrDefault(Function(x) x.Name = name)
      Return If(c Is Nothing OrElse c.Value Is Nothing, Color.Empty, CType(c.Value, Color))
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.Skins
  Public Class Skin
    Private Shared ReadOnly skins As New Dictionary(Of String, Skin)
    Private ReadOnly palettes As New Dictionary(Of String, DevExpress.Utils.Svg.SvgPalette)
    Public Shared ReadOnly Property DefaultSkinPaletteName As String = "DefaultSkinPalette"
    Public ReadOnly Property Name As String
    Private Sub New(name As String)
      Me.Name = name
    End Sub
    Friend Shared Function [Get](name As String) As Skin
      SyncLock skins
        If Not skins.ContainsKey(name) Then skins(name) = New Skin(name)
        Return skins(name)
      End SyncLock
    End Function
    ''' <summary>A palette of the skin; a new one holds the named colours every palette defines.</summary>
    Public ReadOnly Property SvgPalettes(name As String) As DevExpress.Utils.Svg.SvgPalette
      Get
        ' Any palette name gets a palette on first request, filled with these five entries from
        ' the current SystemColors, whereas the library's skin palettes hold the colours their
        ' skin defines.
        If Not palettes.ContainsKey(name) Then
          Dim p As New DevExpress.Utils.Svg.SvgPalette()
          For Each kv In {("Paint", SystemColors.Window), ("Paint High", SystemColors.Control), ("Key Paint", SystemColors.Highlight), ("Brush", SystemColors.WindowText), ("Key Brush", SystemColors.HighlightText)}
            p.Colors.Add(New DevExpress.Utils.Svg.SvgColor With {.Name = kv.Item1, .Value = kv.Item2})
          Next
          palettes(name) = p
        End If
        Return palettes(name)
      End Get
    End Property
  End Class
  Public Class CommonSkins
    Public Shared Function GetSkin(lf As DevExpress.LookAndFeel.UserLookAndFeel) As Skin
      Return Skin.Get(If(lf?.ActiveSkinName, "DevExpress Style"))
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.LookAndFeel
  Public Class SkinSvgPalette
    Public ReadOnly Property SkinName As String
    Public ReadOnly Property PaletteName As String
    Public Sub New(skinName As String, paletteName As String)
      Me.SkinName = skinName : Me.PaletteName = paletteName
    End Sub
    Public Class Bezier
      Public Shared ReadOnly Property OfficeColorful As New SkinSvgPalette("The Bezier", "Office Colorful")
    End Class
  End Class

  Public Class UserLookAndFeel
    Public Shared ReadOnly Property [Default] As New UserLookAndFeel()
    Public ReadOnly Property Owner As Object
    Public Property SkinName As String = "DevExpress Style"
    Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
    Public Property UseDefaultLookAndFeel As Boolean = True
    Public Property ActivePaletteName As String
    Public Event StyleChanged As EventHandler
    Public Sub New()
    End Sub
    Public Sub New(owner As Object)
      Me.Owner = owner
    End Sub
    Public ReadOnly Property ActiveSkinName As String
      Get
        Return If(UseDefaultLookAndFeel AndAlso Me IsNot [Default], [Default].SkinName, SkinName)
      End Get
    End Property
    Public Sub SetSkinStyle(palette As Object)
      If TypeOf palette Is SkinSvgPalette Then
        SkinName = DirectCast(palette, SkinSvgPalette).SkinName : ActivePaletteName = DirectCast(palette, SkinSvgPalette).PaletteName
      Else
        SkinName = CStr(palette)
      End If
      UseDefaultLookAndFeel = False : Style = LookAndFeelStyle.Skin
      RaiseEvent StyleChanged(Me, EventArgs.Empty)
    End Sub
    Friend Sub OnChanged()
      RaiseEvent StyleChanged(Me, EventArgs.Empty)
    End Sub
  End Class

  Public Class LookAndFeelHelper
    ''' <summary>Makes every open form repaint, so palette colours changed in place take effect.</summary>
    Public Shared Sub ForceDefaultLookAndFeelChanged()
      UserLookAndFeel.Default.OnChanged()
      For Each f As Form In Application.OpenForms : f.Invalidate(True) : Next
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraLayout.Utils
  Public Class Padding
    Public Property Left As Integer
    Public Property Top As Integer
    Public Property Right As Integer
    Public Property Bottom As Integer
    Public Sub New(all As Integer)
      Me.New(all, all, all, all)
    End Sub
    Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
      Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
    End Sub
    Public Function ToWinForms() As System.Windows.Forms.Padding
      Return New System.Windows.Forms.Padding(Left, Top, Right, Bottom)
    End Function
  End Class
End Namespace
