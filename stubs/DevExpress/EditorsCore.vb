' Stand-in of the commercial UI library (DevExpress.XtraEditors): behaviour of the editors, built on WinForms controls.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace Global.DevExpress.XtraEditors
  ''' <summary>Editor base: hosts one WinForms control and keeps the value (EditValue) apart from what it shows.</summary>
  Partial Public Class BaseEdit
    Protected Friend ReadOnly Inner As Control
    Protected Friend ReadOnly PropsBase As RepositoryItem
    Private _value As Object
    Private showing As Boolean
    Public Property MenuManager As Object
    Public Property StyleController As Object
    Public Property ToolTip As String
    Public Event EditValueChanged As EventHandler
    Public Event EditValueChanging As EventHandler(Of ChangingEventArgs)

    ''' <summary>
    ''' The library's editors paint themselves. In this stub, each editor instead hosts an ordinary
    ''' WinForms control docked to fill it, and relays that control's key, click and validating
    ''' events as its own.
    ''' </summary>
    Protected Sub New(inner As Control, props As RepositoryItem)
      Me.Inner = inner : PropsBase = props : props.OwnerEdit = Me
      SetStyle(ControlStyles.SupportsTransparentBackColor, True)
      Size = New Size(100, 20)
      If inner IsNot Nothing Then
        inner.Dock = DockStyle.Fill : Controls.Add(inner)
        AddHandler inner.KeyDown, Sub(s, e) OnKeyDown(e)
        AddHandler inner.KeyUp, Sub(s, e) OnKeyUp(e)
        AddHandler inner.KeyPress, Sub(s, e) OnKeyPress(e)
        AddHandler inner.Click, Sub(s, e) OnClick(e)
        AddHandler inner.Validating, Sub(s, e) OnValidating(e)
      End If
    End Sub
    Public ReadOnly Property Properties As RepositoryItem
      Get
        Return PropsBase
      End Get
    End Property
    Public Overridable Property EditValue As Object
      Get
        Return _value
      End Get
      Set(v As Object)
        SetValue(v, True)
      End Set
    End Property
    ''' <summary>Takes a new value: EditValueChanging may cancel it, then the view follows and EditValueChanged is raised.</summary>
    Protected Function SetValue(v As Object, updateView As Boolean) As Boolean
      If Same(v, _value) AndAlso (v Is Nothing OrElse _value IsNot Nothing AndAlso v.GetType() Is _value.GetType()) Then Return True
      Dim e As New ChangingEventArgs With {.OldValue = _value, .NewValue = v}
      RaiseEvent EditValueChanging(Me, e) : PropsBase.RaiseEditValueChanging(Me, e)
      If e.Cancel Then ShowValueSafe() : Return False
      _value = e.NewValue
      If updateView Then ShowValueSafe()
      OnEditValueChanged()
      RaiseEvent EditValueChanged(Me, EventArgs.Empty) : PropsBase.RaiseEditValueChanged(Me, EventArgs.Empty)
      Return True
    End Function
    Private Sub ShowValueSafe(Optional apply As Boolean = False)
      If showing Then Return
      showing = True
      Try
        If apply Then ApplyProperties()
        ShowValue()
      Finally
        showing = False
      End Try
    End Sub
    Protected ReadOnly Property IsShowing As Boolean
      Get
        Return showing
      End Get
    End Property
    ''' <summary>Puts EditValue into the hosted control.</summary>
    Protected Overridable Sub ShowValue()
    End Sub
    Protected Overridable Sub OnEditValueChanged()
    End Sub
    ''' <summary>Reads the Properties the designer set (caption, items, limits …) into the hosted control.</summary>
    Protected Overridable Sub ApplyProperties()
    End Sub
    Protected Overrides Sub OnCreateControl()
      MyBase.OnCreateControl() : ShowValueSafe(True)
    End Sub
    Public Sub RefreshProperties()
      ShowValueSafe(True)
    End Sub
    Public Function DoValidate() As Boolean
      Dim e As New CancelEventArgs()
      OnValidating(e)
      If Not e.Cancel Then OnValidated(EventArgs.Empty)
      Return Not e.Cancel
    End Function
    Public Overrides Property Text As String
      Get
        Return If(Inner Is Nothing, MyBase.Text, Inner.Text)
      End Get
      Set(v As String)
        If Inner Is Nothing Then MyBase.Text = v Else Inner.Text = v
      End Set
    End Property
    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
      MyBase.OnBackColorChanged(e)
      If Inner Is Nothing Then Return
      If Parent IsNot Nothing AndAlso BackColor = Parent.BackColor Then Inner.ResetBackColor() Else Inner.BackColor = BackColor
    End Sub
    Protected Overrides Sub OnGotFocus(e As EventArgs)
      MyBase.OnGotFocus(e) : Inner?.Focus()
    End Sub
    ''' <summary>Values are equal when Equals says so or, across number types (an enum as its number), when their text is equal.</summary>
    Friend Shared Function Same(a As Object, b As Object) As Boolean
      If a Is Nothing OrElse b Is Nothing OrElse TypeOf a Is DBNull OrElse TypeOf b Is DBNull Then Return (a Is Nothing OrElse TypeOf a Is DBNull) AndAlso (b Is Nothing OrElse TypeOf b Is DBNull)
      If a.Equals(b) Then Return True
      If Not TypeOf a Is IConvertible OrElse Not TypeOf b Is IConvertible OrElse TypeOf a Is Boolean OrElse TypeOf b Is Boolean Then Return False
      Dim text = Function(x As Object) If(TypeOf x Is [Enum], Convert.ToInt64(x).ToString(), x.ToString())
      Return text(a) = text(b)
    End Function
  End Class

  Partial Public Class TextEdit
    Private Shared ReadOnly errors As New ErrorProvider()
    Private _error As String
    Public Sub New()
      Me.New(New RepositoryItemTextEdit(), New TextBox())
    End Sub
    Protected Sub New(props As RepositoryItem, inner As Control)
      MyBase.New(inner, props)
      AddHandler inner.TextChanged, Sub() If Not IsShowing Then SetValue(inner.Text, False)
      If TypeOf props Is RepositoryItemTextEdit Then DirectCast(props, RepositoryItemTextEdit).Appearance.Follow(inner)
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemTextEdit)
      End Get
    End Property
    Public Property ErrorText As String
      Get
        Return _error
      End Get
      Set(v As String)
        ' All TextEdit instances share one WinForms ErrorProvider, so the error icon appears
        ' beside the control. The library draws the error icon inside the editor itself.
        _error = v : errors.SetError(Me, v)
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      Dim tb = TryCast(Inner, TextBox)
      If tb Is Nothing Then Return
      tb.ReadOnly = Properties.ReadOnly
      If Properties.MaxLength > 0 Then tb.MaxLength = Properties.MaxLength
      If Properties.UseSystemPasswordChar Then tb.UseSystemPasswordChar = True
      If Properties.PasswordChar <> Nothing Then tb.PasswordChar = Properties.PasswordChar
    End Sub
    Protected Overrides Sub ShowValue()
      Inner.Text = If(EditValue Is Nothing OrElse TypeOf EditValue Is DBNull, "", EditValue.ToString())
    End Sub
  End Class

  Partial Public Class MemoEdit
    Public Sub New()
      MyBase.New(New RepositoryItemMemoEdit(), New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical})
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemMemoEdit)
      End Get
    End Property
  End Class

  ''' <summary>Text box with the buttons of Properties.Buttons on its right; a click raises ButtonClick and ButtonPressed.</summary>
  Partial Public Class ButtonEdit
    Private ReadOnly bar As New FlowLayoutPanel With {.Dock = DockStyle.Right, .AutoSize = True, .WrapContents = False, .Margin = Padding.Empty}
    Public Event ButtonPressed As EventHandler(Of ButtonPressedEventArgs)
    Public Sub New()
      Me.New(New RepositoryItemButtonEdit())
    End Sub
    Protected Sub New(props As RepositoryItemButtonEdit)
      MyBase.New(props, New TextBox())
      Controls.Add(bar)
      AddHandler props.Buttons.Changed, Sub() BuildButtons()
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemButtonEdit)
      End Get
    End Property
    Private Sub BuildButtons()
      bar.Controls.Clear()
      ' Buttons always go on the right and size to their text. IsLeft and Width are ignored here,
      ' while the library puts left-flagged buttons on the left and honours a set width.
      For Each b In Properties.Buttons.Where(Function(x) x.Visible)
        Dim btn As New Button With {.Text = b.DisplayText, .Tag = b, .Enabled = b.Enabled, .AutoSize = True, .Margin = Padding.Empty, .Height = 20}
        If b.ImageOptions?.Image IsNot Nothing Then btn.Image = b.ImageOptions.Image : btn.Text = ""
        AddHandler btn.Click, Sub() PerformClick(b)
        bar.Controls.Add(btn)
      Next
    End Sub
    Public Sub PerformClick(b As EditorButton)
      Dim e As New ButtonPressedEventArgs(b)
      RaiseEvent ButtonPressed(Me, e)
      Properties.RaiseButtonClick(Me, e)
    End Sub
    Protected Overrides Sub ApplyProperties()
      MyBase.ApplyProperties()
      Inner.Visible = Properties.TextEditStyle <> TextEditStyles.HideTextEditor
      DirectCast(Inner, TextBox).ReadOnly = Properties.ReadOnly OrElse Properties.TextEditStyle = TextEditStyles.DisableTextEditor
      If bar.Controls.Count <> Properties.Buttons.Where(Function(x) x.Visible).Count() Then BuildButtons()
    End Sub
  End Class

  ''' <summary>Number box; EditValue and Value hold a Decimal kept within MinValue..MaxValue (0..0 means no limits).</summary>
  Partial Public Class SpinEdit
    Public Event ValueChanged As EventHandler
    Public Sub New()
      MyBase.New(New RepositoryItemSpinEdit(), New NumericUpDown With {.Minimum = Decimal.MinValue, .Maximum = Decimal.MaxValue})
      AddHandler DirectCast(Inner, NumericUpDown).ValueChanged, Sub() If Not IsShowing Then SetValue(DirectCast(Inner, NumericUpDown).Value, False)
      EditValue = 0D
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemSpinEdit)
      End Get
    End Property
    Public Property Value As Decimal
      Get
        Return If(EditValue Is Nothing OrElse TypeOf EditValue Is DBNull, 0D, Convert.ToDecimal(EditValue))
      End Get
      Set(v As Decimal)
        EditValue = v
      End Set
    End Property
    Public Overrides Property EditValue As Object
      Get
        Dim d As Decimal
        If TypeOf MyBase.EditValue Is String Then Return If(Decimal.TryParse(CStr(MyBase.EditValue), d), CObj(d), Nothing) ' typed text: its number; none when cleared
        Return MyBase.EditValue
      End Get
      Set(v As Object)
        If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then v = Clamp(Convert.ToDecimal(v))
        MyBase.EditValue = v
      End Set
    End Property
    Public Overrides Property Text As String
      Get
        Return MyBase.Text
      End Get
      Set(v As String)
        Dim d As Decimal
        If Decimal.TryParse(v, d) Then Value = d Else MyBase.Text = v
      End Set
    End Property
    Private Function Clamp(v As Decimal) As Decimal
      If Properties.MaxValue = 0 AndAlso Properties.MinValue = 0 Then Return v
      Return Math.Min(Math.Max(v, Properties.MinValue), Properties.MaxValue)
    End Function
    Protected Overrides Sub ApplyProperties()
      Dim n = DirectCast(Inner, NumericUpDown)
      If Properties.MaxValue <> 0 OrElse Properties.MinValue <> 0 Then n.Minimum = Properties.MinValue : n.Maximum = Properties.MaxValue
    End Sub
    Protected Overrides Sub ShowValue()
      DirectCast(Inner, NumericUpDown).Value = Math.Min(Math.Max(Value, DirectCast(Inner, NumericUpDown).Minimum), DirectCast(Inner, NumericUpDown).Maximum)
    End Sub
    Protected Overrides Sub OnEditValueChanged()
      RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>Drop-down list of Properties.Items; EditValue is the chosen item.</summary>
  Partial Public Class ComboBoxEdit
    Public Event SelectedIndexChanged As EventHandler
    Public Sub New()
      MyBase.New(New RepositoryItemComboBox(), New ComboBox())
      AddHandler Properties.Items.Changed, Sub() RefreshProperties()
      AddHandler Combo.SelectedIndexChanged, Sub()
                                               If Not IsShowing Then SetValue(Combo.SelectedItem, False)
                                               RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
                                             End Sub
    End Sub
    Private ReadOnly Property Combo As ComboBox
      Get
        Return DirectCast(Inner, ComboBox)
      End Get
    End Property
    Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
      Get
        Return DirectCast(PropsBase, RepositoryItemComboBox)
      End Get
    End Property
    Public Property SelectedIndex As Integer
      Get
        Return Properties.Items.IndexOf(Properties.Items.FirstOrDefault(Function(i) Same(i, EditValue)))
      End Get
      Set(v As Integer)
        EditValue = If(v < 0 OrElse v >= Properties.Items.Count, Nothing, Properties.Items(v))
      End Set
    End Property
    Public Property SelectedItem As Object
      Get
        Return If(SelectedIndex < 0, Nothing, Properties.Items(SelectedIndex))
      End Get
      Set(v As Object)
        EditValue = v
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      Combo.DropDownStyle = If(Properties.TextEditStyle = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
      If Properties.DropDownRows IsNot Nothing Then Combo.MaxDropDownItems = Math.Max(1, CInt(Properties.DropDownRows))
      Combo.Items.Clear() : Combo.Items.AddRange(Properties.Items.ToArray())
    End Sub
    Protected Overrides Sub ShowValue()
      Dim i = SelectedIndex
      If Combo.Items.Count <> Properties.Items.Count Then ApplyProperties()
      Combo.SelectedIndex = i
      If i < 0 AndAlso Combo.DropDownStyle = ComboBoxStyle.DropDown Then Combo.Text = If(EditValue?.ToString(), "")
    End Sub
  End Class

  ''' <summary>Drop-down over the rows of Properties.DataSource: shows DisplayMember, EditValue is the row's ValueMember.</summary>
  Partial Public Class LookUpEdit
    Public Sub New()
      ' Only each row's display text is listed here, in a plain drop-down list. The library shows
      ' a popup with the lookup columns instead.
      MyBase.New(New RepositoryItemLookUpEdit(), New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
      AddHandler Properties.SourceChanged, Sub() RefreshProperties()
      AddHandler Combo.SelectedIndexChanged, Sub() If Not IsShowing Then SetValue(Properties.ValueOf(Combo.SelectedIndex), False)
    End Sub
    Private ReadOnly Property Combo As ComboBox
      Get
        Return DirectCast(Inner, ComboBox)
      End Get
    End Property
    Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemLookUpEdit)
      End Get
    End Property
    Public ReadOnly Property ItemIndex As Integer
      Get
        Return Properties.IndexOfValue(EditValue)
      End Get
    End Property
    Public Overrides Property Text As String
      Get
        Return Properties.GetDisplayText(EditValue)
      End Get
      Set(v As String)
        EditValue = Properties.GetKeyValueByDisplayText(v)
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      Dim rows = Properties.Rows
      Combo.Items.Clear()
      For i = 0 To rows.Count - 1 : Combo.Items.Add(Properties.DisplayOf(i)) : Next
    End Sub
    Protected Overrides Sub ShowValue()
      If Combo.Items.Count <> Properties.Rows.Count Then ApplyProperties()
      Combo.SelectedIndex = ItemIndex
    End Sub
  End Class

  ''' <summary>Check box; EditValue is Properties.ValueChecked / ValueUnchecked / ValueGrayed.</summary>
  Partial Public Class CheckEdit
    Public Event CheckedChanged As EventHandler
    Public Sub New()
      MyBase.New(New CheckBox With {.AutoSize = False}, New RepositoryItemCheckEdit())
      EditValue = Properties.ValueUnchecked
      AddHandler Box.CheckStateChanged, Sub() If Not IsShowing Then CheckState = Box.CheckState
    End Sub
    Private ReadOnly Property Box As CheckBox
      Get
        Return DirectCast(Inner, CheckBox)
      End Get
    End Property
    Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemCheckEdit)
      End Get
    End Property
    Public Property CheckState As CheckState
      Get
        If Same(EditValue, Properties.ValueChecked) OrElse TypeOf EditValue Is Boolean AndAlso CBool(EditValue) Then Return CheckState.Checked
        If Same(EditValue, Properties.ValueUnchecked) OrElse TypeOf EditValue Is Boolean Then Return CheckState.Unchecked
        Return If(Properties.NullStyle = StyleIndeterminate.Unchecked, CheckState.Unchecked, CheckState.Indeterminate)
      End Get
      Set(v As CheckState)
        EditValue = If(v = CheckState.Checked, Properties.ValueChecked, If(v = CheckState.Unchecked, Properties.ValueUnchecked, Properties.ValueGrayed))
      End Set
    End Property
    Public Property Checked As Boolean
      Get
        Return CheckState = CheckState.Checked
      End Get
      Set(v As Boolean)
        CheckState = If(v, CheckState.Checked, CheckState.Unchecked)
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      If Properties.Caption IsNot Nothing Then Box.Text = Properties.Caption
      Properties.Appearance.ApplyTo(Box)
    End Sub
    Protected Overrides Sub ShowValue()
      Box.CheckState = CheckState
    End Sub
    Protected Overrides Sub OnEditValueChanged()
      RaiseEvent CheckedChanged(Me, EventArgs.Empty)
    End Sub
    Public Overrides Property Text As String
      Get
        Return Properties.Caption
      End Get
      Set(v As String)
        Properties.Caption = v : Box.Text = v
      End Set
    End Property
  End Class

  ''' <summary>Row of radio buttons, one per Properties.Items; EditValue is the chosen item's Value.</summary>
  Partial Public Class RadioGroup
    Public Event SelectedIndexChanged As EventHandler
    Public Sub New()
      MyBase.New(New TableLayoutPanel(), New RepositoryItemRadioGroup())
      AddHandler Properties.Items.Changed, Sub() RefreshProperties()
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
      Get
        Return DirectCast(PropsBase, RepositoryItemRadioGroup)
      End Get
    End Property
    Public Property SelectedIndex As Integer
      Get
        Return Properties.Items.IndexOf(Properties.Items.FirstOrDefault(Function(i) Same(i.Value, EditValue)))
      End Get
      Set(v As Integer)
        EditValue = If(v < 0 OrElse v >= Properties.Items.Count, Nothing, Properties.Items(v).Value)
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      Dim t = DirectCast(Inner, TableLayoutPanel), items = Properties.Items
      t.SuspendLayout() : t.Controls.Clear()
      t.ColumnCount = Math.Max(1, If(Properties.Columns > 0, Properties.Columns, items.Count))
      t.RowCount = CInt(Math.Ceiling(items.Count / t.ColumnCount))
      t.ColumnStyles.Clear()
      For c = 1 To t.ColumnCount : t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / t.ColumnCount)) : Next
      t.RowStyles.Clear() ' the rows share the group's height, as the items do
      For r = 1 To t.RowCount : t.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / t.RowCount)) : Next
      For i = 0 To items.Count - 1
        Dim idx = i, rb As New RadioButton With {.Text = items(i).Description, .Enabled = items(i).Enabled, .AutoSize = True, .Margin = Padding.Empty, .Anchor = AnchorStyles.Left}
        AddHandler rb.CheckedChanged, Sub() If rb.Checked AndAlso Not IsShowing Then SelectedIndex = idx
        t.Controls.Add(rb)
      Next
      t.ResumeLayout()
      Properties.Appearance.ApplyTo(t)
    End Sub
    Protected Overrides Sub ShowValue()
      Dim t = DirectCast(Inner, TableLayoutPanel), i = SelectedIndex
      If t.Controls.Count <> Properties.Items.Count Then ApplyProperties()
      For j = 0 To t.Controls.Count - 1 : DirectCast(t.Controls(j), RadioButton).Checked = (j = i) : Next
    End Sub
    Protected Overrides Sub OnEditValueChanged()
      RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>Picture box; EditValue is an Image or the bytes of one.</summary>
  Partial Public Class PictureEdit
    Public Sub New()
      MyBase.New(New PictureBox With {.SizeMode = PictureBoxSizeMode.Zoom}, New RepositoryItemPictureEdit())
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemPictureEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemPictureEdit)
      End Get
    End Property
    Protected Overrides Sub ShowValue()
      Dim v = EditValue
      If TypeOf v Is Byte() Then v = Image.FromStream(New IO.MemoryStream(DirectCast(v, Byte())))
      DirectCast(Inner, PictureBox).Image = TryCast(v, Image)
    End Sub
  End Class

  ''' <summary>Two track bars choosing a Minimum..Maximum range (Value) within 0..Properties.Maximum.</summary>
  Partial Public Class RangeTrackBarControl
    Implements ISupportInitialize
    Public Event ValueChanged As EventHandler
    Private ReadOnly low As New TrackBar With {.Dock = DockStyle.Top}, high As New TrackBar With {.Dock = DockStyle.Top}
    Public Sub New()
      MyBase.New(New Panel(), New RepositoryItemRangeTrackBar())
      Inner.Controls.Add(high) : Inner.Controls.Add(low)
      For Each tb In {low, high}
        AddHandler tb.ValueChanged, Sub() If Not IsShowing Then Value = New TrackBarRange(Math.Min(low.Value, high.Value), Math.Max(low.Value, high.Value))
      Next
      EditValue = New TrackBarRange(0, 0)
    End Sub
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemRangeTrackBar
      Get
        Return DirectCast(PropsBase, RepositoryItemRangeTrackBar)
      End Get
    End Property
    Public Property Value As TrackBarRange
      Get
        Return TryCast(EditValue, TrackBarRange)
      End Get
      Set(v As TrackBarRange)
        EditValue = v
      End Set
    End Property
    Protected Overrides Sub ApplyProperties()
      If Properties.Maximum > 0 Then low.Maximum = Properties.Maximum : high.Maximum = Properties.Maximum
    End Sub
    Protected Overrides Sub ShowValue()
      If Value Is Nothing Then Return
      If Value.Maximum > high.Maximum Then low.Maximum = Value.Maximum : high.Maximum = Value.Maximum
      low.Value = Math.Max(0, Value.Minimum) : high.Value = Math.Max(0, Value.Maximum)
    End Sub
    Protected Overrides Sub OnEditValueChanged()
      RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>Search box that filters the items of its Client list as the user types.</summary>
  Partial Public Class SearchControl
    Private _client As CheckedListBoxControl
    Public Sub New()
      MyBase.New(New RepositoryItemSearchControl(), New TextBox())
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemSearchControl
      Get
        Return DirectCast(PropsBase, RepositoryItemSearchControl)
      End Get
    End Property
    Public Property Client As CheckedListBoxControl
      Get
        Return If(_client, Properties.Client)
      End Get
      Set(v As CheckedListBoxControl)
        _client = v
      End Set
    End Property
    Protected Overrides Sub OnEditValueChanged()
      Client?.ApplyFilter(Text)
    End Sub
  End Class

  ''' <summary>Token box: typed text becomes a token once ValidateToken accepts it; EditValue is the list of tokens (or their text joined by the separator).</summary>
  Partial Public Class TokenEdit
    Private ReadOnly flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Private ReadOnly box As New TextBox With {.BorderStyle = BorderStyle.None, .Width = 80}
    Private ReadOnly tokens As New List(Of TokenEditToken)
    Public Event ValidateToken As EventHandler(Of TokenEditValidateTokenEventArgs)
    Public Event CustomDrawTokenText As EventHandler(Of TokenEditCustomDrawTokenTextEventArgs)
    Public Sub New()
      MyBase.New(Nothing, New RepositoryItemTokenEdit())
      Size = New Size(200, 24) : flow.Controls.Add(box) : Controls.Add(flow)
      AddHandler box.KeyDown, Sub(s, e)
                                OnKeyDown(e)
                                If e.Handled Then Return
                                If e.KeyCode = Keys.Back AndAlso box.Text = "" AndAlso tokens.Count > 0 Then tokens.RemoveAt(tokens.Count - 1) : Commit()
                              End Sub
      AddHandler box.KeyPress, Sub(s, e)
                                 If Properties.Separator <> "" AndAlso e.KeyChar.ToString() = Properties.Separator Then CloseTextEditor(True) : e.Handled = True
                               End Sub
      AddHandler box.Leave, Sub() CloseTextEditor(True)
    End Sub
    Public Shadows ReadOnly Property Properties As RepositoryItemTokenEdit
      Get
        Return DirectCast(PropsBase, RepositoryItemTokenEdit)
      End Get
    End Property
    Public ReadOnly Property SelectedItems As IList(Of TokenEditToken)
      Get
        Return tokens.AsReadOnly()
      End Get
    End Property
    ''' <summary>Ends typing; with commit the typed text is validated and, if accepted, added as a token.</summary>
    Public Sub CloseTextEditor(accept As Boolean)
      Dim t = box.Text : box.Text = ""
      If Not accept OrElse t = "" Then Return
      Dim e As New TokenEditValidateTokenEventArgs With {.Description = t, .IsValid = True}
      RaiseEvent ValidateToken(Me, e)
      If Not e.IsValid Then Return
      tokens.Add(New TokenEditToken(e.Description, e.Description)) : Commit()
    End Sub
    Public Sub ActivateTextEditor()
      box.Focus()
    End Sub
    Private Sub Commit()
      Dim vals = tokens.Select(Function(x) x.Value.ToString()).ToList()
      SetValue(If(Properties.EditValueType = TokenEditValueType.List, CObj(vals), String.Join(Properties.Separator, vals)), True)
    End Sub
    Protected Overrides Sub ShowValue()
      If Not IsNothing(EditValue) AndAlso (Not TypeOf EditValue Is String OrElse Properties.EditValueType = TokenEditValueType.List) Then
        Dim vals = If(TypeOf EditValue Is String, CStr(EditValue).Split({Properties.Separator}, StringSplitOptions.RemoveEmptyEntries).AsEnumerable(), DirectCast(EditValue, IEnumerable).Cast(Of Object).Select(Function(v) v.ToString()))
        tokens.Clear() : tokens.AddRange(vals.Select(Function(v) New TokenEditToken(v, v)))
      ElseIf EditValue Is Nothing Then
        tokens.Clear()
      End If
      flow.SuspendLayout()
      For Each c In flow.Controls.OfType(Of TokenLabel).ToList() : flow.Controls.Remove(c) : c.Dispose() : Next
      For i = 0 To tokens.Count - 1
        Dim l As New TokenLabel(Me, tokens(i))
        flow.Controls.Add(l) : flow.Controls.SetChildIndex(l, i)
      Next
      flow.ResumeLayout()
    End Sub
    Friend Sub DrawTokenText(g As Graphics, r As Rectangle)
      RaiseEvent CustomDrawTokenText(Me, New TokenEditCustomDrawTokenTextEventArgs(g, New TokenEditTokenInfo With {.DescriptionBounds = r}))
    End Sub
    Private Class TokenLabel
      Inherits Label
      Private ReadOnly owner As TokenEdit
      Public Sub New(owner As TokenEdit, t As TokenEditToken)
        Me.owner = owner : Text = t.Description : AutoSize = True : Margin = New Padding(2) : BorderStyle = BorderStyle.FixedSingle
      End Sub
      Protected Overrides Sub OnPaint(e As PaintEventArgs)
        owner.DrawTokenText(e.Graphics, ClientRectangle) : MyBase.OnPaint(e)
      End Sub
    End Class
  End Class

  Partial Public Class TokenEditToken
    Public ReadOnly Property Description As String
    Public ReadOnly Property Value As Object
    Public Sub New(description As String, value As Object)
      Me.Description = description : Me.Value = value
    End Sub
  End Class
  Public Class TokenEditTokenInfo
    Public Property DescriptionBounds As Rectangle
  End Class
  Public Class TokenEditCustomDrawTokenTextEventArgs
    Inherits EventArgs
    Public ReadOnly Property Graphics As Graphics
    Public ReadOnly Property Info As TokenEditTokenInfo
    Public Sub New(g As Graphics, info As TokenEditTokenInfo)
      Graphics = g : Me.Info = info
    End Sub
  End Class

  ''' <summary>Checked list bound to a DataSource; with CheckMember the checks are read from and written to that column (through ConvertCheckValue).</summary>
  Partial Public Class CheckedListBoxControl
    Private _checkMember As String, binding As Boolean
    Public Event ConvertCheckValue As EventHandler(Of ConvertCheckValueEventArgs)
    Public Sub New()
      CheckOnClick = True
    End Sub
    ''' <summary>
    ''' Both are only stored in this stub. The library applies the border style and the selection
    ''' mode to the list.
    ''' </summary>
    Public Shadows Property BorderStyle As BorderStyles
    Public Shadows Property SelectionMode As SelectionMode
    Public Property CheckMember As String
      Get
        Return _checkMember
      End Get
      Set(v As String)
        _checkMember = v : LoadChecks()
      End Set
    End Property
    Public ReadOnly Property ItemCount As Integer
      Get
        Return Items.Count
      End Get
    End Property
    Public ReadOnly Property CheckedItemsCount As Integer
      Get
        Return CheckedItems.Count
      End Get
    End Property
    Public Function GetItem(index As Integer) As Object
      Return Items(index)
    End Function
    Public Function GetItemValue(index As Integer) As Object
      Dim item = Items(index)
      Return If(String.IsNullOrEmpty(ValueMember), item, TypeDescriptor.GetProperties(item)(ValueMember)?.GetValue(item))
    End Function
    Public Function GetItemChecked(index As Integer) As Boolean
      Return GetItemCheckState(index) = CheckState.Checked
    End Function
    Public Sub CheckAll()
      For i = 0 To Items.Count - 1 : SetItemChecked(i, True) : Next
    End Sub
    Public Sub UnCheckAll()
      For i = 0 To Items.Count - 1 : SetItemChecked(i, False) : Next
    End Sub
    Public Sub ForceInitialize()
      LoadChecks()
    End Sub
    ''' <summary>Shows only the items whose display text contains the given text (used by SearchControl).</summary>
    Public Sub ApplyFilter(text As String)
      Dim view = TryCast(DataSource, DataView)
      Dim table = If(TryCast(DataSource, DataTable), view?.Table)
      If table Is Nothing Then Return
      view = New DataView(table)
      ' Filtering here replaces DataSource with a new DataView of the table and a LIKE row filter.
      ' A client bound to anything but a DataTable or DataView is therefore not filtered. The
      ' library's SearchControl filters its client without swapping the client's data source.
      If Not String.IsNullOrEmpty(text) AndAlso Not String.IsNullOrEmpty(DisplayMember) Then view.RowFilter = $"CONVERT([{DisplayMember}], 'System.String') LIKE '%{text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")}%'"
      Dim d = DisplayMember, v = ValueMember
      DataSource = view : DisplayMember = d : ValueMember = v
    End Sub
    Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
      MyBase.OnDataSourceChanged(e) : LoadChecks()
    End Sub
    Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
      MyBase.OnBindingContextChanged(e) : LoadChecks()
    End Sub
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
      MyBase.OnHandleCreated(e) : LoadChecks()
    End Sub
    Private Sub LoadChecks()
      If String.IsNullOrEmpty(_checkMember) OrElse DataSource Is Nothing Then Return
      binding = True
      For i = 0 To Items.Count - 1
        Dim p = TypeDescriptor.GetProperties(Items(i))(_checkMember)
        If p Is Nothing Then Continue For
        Dim a As New ConvertCheckValueEventArgs With {.Value = p.GetValue(Items(i)), .IsGet = True}
        RaiseEvent ConvertCheckValue(Me, a)
        SetItemChecked(i, Not IsDBNull(a.Value) AndAlso a.Value IsNot Nothing AndAlso CBool(a.Value))
      Next
      binding = False
    End Sub
    Protected Overrides Sub OnItemCheck(e As ItemCheckEventArgs)
      MyBase.OnItemCheck(e)
      If binding OrElse String.IsNullOrEmpty(_checkMember) Then Return
      Dim p = TypeDescriptor.GetProperties(Items(e.Index))(_checkMember)
      If p Is Nothing Then Return
      Dim a As New ConvertCheckValueEventArgs With {.Value = (e.NewValue = CheckState.Checked), .IsSet = True}
      RaiseEvent ConvertCheckValue(Me, a)
      p.SetValue(Items(e.Index), a.Value)
    End Sub
  End Class

  Partial Public Class LabelControl
    Private _mode As LabelAutoSizeMode = LabelAutoSizeMode.Default
    Public Sub New()
      AutoSize = True : Appearance.Follow(Me)
    End Sub
    Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject()
    Public Shadows Property AutoSizeMode As LabelAutoSizeMode
      Get
        Return _mode
      End Get
      Set(v As LabelAutoSizeMode)
        _mode = v : AutoSize = v = LabelAutoSizeMode.Default OrElse v = LabelAutoSizeMode.Horizontal : FitHeight()
      End Set
    End Property
    Private Sub FitHeight()
      If _mode = LabelAutoSizeMode.Vertical AndAlso Width > 0 Then Height = GetPreferredSize(New Size(Width, 0)).Height
    End Sub
    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e) : FitHeight()
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      Dim o = Appearance.TextOptions
      If Appearance.Options.UseTextOptions Then
        Dim h = If(o.HAlignment = DevExpress.Utils.HorzAlignment.Center, 1, If(o.HAlignment = DevExpress.Utils.HorzAlignment.Far, 2, 0))
        Dim v = If(o.VAlignment = DevExpress.Utils.VertAlignment.Center, 1, If(o.VAlignment = DevExpress.Utils.VertAlignment.Bottom, 2, 0))
        TextAlign = CType(CInt(Math.Pow(2, h)) << (4 * v), ContentAlignment)
      End If
      ' The library renders its supported HTML tags, such as bold and colour. This stub only turns
      ' br tags into line breaks and draws everything else as plain, word-wrapped text.
      If Not AllowHtmlString Then MyBase.OnPaint(e) : Return
      ' HTML-formatted text: tags are dropped, the text is drawn plainly.
      TextRenderer.DrawText(e.Graphics, Text.Replace("<br>", vbLf).Replace("</br>", "").RemoveTags(), Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak)
    End Sub
  End Class

  Friend Module HtmlText
    <Runtime.CompilerServices.Extension>
    Public Function RemoveTags(s As String) As String
      Return Text.RegularExpressions.Regex.Replace(If(s, ""), "<[^>]+>", "")
    End Function
  End Module

  Partial Public Class SimpleButton
    Public Sub New()
      Appearance.Follow(Me)
    End Sub
    Public Shadows ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject()
  End Class

  Partial Public Class PanelControl
    Private _border As BorderStyles
    Public Sub New()
      Appearance.Follow(Me) : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Public Shadows Property BorderStyle As BorderStyles
      Get
        Return _border
      End Get
      Set(v As BorderStyles)
        ' Every border style other than NoBorder becomes the same single line here, while the
        ' library draws each style differently.
        _border = v : MyBase.BorderStyle = If(v = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property
  End Class

  Partial Public Class XtraScrollableControl
    Public Sub New()
      AutoScroll = True
    End Sub
  End Class

  Partial Public Class SeparatorControl
    Public Property LineColor As Color = SystemColors.ControlDark
    Public Sub New()
      Size = New Size(100, 20) : SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Using p As New Pen(LineColor)
        Dim y = Padding.Top + (Height - Padding.Vertical) \ 2
        e.Graphics.DrawLine(p, Padding.Left, y, Width - Padding.Right, y)
      End Using
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
  Public Class EditorButton
    Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
    Public Property Caption As String
    Public Property Width As Integer = -1
    Public Property Enabled As Boolean = True
    Public Property Visible As Boolean = True
    Public Property IsLeft As Boolean
    Public Property ImageOptions As EditorButtonImageOptions
    Public Property Shortcut As DevExpress.Utils.KeyShortcut
    Public Property ToolTip As String
    Public Property Tag As Object
    Public Property SuperTip As Object
    Public Sub New()
    End Sub
    Public Sub New(kind As ButtonPredefines)
      Me.Kind = kind
    End Sub
    Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean, imageOptions As EditorButtonImageOptions, shortcut As DevExpress.Utils.KeyShortcut,
                   appearance As DevExpress.Utils.AppearanceObject, appearanceHovered As DevExpress.Utils.AppearanceObject, appearancePressed As DevExpress.Utils.AppearanceObject, appearanceDisabled As DevExpress.Utils.AppearanceObject,
                   toolTip As String, tag As Object, superTip As Object, toolTipAnchor As DevExpress.Utils.ToolTipAnchor)
      ' The appearance arguments and the tooltip anchor are accepted but dropped in this stub.
      Me.Kind = kind : Me.Caption = caption : Me.Width = width : Me.Enabled = enabled : Me.Visible = visible : Me.IsLeft = isLeft
      Me.ImageOptions = imageOptions : Me.Shortcut = shortcut : Me.ToolTip = toolTip : Me.Tag = tag : Me.SuperTip = superTip
    End Sub
    Public ReadOnly Property DisplayText As String
      Get
        If Not String.IsNullOrEmpty(Caption) Then Return Caption
        Select Case Kind
          ' Predefined kinds show text symbols here instead of the library's skinned glyphs. Glyph
          ' shows nothing unless ImageOptions supplies an image.
          Case ButtonPredefines.Close, ButtonPredefines.Delete : Return "✕"
          Case ButtonPredefines.Combo, ButtonPredefines.Down : Return "▾"
          Case ButtonPredefines.OK : Return "OK"
          Case ButtonPredefines.Undo : Return "↶"
          Case ButtonPredefines.Glyph : Return ""
          Case Else : Return "…"
        End Select
      End Get
    End Property
  End Class
  Public Class ButtonPressedEventArgs
    Inherits EventArgs
    Public ReadOnly Property Button As EditorButton
    Public Sub New(button As EditorButton)
      Me.Button = button
    End Sub
  End Class
  Partial Public Class ChangingEventArgs
    Public Property OldValue As Object
  End Class
  Public Class RadioGroupItem
    Private _description As String
    Friend Event Changed As EventHandler
    Public Property Value As Object
    Public Property Description As String
      Get
        Return _description
      End Get
      Set(v As String)
        _description = v : RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property Enabled As Boolean = True
    Public Property Tag As Object
    Public Sub New()
    End Sub
    Public Sub New(value As Object, description As String)
      Me.Value = value : Me.Description = description
    End Sub
  End Class
  Partial Public Class RadioGroupItemCollection
    Protected Overrides Sub InsertItem(index As Integer, item As RadioGroupItem)
      AddHandler item.Changed, Sub() OnChanged()
      MyBase.InsertItem(index, item)
    End Sub
  End Class
  Public Class LookUpColumnInfo
    Public Property FieldName As String
    Public Property Caption As String
    Public Property Width As Integer
    Public Property Visible As Boolean = True
    Public Sub New(fieldName As String, caption As String)
      Me.FieldName = fieldName : Me.Caption = caption
    End Sub
    Public Sub New(fieldName As String, caption As String, width As Integer, formatType As DevExpress.Utils.FormatType, formatString As String, visible As Boolean, alignment As DevExpress.Utils.HorzAlignment,
                   Optional sortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None, Optional allowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default)
      ' The format type, format string, alignment, sort order and sort permission are ignored
      ' here. The library applies them to the column.
      Me.New(fieldName, caption) : Me.Width = width : Me.Visible = visible
    End Sub
  End Class
End Namespace
