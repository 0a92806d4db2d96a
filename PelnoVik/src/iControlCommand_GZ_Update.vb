' Registers command 1071 under the same display name as the 1070 command; Initialize keeps the
' host as IControlCenter5, and ProcessCommand hands back the output it receives unchanged.
Option Strict On

Imports System
Imports LabTech.Interfaces

Public Class iControlCommand_GZ_Update
    Implements IControlCommand

    Public ReadOnly Property CommandNumber As Integer Implements IControlCommand.CommandNumber
        Get
            Return 1071
        End Get
    End Property

    Private objHost As LabTech.Interfaces.IControlCenter5

    Public Sub Decommision() Implements IControlCommand.Decommision
        ' Decommision or cleanup.
    End Sub

    Public Sub Initialize(ByVal Host As IControlCenter) Implements IControlCommand.Initialize
        ' Option Strict On requires this explicit cast, and CType throws InvalidCastException for
        ' a host lacking IControlCenter5.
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
