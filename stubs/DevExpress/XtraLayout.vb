' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: layout control (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraLayout
  Partial Public Class BaseLayoutItem
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Property [Name] As String
    Public Property [Parent] As DevExpress.XtraLayout.LayoutControlGroup
    Public Property [Location] As System.Drawing.Point
  End Class
  Partial Public Class HiddenItemsCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraLayout.BaseLayoutItem)
  End Class
  Partial Public Class LayoutControl
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Property [AllowCustomization] As Boolean
    Public ReadOnly Property [HiddenItems] As New DevExpress.XtraLayout.HiddenItemsCollection()
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public ReadOnly Property [OptionsCustomizationForm] As New DevExpress.XtraLayout.OptionsCustomizationForm()
    Public ReadOnly Property [OptionsView] As New DevExpress.XtraLayout.LayoutOptionsView()
  End Class
  Partial Public Class LayoutControlGroup
    Inherits DevExpress.XtraLayout.BaseLayoutItem
    Public Property [AllowCustomizeChildren] As Boolean
    Public Property [AllowHide] As Boolean
    Public Property [CustomizationFormText] As String
    Public Property [EnableIndentsWithoutBorders] As DevExpress.Utils.DefaultBoolean
    Public Property [GroupBordersVisible] As Boolean
    Public ReadOnly Property [Items] As New DevExpress.XtraLayout.LayoutGroupItemCollection()
    Public Property [Padding] As DevExpress.XtraLayout.Utils.Padding
    Public Property [Size] As System.Drawing.Size
    Public Property [Spacing] As DevExpress.XtraLayout.Utils.Padding
    Public Property [Text] As String
    Public Property [TextVisible] As Boolean
  End Class
  Partial Public Class LayoutControlItem
    Inherits DevExpress.XtraLayout.BaseLayoutItem
    Public ReadOnly Property [AppearanceItemCaption] As New DevExpress.Utils.AppearanceObject()
    Public Property [BestFitWeight] As Integer
    Public Property [ControlAlignment] As System.Drawing.ContentAlignment
    Public Property [ControlMaxSize] As System.Drawing.Size
    Public Property [ControlMinSize] As System.Drawing.Size
    Public Property [FillControlToClientArea] As Boolean
    Public Property [ImageAlignment] As System.Drawing.ContentAlignment
    Public Property [MaxSize] As System.Drawing.Size
    Public Property [MinSize] As System.Drawing.Size
    Public Property [Padding] As DevExpress.XtraLayout.Utils.Padding
    Public Property [Size] As System.Drawing.Size
    Public Property [SizeConstraintsType] As DevExpress.XtraLayout.SizeConstraintsType
    Public Property [Spacing] As DevExpress.XtraLayout.Utils.Padding
    Public Property [Tag] As String
    Public Property [Text] As String
    Public Property [TextLocation] As DevExpress.Utils.Locations
    Public Property [TextSize] As System.Drawing.Size
    Public Property [TextVisible] As Boolean = True
  End Class
  Partial Public Class LayoutGroupItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraLayout.BaseLayoutItem)
  End Class
  Partial Public Class LayoutOptionsView
    Public Property [EnableIndentsInGroupsWithoutBorders] As Boolean
    Public Property [ItemBorderColor] As System.Drawing.Color
  End Class
  Partial Public Class OptionsCustomizationForm
    Public Property [AllowHandleDeleteKey] As Boolean
    Public Property [DesignTimeCustomizationFormPositionAndSize] As Object
    Public Property [ShowLayoutTreeView] As Boolean
    Public Property [ShowLoadButton] As Boolean
    Public Property [ShowRedoButton] As Boolean
    Public Property [ShowSaveButton] As Boolean
    Public Property [ShowUndoButton] As Boolean
  End Class
  Partial Public Class TabbedControlGroup
    Inherits DevExpress.XtraLayout.BaseLayoutItem
    Public Property [SelectedTabPage] As DevExpress.XtraLayout.LayoutControlGroup
    Public Property [Size] As System.Drawing.Size
    Public ReadOnly Property [TabPages] As New DevExpress.XtraLayout.TabbedGroupsCollection()
  End Class
  Partial Public Class TabbedGroupsCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraLayout.BaseLayoutItem)
  End Class
  ''' <summary>
  ''' Custom is this enum's only member and so its default (0) value, which makes a new item's
  ''' SizeConstraintsType read Custom; DevExpress also declares Default, and a new item starts with
  ''' that value.
  ''' </summary>
  Public Enum SizeConstraintsType
    [Custom]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraLayout.Utils
  Public Enum InsertType
    [Left]
    [Right]
    [Top]
    [Bottom]
  End Enum
  Public Enum LayoutVisibility
    [Always]
    [Never]
    [OnlyInCustomization]
    [OnlyInRuntime]
  End Enum
End Namespace
