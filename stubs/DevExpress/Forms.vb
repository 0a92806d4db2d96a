' Stand-in of the commercial UI library: forms, message box, wait form and splash-screen manager (DevExpress.XtraEditors, XtraWaitForm, XtraSplashScreen).
Imports System.ComponentModel

Namespace Global.DevExpress.XtraEditors
  Partial Public Class XtraForm
    Public Shadows Sub CenterToParent()
      MyBase.CenterToParent()
    End Sub
  End Class

  ''' <summary>Modal message box; the header takes the "Key Paint" colour and the body the "Paint" colour of the look-and-feel's skin palette.</summary>
  Public Class XtraMessageBox
    Public Shared Property AllowCustomLookAndFeel As Boolean
    Public Shared Property AllowHtmlText As Boolean
    Public Shared Property SmartTextWrap As Boolean
    Public Shared Function Show(lf As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, Optional icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
      Dim owner = TryCast(lf?.Owner, Control)?.FindForm()
      Return Show(owner, lf, text, caption, buttons, icon)
    End Function
    Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, Optional icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
      Return Show(owner, Nothing, text, caption, buttons, icon)
    End Function
    Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, Optional icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
      Return Show(Nothing, Nothing, text, caption, buttons, icon)
    End Function
    Private Shared Function Show(owner As IWin32Window, lf As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
      Dim palette = DevExpress.Skins.CommonSkins.GetSkin(If(lf, DevExpress.LookAndFeel.UserLookAndFeel.Default)).SvgPalettes(DevExpress.Skins.Skin.DefaultSkinPaletteName)
      Using f As New Form With {.Text = caption, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False,
                                .StartPosition = If(owner Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)}
        Dim header As New Label With {.Text = caption, .Dock = DockStyle.Top, .Height = 28, .TextAlign = ContentAlignment.MiddleLeft, .Padding = New Padding(8, 0, 0, 0), .ForeColor = Color.White}
        ' With AllowHtmlText on, the real XtraMessageBox renders its HTML-like formatting tags.
        ' This stub only turns <br> into line breaks and passes the rest through RemoveTags, so no
        ' formatting is shown.
        Dim body As New Label With {.Text = If(AllowHtmlText, text.Replace("<br>", vbLf).RemoveTags(), text), .MaximumSize = New Size(480, 0), .Padding = New Padding(12), .Dock = DockStyle.Fill}
        ' The real box draws a system icon. Here the icon appears only as its enum name in
        ' brackets ahead of the text.
        If icon <> MessageBoxIcon.None Then body.Text = $"[{icon}] " & body.Text
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Padding = New Padding(6)}
        Dim results = ButtonResults(buttons)
        For Each r In results.Reverse()
          ' Button captions are the raw DialogResult names, such as "OK" or "Yes", not the
          ' library's localized button texts.
          Dim b As New Button With {.Text = r.ToString(), .DialogResult = r}
          bar.Controls.Add(b)
          If r = results(0) Then f.AcceptButton = b
        Next
        If results.Contains(DialogResult.Cancel) Then f.CancelButton = bar.Controls.OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.Cancel)
        header.BackColor = palette.GetColor("Key Paint") : f.BackColor = palette.GetColor("Paint")
        f.Controls.Add(body) : f.Controls.Add(header) : f.Controls.Add(bar)
        Dim t = TextRenderer.MeasureText(body.Text, body.Font, New Size(body.MaximumSize.Width - body.Padding.Horizontal, 0), TextFormatFlags.WordBreak) + body.Padding.Size
        f.ClientSize = New Size(Math.Max(t.Width, bar.PreferredSize.Width), header.Height + t.Height + bar.PreferredSize.Height)
        Dim res = f.ShowDialog(owner)
        Return If(res = DialogResult.None, If(results.Contains(DialogResult.Cancel), DialogResult.Cancel, results.Last()), res)
      End Using
    End Function
    Private Shared Function ButtonResults(b As MessageBoxButtons) As DialogResult()
      Select Case b
        Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
        Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
        Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
        Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
        Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
        Case Else : Return {DialogResult.OK}
      End Select
    End Function
  End Class
End Namespace

Namespace Global.DevExpress.XtraWaitForm
  ''' <summary>Caption and description with a marquee bar, as on the library's wait forms.</summary>
  Public Class ProgressPanel
    Inherits Panel
    Private ReadOnly cap As New Label With {.Dock = DockStyle.Top, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .Height = 20}
    Private ReadOnly desc As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Public Sub New()
      Controls.Add(New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Top, .Height = 12})
      Controls.Add(desc) : Controls.Add(cap) : Size = New Size(246, 66)
    End Sub
    Public Property Caption As String
      Get
        Return cap.Text
      End Get
      Set(v As String)
        cap.Text = v
      End Set
    End Property
    Public Property Description As String
      Get
        Return desc.Text
      End Get
      Set(v As String)
        desc.Text = v
      End Set
    End Property
    ''' <summary>
    ''' These three are stored but never read in this stub. In the library, turning ShowCaption or
    ''' ShowDescription off hides that label.
    ''' </summary>
    Public Property AnimationToTextDistance As Integer
    Public Property ShowCaption As Boolean = True
    Public Property ShowDescription As Boolean = True
  End Class

  ''' <summary>Base of a project's wait forms; by default caption and description go to a ProgressPanel.</summary>
  Public Class WaitForm
    Inherits DevExpress.XtraEditors.XtraForm
    Protected ReadOnly DefaultPanel As New ProgressPanel With {.Dock = DockStyle.Fill}
    Public Sub New()
      FormBorderStyle = FormBorderStyle.FixedSingle : ControlBox = False : ShowInTaskbar = False
      StartPosition = FormStartPosition.CenterParent : ClientSize = New Size(260, 70)
    End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
      If Not Controls.OfType(Of ProgressPanel).Any() Then Controls.Add(DefaultPanel)
      MyBase.OnLoad(e)
    End Sub
    Public Overridable Sub SetCaption(caption As String)
      For Each p In Controls.OfType(Of ProgressPanel)().DefaultIfEmpty(DefaultPanel) : p.Caption = caption : Next
    End Sub
    Public Overridable Sub SetDescription(description As String)
      For Each p In Controls.OfType(Of ProgressPanel)().DefaultIfEmpty(DefaultPanel) : p.Description = description : Next
    End Sub
    Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
    End Sub
  End Class
End Namespace

Namespace Global.DevExpress.XtraSplashScreen
  Public Interface IOverlaySplashScreenHandle
    Sub Close()
  End Interface

  Public Class OverlayWindowOptions
    Public ReadOnly Property BackColor As Color
    Public ReadOnly Property Opacity As Double
    Public ReadOnly Property Text As String
    Public Sub New(fadeIn As Boolean, fadeOut As Boolean, backColor As Color, foreColor As Object, opacity As Double, imageSize As Object, image As Object, skinName As String,
                   customPainter As Object, startupDelay As Object, animationType As Object, waitAnimationType As WaitAnimationType,
                   Optional lineAnimationElementCount As Object = Nothing, Optional lineAnimationElementType As Object = Nothing, Optional lineAnimationElementHeight As Object = Nothing, Optional lineAnimationParameters As Object = Nothing)
      ' Every other argument is dropped, so there is no fade, image, fore colour or wait
      ' animation, and the text is fixed. ShowOverlayForm then uses only the back colour and
      ' ignores Opacity.
      Me.BackColor = backColor : Me.Opacity = opacity : Text = "Loading…"
    End Sub
  End Class

  ''' <summary>Shows the wait form of the given type on its own window next to the owner, without blocking the caller; calls from other threads go through the owner.</summary>
  Public Class SplashScreenManager
    Inherits Component
    Private ReadOnly owner As Control, formType As Type
    Private form As Form
    ''' <summary>
    ''' useFadeIn, useFadeOut and parentType are ignored.
    ''' </summary>
    Public Sub New(owner As Object, formType As Type, useFadeIn As Boolean, useFadeOut As Boolean, Optional parentType As Object = Nothing)
      Me.owner = TryCast(owner, Control) : Me.formType = formType
    End Sub
    Public ReadOnly Property IsSplashFormVisible As Boolean
      Get
        Return form IsNot Nothing AndAlso Not form.IsDisposed AndAlso form.Visible
      End Get
    End Property
    ' The thread (and its message loop) that built the manager: the owner's UI thread, also before the owner's window exists.
    Private ReadOnly uiThread As Threading.Thread = Threading.Thread.CurrentThread, ui As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    Private Sub OnUi(a As Action)
      If owner IsNot Nothing AndAlso owner.IsHandleCreated AndAlso owner.InvokeRequired Then
        owner.Invoke(a)
      ElseIf ui IsNot Nothing AndAlso Threading.Thread.CurrentThread IsNot uiThread Then
        ui.Send(Sub() a(), Nothing)
      Else
        a()
      End If
    End Sub
    ''' <summary>
    ''' The library runs its wait forms on a separate thread. This stub shows the form on the UI
    ''' thread, so while that thread is busy the form repaints only on the Refresh calls made here.
    ''' </summary>
    Public Sub ShowWaitForm()
      OnUi(Sub()
             If IsSplashFormVisible Then Throw New InvalidOperationException("Splash Form has already been opened")
             form = If(formType IsNot Nothing AndAlso GetType(Form).IsAssignableFrom(formType), DirectCast(Activator.CreateInstance(formType), Form), New DevExpress.XtraWaitForm.WaitForm())
             form.TopMost = True : form.StartPosition = FormStartPosition.Manual
             Dim host = owner?.FindForm()
             Dim r = If(owner IsNot Nothing AndAlso owner.IsHandleCreated, owner.RectangleToScreen(owner.ClientRectangle), Screen.PrimaryScreen.WorkingArea)
             form.Location = New Point(r.X + (r.Width - form.Width) \ 2, r.Y + (r.Height - form.Height) \ 2)
             form.Show() : form.Refresh()
           End Sub)
    End Sub
    Public Sub CloseWaitForm()
      OnUi(Sub()
             If form Is Nothing Then Throw New InvalidOperationException("Splash Form is not opened")
             form.Close() : form.Dispose() : form = Nothing
           End Sub)
    End Sub
    Public Sub SetWaitFormCaption(caption As String)
      OnUi(Sub()
             If TypeOf form Is DevExpress.XtraWaitForm.WaitForm Then DirectCast(form, DevExpress.XtraWaitForm.WaitForm).SetCaption(caption) : form.Refresh()
           End Sub)
    End Sub
    Public Sub SetWaitFormDescription(description As String)
      OnUi(Sub()
             If TypeOf form Is DevExpress.XtraWaitForm.WaitForm Then DirectCast(form, DevExpress.XtraWaitForm.WaitForm).SetDescription(description) : form.Refresh()
           End Sub)
    End Sub
    ''' <summary>Covers the control with a panel in the options' colour until the returned handle is closed.</summary>
    Public Shared Function ShowOverlayForm(target As Control, Optional options As OverlayWindowOptions = Nothing) As IOverlaySplashScreenHandle
      Dim cover As New Label With {.Dock = DockStyle.Fill, .Text = If(options?.Text, "Loading…"), .TextAlign = ContentAlignment.MiddleCenter, .BackColor = If(options Is Nothing, Color.White, options.BackColor)}
      Dim add = Sub()
                  target.Controls.Add(cover) : cover.BringToFront() : cover.Refresh()
                End Sub
      If target.IsHandleCreated AndAlso target.InvokeRequired Then target.Invoke(add) Else add()
      Return New OverlayHandle(target, cover)
    End Function
    Private Class OverlayHandle
      Implements IOverlaySplashScreenHandle
      Private ReadOnly target As Control, cover As Control
      Public Sub New(target As Control, cover As Control)
        Me.target = target : Me.cover = cover
      End Sub
      Public Sub Close() Implements IOverlaySplashScreenHandle.Close
        Dim remove = Sub()
                       target.Controls.Remove(cover) : cover.Dispose()
                     End Sub
        If target.IsHandleCreated AndAlso target.InvokeRequired Then target.Invoke(remove) Else remove()
      End Sub
    End Class
  End Class
End Namespace
