' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: utilities, appearance, look-and-feel and skins.
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress
  ''' <summary>
  ''' Empty module only makes the namespace exist so that Imports of it resolve; the library
  ''' declares types in it, none are declared here.
  ''' </summary>
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Data.Filtering
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Export
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Animation
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Diagnostics
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Extensions
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Frames
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.HtmlFormatting
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Menu
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Utils.Paint
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Customization
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Docking
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Docking2010.Customization
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.FluentDesignSystem
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Frames
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Helpers
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Navigation
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.Ribbon.Handler
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraBars.ToolbarForm
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraEditors.ButtonPanel
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraEditors.ButtonsPanelControl
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraEditors.Filtering
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraEditors.Popup
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraEditors.ViewInfo
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraGrid.Views
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraLayout.Customization
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraPrinting
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraTab.ViewInfo
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.XtraTabbedMdi
  Friend Module NamespaceMarker
  End Module
End Namespace

Namespace Global.DevExpress.Data
  Partial Public Class SelectionChangedEventArgs
    Inherits System.EventArgs
    Public Property [Action] As Object
    Public Property [ControllerRow] As Object
  End Class
  Public Enum ColumnSortOrder
    [None]
    [Ascending]
    [Descending]
  End Enum
End Namespace

Namespace Global.DevExpress.LookAndFeel
  Public Enum LookAndFeelStyle
    [Flat]
    [UltraFlat]
    [Style3D]
    [Office2003]
    [Skin]
  End Enum
End Namespace

Namespace Global.DevExpress.Utils
  Partial Public Class AppearanceObject
    Public Property [BackColor2] As System.Drawing.Color
    Public Property [BorderColor] As System.Drawing.Color
    Public Property [FontSizeDelta] As Integer
    Public Property [FontStyleDelta] As System.Drawing.FontStyle
    Public Property [Image] As System.Drawing.Image
    Public Property [ImageAlign] As System.Drawing.ContentAlignment
    Public ReadOnly Property [Options] As New DevExpress.Utils.AppearanceOptions()
    Public ReadOnly Property [TextOptions] As New DevExpress.Utils.TextOptions()
  End Class
  Partial Public Class AppearanceOptions
    Public Property [UseBackColor] As Boolean
    Public Property [UseBorderColor] As Boolean
    Public Property [UseFont] As Boolean
    Public Property [UseForeColor] As Boolean
    Public Property [UseImage] As Boolean
    Public Property [UseImageAlign] As Boolean
    Public Property [UseTextOptions] As Boolean
  End Class
  Partial Public Class FormatInfo
    Public Property [FormatString] As String
    Public Property [FormatType] As DevExpress.Utils.FormatType
  End Class
  Partial Public Class SerializableAppearanceObject
    Inherits DevExpress.Utils.AppearanceObject
  End Class
  Partial Public Class SuperToolTip
    Public ReadOnly Property [Items] As New DevExpress.Utils.ToolTipItemCollection()
  End Class
  Partial Public Class TextOptions
    Public Property [HAlignment] As DevExpress.Utils.HorzAlignment
    Public Property [Trimming] As DevExpress.Utils.Trimming
    Public Property [VAlignment] As DevExpress.Utils.VertAlignment
    Public Property [WordWrap] As DevExpress.Utils.WordWrap
  End Class
  Partial Public Class ToolTipController
    Inherits System.ComponentModel.Component
    Public Property [ToolTipType] As DevExpress.Utils.ToolTipType
  End Class
  Partial Public Class ToolTipItem
    Public Property [Text] As String
  End Class
  Partial Public Class ToolTipItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.Utils.ToolTipItem)
  End Class
  Public Enum DefaultBoolean
    [True]
    [False]
    [Default]
  End Enum
  ''' <summary>
  ''' Only Click and MouseDown are declared; the library enum also has Default, so an unset value
  ''' reads Click here.
  ''' </summary>
  Public Enum EditorShowMode
    [Click]
    [MouseDown]
  End Enum
  Public Enum FormatType
    [None]
    [Numeric]
    [DateTime]
    [Custom]
  End Enum
  Public Enum HorzAlignment
    [Default]
    [Near]
    [Center]
    [Far]
  End Enum
  Public Enum Locations
    [Default]
    [Left]
    [Right]
    [Top]
    [Bottom]
  End Enum
  Public Enum ToolTipAnchor
    [Default]
    [Object]
    [Cursor]
  End Enum
  ''' <summary>
  ''' Only SuperTip is declared, so an unset property reads SuperTip; the library also offers
  ''' Default and Standard tooltip types.
  ''' </summary>
  Public Enum ToolTipType
    [SuperTip]
  End Enum
  Public Enum Trimming
    [None]
    [Default]
    [Character]
    [Word]
    [EllipsisCharacter]
    [EllipsisWord]
    [EllipsisPath]
  End Enum
  Public Enum VertAlignment
    [Default]
    [Top]
    [Center]
    [Bottom]
  End Enum
  Public Enum WordWrap
    [Default]
    [Wrap]
    [NoWrap]
  End Enum
End Namespace

Namespace Global.DevExpress.Utils.Controls
  ''' <summary>
  ''' Only Inverted is declared, so an unset value reads Inverted; the library also has Normal.
  ''' </summary>
  Public Enum ExpandButtonMode
    [Inverted]
  End Enum
End Namespace

Namespace Global.DevExpress.Utils.Drawing
  Partial Public Class GraphicsCache
  End Class
  Partial Public Class HeaderObjectInfoArgs
    Public Property [Caption] As String
  End Class
End Namespace

Namespace Global.DevExpress.Utils.Layout
  Partial Public Class StackPanel
    Inherits System.Windows.Forms.FlowLayoutPanel
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Property [LayoutDirection] As DevExpress.Utils.Layout.StackPanelLayoutDirection
  End Class
  ''' <summary>
  ''' Only TopDown is declared; the library also lays out left-to-right, right-to-left and
  ''' bottom-up.
  ''' </summary>
  Public Enum StackPanelLayoutDirection
    [TopDown]
  End Enum
End Namespace

Namespace Global.DevExpress.Utils.Svg
  Partial Public Class SvgColorCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.Utils.Svg.SvgColor)
  End Class
End Namespace
