' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: navigation bar (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraNavBar
  Partial Public Class NavBarAppearances
    Public ReadOnly Property [ItemActive] As New DevExpress.Utils.AppearanceObject()
  End Class
  Partial Public Class NavBarControl
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize
    ''' <summary>
    ''' BeginInit and EndInit do nothing in this stub, so each property the designer sets between
    ''' them takes effect at once, whereas the DevExpress control uses this ISupportInitialize pair
    ''' to hold back updates until EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Property [ActiveGroup] As DevExpress.XtraNavBar.NavBarGroup
    Public Shadows ReadOnly Property [Appearance] As New DevExpress.XtraNavBar.NavBarAppearances()
    Public Shadows Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public Property [DragDropFlags] As DevExpress.XtraNavBar.NavBarDragDrop
    Public ReadOnly Property [Groups] As New DevExpress.XtraNavBar.NavBarGroupCollection()
    Public Shadows ReadOnly Property [Items] As New DevExpress.XtraNavBar.NavItemCollection()
    Public Property [LinkSelectionMode] As DevExpress.XtraNavBar.LinkSelectionModeType
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property [NavigationPaneMaxVisibleGroups] As Integer
    Public ReadOnly Property [OptionsNavPane] As New DevExpress.XtraNavBar.OptionsNavPane()
    Public Property [PaintStyleKind] As DevExpress.XtraNavBar.NavBarViewKind
    Public Property [View] As DevExpress.XtraNavBar.ViewInfo.StandardSkinExplorerBarViewInfoRegistrator
    Public Event SelectedLinkChanged As System.EventHandler(Of DevExpress.XtraNavBar.ViewInfo.NavBarSelectedLinkChangedEventArgs)
  End Class
  Partial Public Class NavBarGroup
    Inherits System.ComponentModel.Component
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [DragDropFlags] As DevExpress.XtraNavBar.NavBarDragDrop
    Public Property [GroupCaptionUseImage] As DevExpress.XtraNavBar.NavBarImage
    Public Property [Name] As String
    Public Property [SmallImage] As System.Drawing.Image
    Public Property [Tag] As String
  End Class
  Partial Public Class NavBarGroupCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraNavBar.NavBarGroup)
  End Class
  Partial Public Class NavBarImageOptions
    Public Property [SmallImage] As Object
    Public Property [SmallImageSize] As System.Drawing.Size
  End Class
  Partial Public Class NavBarItem
    Inherits System.ComponentModel.Component
    Public Property [AllowAutoSelect] As Boolean
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceDisabled] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceHotTracked] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearancePressed] As New DevExpress.Utils.AppearanceObject()
    Public Property [CanDrag] As Boolean
    Public Property [Hint] As String
    Public ReadOnly Property [ImageOptions] As New DevExpress.XtraNavBar.NavBarImageOptions()
    Public Property [Name] As String
    Public Property [Tag] As Object
    Public Event LinkClicked As NavBarLinkEventHandler
  End Class
  Partial Public Class NavBarItemLink
  End Class
  Partial Public Class NavBarLinkEventArgs
    Inherits System.EventArgs
    Public Property [Link] As DevExpress.XtraNavBar.NavBarItemLink
  End Class
  Partial Public Class NavItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraNavBar.NavBarItem)
  End Class
  Partial Public Class NavLinkCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraNavBar.NavBarItemLink)
  End Class
  Partial Public Class OptionsNavPane
    Public Property [ExpandButtonMode] As DevExpress.Utils.Controls.ExpandButtonMode
    Public Property [ExpandedWidth] As Integer
    Public Property [ShowExpandButton] As Boolean
    Public Property [ShowOverflowButton] As Boolean
    Public Property [ShowOverflowPanel] As Boolean
    Public Property [ShowSplitter] As Boolean
  End Class
  Public Enum LinkSelectionModeType
    [OneInControl]
    [OneInGroup]
  End Enum
  Public Enum NavBarDragDrop
    [None]
  End Enum
  Public Enum NavBarImage
    [Large]
  End Enum
  Public Enum NavBarViewKind
    [ExplorerBar]
    [NavigationPane]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraNavBar.ViewInfo
  Partial Public Class NavBarSelectedLinkChangedEventArgs
    Inherits System.EventArgs
    Public Property [Link] As DevExpress.XtraNavBar.NavBarItemLink
  End Class
  Partial Public Class StandardSkinExplorerBarViewInfoRegistrator
  End Class
End Namespace
