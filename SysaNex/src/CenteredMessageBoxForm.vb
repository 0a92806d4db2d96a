''' <summary>
''' Used as Using New CenteredMessageBoxForm(owner) around a message box: while this object is
''' alive, the next form the same thread opens (the message box) is moved to the centre of owner.
''' </summary>
Public Class CenteredMessageBoxForm
    Implements IDisposable

    Private ReadOnly _owner As Form
    Private ReadOnly _threadId As Integer = Threading.Thread.CurrentThread.ManagedThreadId
    Private ReadOnly _openBefore As New HashSet(Of Form)
    Private _watching As Boolean

    Public Sub New(owner As Form)
        _owner = owner
        If owner Is Nothing Then Return
        For Each f As Form In Application.OpenForms
            _openBefore.Add(f)
        Next
        AddHandler Application.Idle, AddressOf CenterNextForm
        _watching = True
    End Sub

    ' A modal box runs its own message loop, which raises Idle once the box is up.
    Private Sub CenterNextForm(sender As Object, e As EventArgs)
        If Threading.Thread.CurrentThread.ManagedThreadId <> _threadId Then Return
        Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not _openBefore.Contains(f))
        If box Is Nothing Then Return
        StopWatching()
        Dim r = _owner.Bounds
        box.Location = New Point(r.X + (r.Width - box.Width) \ 2, r.Y + (r.Height - box.Height) \ 2)
    End Sub

    Private Sub StopWatching()
        If _watching Then RemoveHandler Application.Idle, AddressOf CenterNextForm
        _watching = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopWatching()
    End Sub

End Class
