' Stand-in of the commercial UI library (DevExpress.XtraEditors.Repository): behaviour of the editors' property objects.
Imports System.ComponentModel

Namespace Global.DevExpress.XtraEditors.Repository
  ''' <summary>Editor settings; an editor's own Properties raise its value events too, as in the library.</summary>
  Partial Public Class RepositoryItem
    Implements ISupportInitialize
    Public Property Name As String
    Public Property AutoHeight As Boolean = True
    Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel()
    Public Property OwnerEdit As BaseEdit
    Private updates As Integer
    Public Event EditValueChanged As EventHandler
    Public Event EditValueChanging As EventHandler(Of DevExpress.XtraEditors.Controls.ChangingEventArgs)
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements ISupportInitialize.EndInit
      OwnerEdit?.RefreshProperties()
    End Sub
    Public Sub BeginUpdate()
      updates += 1
    End Sub
    Public Sub EndUpdate()
      updates -= 1
      If updates <= 0 Then updates = 0 : OwnerEdit?.RefreshProperties()
    End Sub
    Public Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
      RaiseEvent EditValueChanged(sender, e)
    End Sub
    Public Sub RaiseEditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
      RaiseEvent EditValueChanging(sender, e)
    End Sub
  End Class

  Partial Public Class RepositoryItemCheckEdit
    Public Property ValueChecked As Object = True
    Public Property ValueUnchecked As Object = False
    Public Property ValueGrayed As Object
  End Class

  Partial Public Class RepositoryItemButtonEdit
    Public Event ButtonClick As EventHandler(Of DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
    Public Sub RaiseButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
      RaiseEvent ButtonClick(sender, e)
    End Sub
  End Class

  Partial Public Class RepositoryItemTextEdit
    Public Property MaxLength As Integer
  End Class

  Partial Public Class RepositoryItemSpinEdit
    Public Property MaxValue As Decimal
    Public Property MinValue As Decimal
  End Class

  Partial Public Class RepositoryItemRadioGroup
    Public ReadOnly Property Items As New DevExpress.XtraEditors.Controls.RadioGroupItemCollection()
  End Class

  Partial Public Class RepositoryItemTokenEdit
    ''' <summary>
    ''' Typed Object and defaulting to the string "," here, whereas the library uses a Char;
    ''' Separator turns Nothing into an empty string.
    ''' </summary>
    Public Property EditValueSeparatorChar As Object = ","
    Friend ReadOnly Property Separator As String
      Get
        Return If(EditValueSeparatorChar?.ToString(), "")
      End Get
    End Property
  End Class

  ''' <summary>The rows of DataSource (a DataTable, DataView or list), with their ValueMember and DisplayMember.</summary>
  Partial Public Class RepositoryItemLookUpEdit
    Private _source As Object, _display As String, _value As String
    Public Event SourceChanged As EventHandler
    Public Property DataSource As Object
      Get
        Return _source
      End Get
      Set(v As Object)
        _source = v : RaiseEvent SourceChanged(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property DisplayMember As String
      Get
        Return _display
      End Get
      Set(v As String)
        _display = v : RaiseEvent SourceChanged(Me, EventArgs.Empty)
      End Set
    End Property
    Public Property ValueMember As String
      Get
        Return _value
      End Get
      Set(v As String)
        _value = v : RaiseEvent SourceChanged(Me, EventArgs.Empty)
      End Set
    End Property
    Public ReadOnly Property Rows As IList
      Get
        If TypeOf _source Is DataTable Then Return DirectCast(_source, DataTable).DefaultView
        If TypeOf _source Is IListSource Then Return DirectCast(_source, IListSource).GetList()
        Return If(TryCast(_source, IList), New ArrayList())
      End Get
    End Property
    Private Shared Function Field(row As Object, member As String) As Object
      If String.IsNullOrEmpty(member) Then Return row
      Return TypeDescriptor.GetProperties(row)(member)?.GetValue(row)
    End Function
    Public Function ValueOf(index As Integer) As Object
      Return If(index < 0 OrElse index >= Rows.Count, Nothing, Field(Rows(index), _value))
    End Function
    Public Function DisplayOf(index As Integer) As String
      Return If(index < 0 OrElse index >= Rows.Count, Nothing, Field(Rows(index), If(_display, _value))?.ToString())
    End Function
    Public Function IndexOfValue(value As Object) As Integer
      Return GetDataSourceRowIndex(_value, value)
    End Function
    Public Function GetDataSourceRowIndex(fieldName As String, value As Object) As Integer
      If value Is Nothing Then Return -1
      Dim rows = Me.Rows
      For i = 0 To rows.Count - 1
        If BaseEdit.Same(Field(rows(i), fieldName), value) Then Return i
      Next
      Return -1
    End Function
    Public Function GetDisplayText(value As Object) As String
      Dim i = IndexOfValue(value)
      Return If(i < 0, If(NullText, ""), DisplayOf(i))
    End Function
    Public Function GetKeyValueByDisplayText(text As String) As Object
      For i = 0 To Rows.Count - 1
        If DisplayOf(i) = text Then Return ValueOf(i)
      Next
      Return Nothing
    End Function
  End Class

  ''' <summary>
  ''' A class here, where the library's range is a structure; Equals compares both bounds, so two
  ''' ranges built from the same numbers still match, and a Nothing argument gives False.
  ''' </summary>
  Public Class TrackBarRange
    Public ReadOnly Property Minimum As Integer
    Public ReadOnly Property Maximum As Integer
    Public Sub New(minimum As Integer, maximum As Integer)
      Me.Minimum = minimum : Me.Maximum = maximum
    End Sub
    Public Overrides Function Equals(obj As Object) As Boolean
      Dim o = TryCast(obj, TrackBarRange)
      Return o IsNot Nothing AndAlso o.Minimum = Minimum AndAlso o.Maximum = Maximum
    End Function
    Public Overrides Function GetHashCode() As Integer
      Return Minimum * 397 Xor Maximum
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Mask
  ''' <summary>Mask settings by name (MaskExpression, MaskManagerType …), as the designer writes them.</summary>
  Public Class MaskSettings
    Public ReadOnly Property Values As New Dictionary(Of String, Object)
    Public Sub [Set](name As String, value As Object)
      Values(name) = value
    End Sub
  End Class
End Namespace
