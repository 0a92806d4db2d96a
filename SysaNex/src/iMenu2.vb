' Adds one toolbar button to the host console that opens a dashboard form; the menu factory
' methods return Nothing. Initialize stores the host, which each new dashboard receives. The click
' handler keeps a single dashboard. An open one is brought to the front; otherwise a new one is
' created and centred over the form that owns the button. If that placement fails, a second
' attempt uses CenterParent.
Imports LabTech.Interfaces
Imports System.Drawing
Imports System.Windows.Forms

Public Class iMenu2
    Implements LabTech.Interfaces.IMenu2

    Private Property InstalledVersionASP As Version
    Private Property InstalledVersionDBA As Version
    Private Property InstalledVersionCC As Version

    Private objHost As IControlCenter6
    Private frmDashboard As frmDashboard

    Public Function CreateMainMenu() As MenuItem() Implements LabTech.Interfaces.IMenu2.CreateMainMenu
        Return Nothing
    End Function

    Public Function CreateToolsMenu() As MenuItem() Implements LabTech.Interfaces.IMenu2.CreateToolsMenu
        Return Nothing
    End Function

    Public Function CreateViewMenu() As MenuItem() Implements LabTech.Interfaces.IMenu2.CreateViewMenu
        Return Nothing
    End Function

    Public Sub Decommision() Implements LabTech.Interfaces.IMenu2.Decommision
        'do nothing
    End Sub

    Public Sub Initialize(ByVal host As IControlCenter) Implements LabTech.Interfaces.IMenu2.Initialize
        objHost = host
    End Sub

    Public ReadOnly Property Name As String Implements LabTech.Interfaces.IMenu2.Name
        Get
            Return "IxrotixGZ-iMenu2"
        End Get
    End Property

    Public Function CreateMainToolStrip() As ToolStripItem() Implements LabTech.Interfaces.IMenu2.CreateMainToolStrip
        Try
            Return New ToolStripItem() {New ToolStripButton("Ixrotix BridaTix", Nothing, AddressOf GZDashboard_Click) With {.ImageScaling = ToolStripItemImageScaling.None}}
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetParentForm(ByRef sender As Object) As Form
        ' Walks up from the tool strip's parent until a Form is found. A sender that isn't a
        ' ToolStripButton, or a chain that ends without a Form, throws, and the click handler
        ' catches it.
        Dim parentControl As Control = CType(sender, ToolStripButton).Owner.Parent
        Do While Not TypeOf parentControl Is Form
            parentControl = parentControl.Parent
        Loop
        Return TryCast(parentControl, Form)
    End Function

    Private Sub GZDashboard_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' IsDisposed catches a dashboard the user has closed, since closing a form opened with
        ' Show disposes it.
        If IsNothing(Me.frmDashboard) OrElse Me.frmDashboard.IsDisposed Then
            Try
                Dim parentForm As Form = GetParentForm(sender)
                Me.frmDashboard = New frmDashboard(objHost)
                Me.frmDashboard.StartPosition = FormStartPosition.Manual
                ' Centres on the parent form. A parent at X 100 that is 800 wide, with a 400-wide
                ' dashboard, gives X = 100 + 400 - 200 = 300.
                Me.frmDashboard.Location = New Point(CInt(parentForm.Location.X + parentForm.Width / 2 - Me.frmDashboard.Width / 2), CInt(parentForm.Location.Y + parentForm.Height / 2 - Me.frmDashboard.Height / 2))
                Me.frmDashboard.Show()
            Catch ex As Exception
                Try
                    ' Fallback placement; if this also throws, the error is discarded and no
                    ' dashboard appears.
                    Me.frmDashboard = New frmDashboard(objHost)
                    Me.frmDashboard.StartPosition = FormStartPosition.CenterParent
                    Me.frmDashboard.Show()
                Catch ex2 As Exception
                End Try
            End Try
        Else
            Me.frmDashboard.BringToFront()
        End If
    End Sub
End Class
