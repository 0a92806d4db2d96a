' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: editor controls (declarations).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraEditors
  Partial Public Class BaseEdit
    Inherits System.Windows.Forms.Control
  End Class
  Partial Public Class ButtonEdit
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class CheckEdit
    Inherits DevExpress.XtraEditors.BaseEdit
  End Class
  Partial Public Class CheckedListBoxControl
    Inherits System.Windows.Forms.CheckedListBox
    Implements System.ComponentModel.ISupportInitialize
    ''' <summary>
    ''' Both calls are empty in this stub. Also, the library's CheckedListBoxControl derives from
    ''' its own control base, not from the WinForms CheckedListBox that this stub extends.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Shadows ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceDisabled] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceHighlight] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceSelected] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property [ShowFocusRect] As Boolean
    Public Property [ShowToolTipForTrimmedText] As DevExpress.Utils.DefaultBoolean
  End Class
  Partial Public Class ComboBoxEdit
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class ConvertCheckValueEventArgs
    Inherits System.EventArgs
    Public Property [IsGet] As Boolean
    Public Property [IsSet] As Boolean
    Public Property [Value] As Object
  End Class
  Partial Public Class FormIconOptions
    Public Property [ShowIcon] As Boolean
  End Class
  Partial Public Class FormatConditionRuleValue
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [Condition] As DevExpress.XtraEditors.FormatCondition
    Public Property [PredefinedName] As String
    Public Property [Value1] As Object
  End Class
  Partial Public Class GroupControl
    Inherits System.Windows.Forms.GroupBox
  End Class
  Partial Public Class LabelControl
    Inherits System.Windows.Forms.Label
    Public Property [AllowHtmlString] As Boolean
    Public Property [ImageAlignToText] As DevExpress.XtraEditors.ImageAlignToText
    Public Property [LineColor] As System.Drawing.Color
    Public Property [LineLocation] As DevExpress.XtraEditors.LineLocation
    Public Property [LineOrientation] As DevExpress.XtraEditors.LabelLineOrientation
    Public Property [LineVisible] As Boolean
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
  End Class
  Partial Public Class LookUpEdit
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class MemoEdit
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class PanelControl
    Inherits System.Windows.Forms.Panel
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public Shadows ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
  End Class
  Partial Public Class PictureEdit
    Inherits DevExpress.XtraEditors.BaseEdit
    Public Property [ToolTipController] As DevExpress.Utils.ToolTipController
  End Class
  Partial Public Class RadioGroup
    Inherits DevExpress.XtraEditors.BaseEdit
  End Class
  Partial Public Class RangeTrackBarControl
    Inherits DevExpress.XtraEditors.BaseEdit
  End Class
  Partial Public Class SearchControl
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class SeparatorControl
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
  End Class
  Partial Public Class SimpleButton
    Inherits System.Windows.Forms.Button
    Public Property [AllowFocus] As Boolean
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property [ShowFocusRectangle] As DevExpress.Utils.DefaultBoolean
    ''' <summary>
    ''' This stub types StyleController as a LayoutControl, so only a layout control can be assigned
    ''' here. In the library the property takes any IStyleController.
    ''' </summary>
    Public Property [StyleController] As DevExpress.XtraLayout.LayoutControl
  End Class
  Partial Public Class SpinEdit
    Inherits DevExpress.XtraEditors.TextEdit
  End Class
  Partial Public Class TextEdit
    Inherits DevExpress.XtraEditors.BaseEdit
  End Class
  Partial Public Class TokenEdit
    Inherits DevExpress.XtraEditors.BaseEdit
  End Class
  Partial Public Class TokenEditValidateTokenEventArgs
    Inherits System.EventArgs
    Public Property [Description] As String
    Public Property [IsValid] As Boolean
  End Class
  Partial Public Class XtraForm
    Inherits System.Windows.Forms.Form
    Public Property [FormBorderEffect] As DevExpress.XtraEditors.FormBorderEffect
    Public ReadOnly Property [IconOptions] As New DevExpress.XtraEditors.FormIconOptions()
    Public ReadOnly Property [LookAndFeel] As New DevExpress.LookAndFeel.UserLookAndFeel()
  End Class
  Partial Public Class XtraPanel
    Inherits System.Windows.Forms.Panel
  End Class
  Partial Public Class XtraScrollableControl
    Inherits System.Windows.Forms.Panel
  End Class
  ''' <summary>
  ''' This stub declares only Shadow. The library's FormBorderEffect also offers other effects, such
  ''' as None and Glow.
  ''' </summary>
  Public Enum FormBorderEffect
    [Shadow]
  End Enum
  Public Enum FormatCondition
    [Equal]
  End Enum
  Public Enum ImageAlignToText
    [LeftCenter]
  End Enum
  Public Enum LabelAutoSizeMode
    [None]
    [Default]
    [Horizontal]
    [Vertical]
  End Enum
  Public Enum LabelLineOrientation
    [Horizontal]
  End Enum
  Public Enum LineLocation
    [Bottom]
    [Center]
    [Far]
    [Near]
    [Right]
  End Enum
  Public Enum TokenEditAutoHeightMode
    [SingleLine]
  End Enum
  Public Enum TokenEditMode
    [MultiSelect]
  End Enum
  Public Enum TokenEditValueType
    [List]
  End Enum
  Public Enum WaitAnimationOptions
    [Indicator]
    [Panel]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraEditors.Container
  Partial Public Class ComponentEditorContainer
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit : End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit : End Sub
    Public ReadOnly Property [RepositoryItems] As New DevExpress.XtraEditors.Repository.RepositoryItemCollection()
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
  Partial Public Class ChangingEventArgs
    Inherits System.EventArgs
    Public Property [Cancel] As Boolean
    Public Property [NewValue] As Object
  End Class
  Partial Public Class ComboBoxItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of Object)
  End Class
  Partial Public Class CustomDisplayTextEventArgs
    Inherits System.EventArgs
    Public Property [DisplayText] As String
    Public Property [Value] As Object
  End Class
  Partial Public Class EditorButtonCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraEditors.Controls.EditorButton)
  End Class
  Partial Public Class EditorButtonImageOptions
    Public Property [Image] As System.Drawing.Image
  End Class
  Partial Public Class LookUpColumnInfoCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraEditors.Controls.LookUpColumnInfo)
  End Class
  Partial Public Class RadioGroupItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraEditors.Controls.RadioGroupItem)
  End Class
  Public Enum BorderStyles
    [Default]
    [NoBorder]
    [Simple]
    [Flat]
    [HotFlat]
    [UltraFlat]
    [Style3D]
  End Enum
  Public Enum ButtonPredefines
    [Close]
    [Combo]
    [Delete]
    [Down]
    [Ellipsis]
    [Glyph]
    [OK]
    [Undo]
  End Enum
  Public Enum EditValueChangedFiringMode
    [Buffered]
  End Enum
  Public Enum PictureSizeMode
    [Squeeze]
  End Enum
  Public Enum SearchMode
    [OnlyInPopup]
  End Enum
  Public Enum StyleIndeterminate
    [Grayed]
    [Unchecked]
  End Enum
  Public Enum TextEditStyles
    [Standard]
    [DisableTextEditor]
    [HideTextEditor]
  End Enum
End Namespace

Namespace Global.DevExpress.XtraEditors.Mask
  Partial Public Class MaskProperties
    Public Property [EditMask] As String
    Public Property [IgnoreMaskBlank] As Boolean
    Public Property [MaskType] As DevExpress.XtraEditors.Mask.MaskType
    Public Property [ShowPlaceHolders] As Boolean
  End Class
  ''' <summary>
  ''' Only RegEx is declared here. The library's MaskType also has other kinds, such as Numeric and
  ''' DateTime.
  ''' </summary>
  Public Enum MaskType
    [RegEx]
  End Enum
End Namespace
