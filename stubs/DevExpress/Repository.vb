' Stand-in of the commercial UI library (DevExpress.* namespaces) for the SysaNex screens: repository items (editor properties).
' Declared members that only the designer sets simply hold their value; behaviour lives in the Partial parts beside this file.

Namespace Global.DevExpress.XtraEditors.Repository
  Partial Public Class ClearButton
    Inherits DevExpress.XtraEditors.Controls.EditorButton
  End Class
  Partial Public Class RepositoryItem
    Inherits System.ComponentModel.Component
  End Class
  Partial Public Class RepositoryItemButtonEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Public Property [AllowHtmlDraw] As DevExpress.Utils.DefaultBoolean
    Public ReadOnly Property [Buttons] As New DevExpress.XtraEditors.Controls.EditorButtonCollection()
    Public Property [Padding] As System.Windows.Forms.Padding
    Public Property [TextEditStyle] As DevExpress.XtraEditors.Controls.TextEditStyles
  End Class
  Partial Public Class RepositoryItemCheckEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    Public Property [AllowFocused] As Boolean
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [Caption] As String
    Public Property [GlyphAlignment] As DevExpress.Utils.HorzAlignment
    Public Property [NullStyle] As DevExpress.XtraEditors.Controls.StyleIndeterminate
    Public Property [NullText] As String
  End Class
  Partial Public Class RepositoryItemCheckedComboBoxEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public Property [AllowMultiSelect] As Boolean
    Public Property [DropDownRows] As Integer
    Public Property [IncrementalSearch] As Boolean
    Public Property [SelectAllItemVisible] As Boolean
  End Class
  Partial Public Class RepositoryItemCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraEditors.Repository.RepositoryItem)
  End Class
  Partial Public Class RepositoryItemComboBox
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Public Property [AllowFocused] As Boolean
    Public ReadOnly Property [AppearanceDropDown] As New DevExpress.Utils.AppearanceObject()
    ''' <summary>
    ''' DropDownRows is typed Object here, while the library types it as Integer, so any value is
    ''' stored without conversion.
    ''' </summary>
    Public Property [DropDownRows] As Object
    Public ReadOnly Property [Items] As New DevExpress.XtraEditors.Controls.ComboBoxItemCollection()
    Public Property [TextEditStyle] As DevExpress.XtraEditors.Controls.TextEditStyles
  End Class
  Partial Public Class RepositoryItemHyperLinkEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public Property [SingleClick] As Boolean
    Public Event CustomDisplayText As System.EventHandler(Of DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs)
  End Class
  Partial Public Class RepositoryItemImageEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public Property [ButtonsStyle] As DevExpress.XtraEditors.Controls.BorderStyles
  End Class
  Partial Public Class RepositoryItemLookUpEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Public Property [AllowFocused] As Boolean
    Public ReadOnly Property [AppearanceDropDown] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [Columns] As New DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection()
    Public Property [DropDownRows] As Integer
    Public Property [ImmediatePopup] As Boolean
    Public Property [PopupSizeable] As Boolean
    Public Property [SearchMode] As DevExpress.XtraEditors.Controls.SearchMode
    Public Property [ShowFooter] As Boolean
    Public Property [ShowHeader] As Boolean
    Public Property [ThrowExceptionOnInvalidLookUpEditValueType] As Boolean
  End Class
  Partial Public Class RepositoryItemMemoEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Public Property [AllowHtmlDraw] As DevExpress.Utils.DefaultBoolean
  End Class
  Partial Public Class RepositoryItemPictureEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    Public Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public Property [SizeMode] As DevExpress.XtraEditors.Controls.PictureSizeMode
  End Class
  Partial Public Class RepositoryItemRadioGroup
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    Public Property [AllowFocused] As Boolean
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceDisabled] As New DevExpress.Utils.AppearanceObject()
    Public Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public Property [Columns] As Integer
  End Class
  Partial Public Class RepositoryItemRangeTrackBar
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    ''' <summary>
    ''' This item derives straight from RepositoryItem here, while the library's range track bar
    ''' derives from the plain track bar item, so members such as Minimum are not inherited.
    ''' </summary>
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public Property [AutoSizeMode] As DevExpress.XtraEditors.Repository.TrackBarAutoSizeMode
    Public Property [BorderStyle] As DevExpress.XtraEditors.Controls.BorderStyles
    Public ReadOnly Property [LabelAppearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [Labels] As New DevExpress.XtraEditors.Repository.TrackBarLabelCollection()
    Public Property [Maximum] As Integer
    Public Property [ShowLabels] As Boolean
    ''' <summary>
    ''' TickStyle is Object here rather than the tick style enum the library uses.
    ''' </summary>
    Public Property [TickStyle] As Object
  End Class
  Partial Public Class RepositoryItemSearchControl
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    ''' <summary>
    ''' Client is a CheckedListBoxControl here, whereas the library accepts any search client
    ''' through an interface.
    ''' </summary>
    Public Property [Client] As DevExpress.XtraEditors.CheckedListBoxControl
  End Class
  Partial Public Class RepositoryItemSpinEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    ''' <summary>
    ''' Spin edit derives from the text edit item here and declares its own Buttons, while in the
    ''' library it gets Buttons through the button edit item.
    ''' </summary>
    Public ReadOnly Property [Buttons] As New DevExpress.XtraEditors.Controls.EditorButtonCollection()
  End Class
  Partial Public Class RepositoryItemTextEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceFocused] As New DevExpress.Utils.AppearanceObject()
    Public Property [EditValueChangedDelay] As Integer
    Public Property [EditValueChangedFiringMode] As DevExpress.XtraEditors.Controls.EditValueChangedFiringMode
    Public Property [HideSelection] As Boolean
    Public ReadOnly Property [Mask] As New DevExpress.XtraEditors.Mask.MaskProperties()
    Public ReadOnly Property [MaskSettings] As New DevExpress.XtraEditors.Mask.MaskSettings()
    Public Property [NullText] As String
    Public Property [NullValuePrompt] As String
    Public Property [NullValuePromptShowForEmptyValue] As Boolean
    Public Property [PasswordChar] As Char
    Public Property [ReadOnly] As Boolean
    Public Property [ShowNullValuePromptWhenFocused] As Boolean
    Public Property [UseSystemPasswordChar] As Boolean
  End Class
  Partial Public Class RepositoryItemToggleSwitch
    Inherits DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public Property [AutoWidth] As Boolean
    Public Property [OffText] As String
    Public Property [OnText] As String
  End Class
  Partial Public Class RepositoryItemTokenEdit
    Inherits DevExpress.XtraEditors.Repository.RepositoryItem
    Public ReadOnly Property [Appearance] As New DevExpress.Utils.AppearanceObject()
    Public ReadOnly Property [AppearanceFocused] As New DevExpress.Utils.AppearanceObject()
    Public Property [AutoHeightMode] As DevExpress.XtraEditors.TokenEditAutoHeightMode
    Public Property [EditMode] As DevExpress.XtraEditors.TokenEditMode
    Public Property [EditValueType] As DevExpress.XtraEditors.TokenEditValueType
    Public Property [MaxExpandLines] As Integer
    Public Property [MinRowCount] As Integer
    Public Property [ShowDropDown] As Boolean
  End Class
  Partial Public Class SearchButton
    Inherits DevExpress.XtraEditors.Controls.EditorButton
  End Class
  Partial Public Class TrackBarLabel
    Public Property [Label] As String
    Public Property [Value] As Integer
  End Class
  Partial Public Class TrackBarLabelCollection
    Inherits DevExpress.Utils.StandInCollection(Of DevExpress.XtraEditors.Repository.TrackBarLabel)
  End Class
  ''' <summary>
  ''' Only None is declared, so it is also the default value; the library enum has further modes.
  ''' </summary>
  Public Enum TrackBarAutoSizeMode
    [None]
  End Enum
End Namespace
