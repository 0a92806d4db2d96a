' Exposes a script function that builds uninstall parameters and passes them back to the calling
' script as a URL-encoded user variable. Execute needs the host that Initialize stores. It passes
' parameter1 through together with the current endpoint-management registration state, and reports
' Success or Failed.
Imports LabTech.Interfaces
Imports System.Web

Public Class iFunction_getUninstallParams
    Implements IFunction

    Private objHost As IControlCenter
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String

    ReadOnly Property Name As String Implements IExtension.Name
        Get
            Return "Ixrotix BridaTix-iFunction-getUninstallParams"
        End Get
    End Property

    ReadOnly Property FunctionName As String Implements IFunction.FunctionName
        Get
            Return "Ixrotix BridaTix - get Uninstall Params"
        End Get
    End Property

    ReadOnly Property FunctionGUID As String Implements IFunction.FunctionGUID
        Get
            Return "e84bc010-8f79-4e01-bf5b-7001e7dd4221"
        End Get
    End Property

    Sub Decommision() Implements IExtension.Decommission
        Me.objHost = Nothing
    End Sub

    Sub Initialize(host As IControlCenter) Implements IExtension.Initialize
        Me.objHost = host
        Me._ACCESSURL = _getAPIACCESSURL(Me.objHost)
        Me._APIKEY = _getAPIKEY(Me.objHost)
    End Sub

    Public Function Execute(parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String, ByRef userVariables As Hashtable, ByRef internalVariables As Hashtable) As String Implements IFunction.Execute

        LogEvent("DEBUG: Getting Ixrotix BridaTix Uninstall Params", False, Nothing)
        ' The value -999 is rejected before the registration state is read.
        If parameter1 = "-999" Then
            Return "Failed"
        End If

        ' The registration state is read again on each call rather than cached in Initialize.
        Dim isEpmRegistrationActive As Boolean = IntegrationStatusService.IsEndpointManagementRegistrationActive(Me.objHost)

        ' parameter1 is passed through unparsed as the second argument and Nothing as the last;
        ' the result is URL-encoded before it is stored.
        Dim uninstallParams As String = HttpUtility.UrlEncode(getGZUninstallParams(objHost, parameter1, isEpmRegistrationActive, Nothing))

        ' Unlike the install function, a failure while setting the variable is logged before
        ' Failed is returned.
        Try
            addUserVar("@IxrotixUninstallParams@", uninstallParams, userVariables, 0)
            Return "Success"
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Return "Failed"
        End Try
    End Function

    Public Function GetParameterNames() As String() Implements IFunction.GetParameterNames
        ' Splitting yields five entries, the second being UninstallPassword.
        Return "NotUsed|UninstallPassword|Unused|NotUsed|NotUsed".Split("|")
    End Function

    Public Function GetParameterDescriptions() As String() Implements IFunction.GetParameterDescriptions
        ' Splitting yields seven entries, and the third is empty.
        Return "NotUsed|NotUsed||Uninstall Password|Unused|Unused|Unused".Split("|")
    End Function
End Class
