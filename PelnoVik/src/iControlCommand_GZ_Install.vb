' Registers command 1070 with the Control Center host: Initialize keeps the host as
' IControlCenter5, ProcessCommand returns the output it receives unchanged, and Decommision does
' nothing.
Imports LabTech.Interfaces
Public Class iControlCommand_GZ_Install
    Implements IControlCommand

    ''' <summary>
    ''' The host identifies this command by its number, which differs from 1071 in
    ''' iControlCommand_GZ_Update.
    ''' </summary>
    Public ReadOnly Property CommandNumber As Integer Implements IControlCommand.CommandNumber
        Get
            Return 1070
        End Get
    End Property

    Private objHost As LabTech.Interfaces.IControlCenter5

    Public Sub Decommision() Implements IControlCommand.Decommision
        ' Decommision or cleanup.
    End Sub

    Public Sub Initialize(ByVal Host As IControlCenter) Implements IControlCommand.Initialize
        ' CType throws InvalidCastException if the host lacks IControlCenter5.
        objHost = CType(Host, LabTech.Interfaces.IControlCenter5)
    End Sub

    Public ReadOnly Property Name As String Implements IControlCommand.Name
        Get
            Return "Ixrotix BridaTix Install"
        End Get
    End Property

    Public Function ProcessCommand(ByVal output As String, ByVal cmdID As Integer, ByVal ComputerID As Integer, ByVal Parameters As String, ByVal localaddress As String, ByVal routeraddress As String, ByVal PCName As String, ByVal FrmOutput As System.Windows.Forms.Form) As String Implements IControlCommand.ProcessCommand

        Return output
    End Function
End Class
