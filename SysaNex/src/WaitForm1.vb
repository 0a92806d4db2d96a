''' <summary>
''' The wait form the splash-screen managers show while a page loads; SetWaitFormCaption and
''' SetWaitFormDescription reach the progress panel through the overrides below.
''' </summary>
Public Class WaitForm1

    Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub SetCaption(ByVal caption As String)
        Me.ProgressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        Me.ProgressPanel1.Description = description
    End Sub

End Class
