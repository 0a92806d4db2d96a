' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: bars and ribbon (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraBars
  Partial Public Class Bar
    Inherits System.ComponentModel.Component
    Public Property [BarItemHorzIndent] As Integer
    Public Property [BarName] As String
    Public Property [CanDockStyle] As DevExpress.XtraBars.BarCanDockStyle
    Public Property [DockCol] As Integer
    Public Property [DockRow] As Integer
    Public Property [FloatSize] As System.Drawing.Size
    Public ReadOnly Property [LinksPersistInfo] As New DevExpress.XtraBars.LinksInfo()
    Public ReadOnly Property [OptionsBar] As New DevExpress.XtraBars.BarOptions()
    Public Property [Text] As String
  End Class
  Partial Public Class BarAndDockingController
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public ReadOnly Property [PropertiesBar] As New DevExpress.XtraBars.BarManagerProperties()
  End Class
  Partial Public Class BarButtonItem
    Inherits DevExpress.XtraBars.BarItem
    Public Property [Glyph] As System.Drawing.Image
    Public ReadOnly Property [ItemAppearance] As New DevExpress.XtraBars.BarItemAppearances()
    Public Property [LargeGlyph] As System.Drawing.Image
    Public Property [PaintStyle] As DevExpress.XtraBars.BarItemPaintStyle
    ''' <summary>
    ''' ItemClick is declared on BarButtonItem with a generic EventHandler here, while the library
    ''' raises it from BarItem through its own handler delegate.
    ''' </summary>
    Public Event ItemClick As System.EventHandler(Of DevExpress.XtraBars.ItemClickEventArgs)
  End Class
  Partial Public Class BarDockControl
    Inherits System.Windows.Forms.Panel
  End Class
  Partial Public Class BarDockControls
    Inherits DevExpress.Utils.StandInCollection(Of System.Windows.Forms.Control)
  End Class
  Partial Public Class BarItem
    Inherits System.ComponentModel.Component
  End Class
  Partial Public Class BarItemAppearances
    Public ReadOnly Property [Disabled] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [Hovered] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [Normal] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [Pressed] As New DevExpress.Utils.AppearanceObject()
  End Class
  Partial Public Class BarItemImageOptions
    Public Property [LargeImage] As System.Drawing.Image
  End Class
  Partial Public Class BarItems
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraBars.BarItem)
  End Class
  Partial Public Class BarManager
    Inherits DevExpress.XtraEditors.Container.ComponentEditorContainer
    Public Property [AllowCustomization] As Boolean
    Public Property [AllowItemAnimatedHighlighting] As Boolean
    Public Property [AllowMoveBarOnToolbar] As Boolean
    Public Property [AllowQuickCustomization] As Boolean
    Public Property [AllowShowToolbarsPopup] As Boolean
    Public ReadOnly Property [Bars] As New DevExpress.XtraBars.Bars()
    Public Property [Controller] As DevExpress.XtraBars.BarAndDockingController
    Public ReadOnly Property [DockControls] As New DevExpress.XtraBars.BarDockControls()
    ''' <summary>
    ''' Form is Object here; the library types it as a Control.
    ''' </summary>
    Public Property [Form] As Object
    Public ReadOnly Property [Items] As New DevExpress.XtraBars.BarItems()
    Public Property [MaxItemId] As Integer
  End Class
  Partial Public Class BarManagerProperties
    Public Property [AllowLinkLighting] As Boolean
    Public Property [DefaultGlyphSize] As System.Drawing.Size
    Public Property [DefaultLargeGlyphSize] As System.Drawing.Size
    Public Property [DrawMenuRightIndent] As Boolean
    Public Property [DrawMenuSideStrip] As Boolean
  End Class
  Partial Public Class BarOptions
    Public Property [AllowQuickCustomization] As Boolean
    Public Property [DisableClose] As Boolean
    Public Property [DisableCustomization] As Boolean
    Public Property [DrawBorder] As Boolean
    Public Property [DrawDragBorder] As Boolean
    Public Property [MinHeight] As Integer
    Public Property [RotateWhenVertical] As Boolean
    Public Property [UseWholeRow] As Boolean
  End Class
  Partial Public Class BarStaticItem
    Inherits DevExpress.XtraBars.BarItem
    Public Property [AllowRightClickInMenu] As Boolean
    Public Property [AutoSize] As DevExpress.XtraBars.BarStaticItemSize
    Public Property [Border] As DevExpress.XtraEditors.Controls.BorderStyles
    ''' <summary>
    ''' Glyph is Object here, though BarButtonItem's Glyph and the library's are images.
    ''' </summary>
    Public Property [Glyph] As Object
    Public Property [PaintStyle] As DevExpress.XtraBars.BarItemPaintStyle
    Public Property [Size] As System.Drawing.Size
    Public Property [TextAlignment] As System.Drawing.StringAlignment
    Public Property [Width] As Integer
  End Class
  Partial Public Class BarSubItem
    Inherits DevExpress.XtraBars.BarItem
    Public ReadOnly Property [ItemAppearance] As New DevExpress.XtraBars.BarItemAppearances()
    Public ReadOnly Property [LinksPersistInfo] As New DevExpress.XtraBars.LinksInfo()
  End Class
  Partial Public Class Bars
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraBars.Bar)
  End Class
  Partial Public Class ItemClickEventArgs
    Inherits System.EventArgs
  End Class
  Partial Public Class LinksInfo
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraBars.LinkPersistInfo)
  End Class
  Partial Public Class StandaloneBarDockControl
    Inherits System.Windows.Forms.Panel
    Public Shadows ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
  End Class
  ''' <summary>
  ''' Only Bottom is declared, as value 0; the library's dock style is a flags set that also covers
  ''' the other sides and floating, so values cannot be combined here.
  ''' </summary>
  Public Enum BarCanDockStyle
    [Bottom]
  End Enum
  Public Enum BarDockStyle
    [None]
    [Top]
    [Bottom]
    [Left]
    [Right]
    [Standalone]
  End Enum
  Public Enum BarItemLinkAlignment
    [Left]
    [Near]
    [Right]
  End Enum
  ''' <summary>
  ''' Only Caption and CaptionGlyph are declared; the library's first member is Standard, so an
  ''' unset paint style reads Caption here.
  ''' </summary>
  Public Enum BarItemPaintStyle
    [Caption]
    [CaptionGlyph]
  End Enum
  Public Enum BarItemVisibility
    [Always]
    [Never]
    [OnlyInCustomizing]
    [OnlyInRuntime]
  End Enum
  ''' <summary>
  ''' Only Spring is declared, so it is also the default; the library has None and Content as well.
  ''' </summary>
  Public Enum BarStaticItemSize
    [Spring]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraBars.Ribbon
  Partial Public Class RibbonBarItems
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraBars.BarItem)
  End Class
  Partial Public Class RibbonControl
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Property [AllowMinimizeRibbon] As Boolean
    Public Property [CommandLayout] As DevExpress.XtraBars.Ribbon.CommandLayout
    Public Property [Controller] As DevExpress.XtraBars.BarAndDockingController
    Public Property [DrawGroupCaptions] As DevExpress.Utils.DefaultBoolean
    Public Property [DrawGroupsBorderMode] As DevExpress.Utils.DefaultBoolean
    Public Shadows ReadOnly Property [Items] As New DevExpress.XtraBars.Ribbon.RibbonBarItems()
    Public Property [MaxItemId] As Integer
    Public ReadOnly Property [Pages] As New DevExpress.XtraBars.Ribbon.RibbonPageCollection()
    Public Property [RibbonStyle] As DevExpress.XtraBars.Ribbon.RibbonControlStyle
    Public Property [ShowApplicationButton] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowDisplayOptionsMenuButton] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowExpandCollapseButton] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowMoreCommandsButton] As DevExpress.Utils.DefaultBoolean
    Public Property [ShowQatLocationSelector] As Boolean
    Public Property [ShowToolbarCustomizeItem] As Boolean
    Public ReadOnly Property [Toolbar] As New DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbar()
    Public Property [ToolbarLocation] As DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation
    Public Event SelectedPageChanged As System.EventHandler
  End Class
  Partial Public Class RibbonPage
    Inherits System.ComponentModel.Component
    Public Property [Name] As String
  End Class
  Partial Public Class RibbonPageCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraBars.Ribbon.RibbonPage)
  End Class
  Partial Public Class RibbonQuickAccessToolbar
    Public Property [ShowCustomizeItem] As Boolean
  End Class
  ''' <summary>
  ''' Only Simplified is declared, so an unset layout reads Simplified, whereas the library also has
  ''' Classic.
  ''' </summary>
  Public Enum CommandLayout
    [Simplified]
  End Enum
  Public Enum RibbonControlStyle
    [MacOffice]
    [Office2019]
  End Enum
  Public Enum RibbonQuickAccessToolbarLocation
    [Hidden]
  End Enum
End Namespace
