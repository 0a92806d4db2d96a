''' <summary>
''' Draws a CheckBox as a rounded track with a round knob. OnPaint picks the track and knob brushes
''' from Enabled and Checked, and places the knob at the right end when checked or the left end when
''' not. The six custom brushes live as long as the control and are released in Dispose.
''' </summary>
Public Class ToggleSwitch : Inherits CheckBox
    Private brOnEnabled As New SolidBrush(Color.FromArgb(255, 0, 141, 244))
    Private brOnDisabled As New SolidBrush(Color.FromArgb(255, 128, 190, 242))
    Private brOnBackgroundEnabled As New SolidBrush(Color.FromArgb(100, 0, 141, 244))
    Private brOnBackgroundDisabled As New SolidBrush(Color.FromArgb(255, 206, 230, 250))
    Private brOffDisabled As New SolidBrush(Color.FromArgb(255, 207, 207, 207))
    Private brOffBackgroundDisabled As New SolidBrush(Color.FromArgb(255, 249, 249, 249))

    Sub New()
        ' UserPaint routes drawing through OnPaint instead of the default checkbox rendering.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        ' Padding.All doubles as the track's corner radius and inset.
        Padding = New Padding(6)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        OnPaintBackground(e)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using p As New Drawing2D.GraphicsPath
            Dim c% = Padding.All 'corner radius
            ' With Height 24 and padding 6, d is 12, so the track is 12 pixels tall and starts 6
            ' pixels in from each edge.
            Dim d% = Height - 2 * c 'corner diameter

            'Background
            p.AddArc(c, c, d, d, 90, 180)
            p.AddArc(Width - d - c, c, d, d, -90, 180)
            p.CloseFigure()
            If Enabled Then
                e.Graphics.FillPath(If(Checked, brOnBackgroundEnabled, Brushes.LightGray), p)
            Else
                e.Graphics.FillPath(If(Checked, brOnBackgroundDisabled, brOffBackgroundDisabled), p)
            End If

            'rectangle
            d = Height - 1
            ' When checked, the knob starts at Width - d - 1, so its right edge stays at Width -
            ' 1.
            Dim r = If(Checked, New Rectangle(Width - d - 1, 0, d, d), New Rectangle(0, 0, d, d))
            If Enabled Then
                e.Graphics.FillEllipse(If(Checked, brOnEnabled, Brushes.DarkGray), r)
            Else
                e.Graphics.FillEllipse(If(Checked, brOnDisabled, brOffDisabled), r)
            End If
        End Using
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Brushes.LightGray and Brushes.DarkGray are shared system brushes, so only the control's
        ' own brushes are disposed.
        If disposing Then
            brOnEnabled.Dispose()
            brOnDisabled.Dispose()
            brOnBackgroundEnabled.Dispose()
            brOnBackgroundDisabled.Dispose()
            brOffDisabled.Dispose()
            brOffBackgroundDisabled.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
