Imports System.Windows.Forms
Imports System.Drawing

' The own screens and UI helpers of part 001 (issue own-ui) under Xvfb, on the host stand-in's database.
Public Class OwnUiTests

    <Fact>
    Public Sub CenteredMessageBoxForm_CentresTheNextMessageBoxOnTheOwner()
        Using owner As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(40, 30, 700, 500)}
            owner.Show()
            Dim boxBounds As Rectangle
            Dim t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot owner AndAlso f.Visible)
                                   If box Is Nothing Then Return
                                   t.Stop() : boxBounds = box.Bounds : box.Close()
                               End Sub
            t.Start()
            Using New SysaNex.CenteredMessageBoxForm(owner)
                MsgBox("centred", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
            End Using
            Assert.Equal(New Point(390, 280), New Point(boxBounds.X + boxBounds.Width \ 2, boxBounds.Y + boxBounds.Height \ 2))
        End Using
    End Sub

End Class
