' Exposes a script function that builds install parameters for a computer and passes them back to
' the calling script as a user variable. Initialize caches the host along with the API access URL
' and key. Execute relies on those cached values, so Initialize must run first. The parameters are
' URL-encoded before they are stored, and Execute reports its outcome as the string Success or
' Failed.
Imports LabTech.Interfaces
Imports System.Web

Public Class iFunction_getInstallParams
    Implements IFunction

    Private objHost As IControlCenter
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String

    ReadOnly Property Name As String Implements IExtension.Name
        Get
            Return "Ixrotix BridaTix-iFunction-getInstallParams"
        End Get
    End Property

    ReadOnly Property FunctionName As String Implements IFunction.FunctionName
        Get
            Return "Ixrotix BridaTix - get Install Params"
        End Get
    End Property

    ReadOnly Property FunctionGUID As String Implements IFunction.FunctionGUID
        Get
            Return "b173376c-095a-435e-926c-322ad01f483a"
        End Get
    End Property

    Sub Decommision() Implements IExtension.Decommission
        Me.objHost = Nothing
    End Sub

    Sub Initialize(host As IControlCenter) Implements IExtension.Initialize
        Me.objHost = host
        ' These are read once, so a later change to the stored URL or key is not seen by this
        ' instance until Initialize runs again.
        Me._ACCESSURL = _getAPIACCESSURL(Me.objHost)
        Me._APIKEY = _getAPIKEY(Me.objHost)
    End Sub

    Public Function Execute(parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String, ByRef userVariables As Hashtable, ByRef internalVariables As Hashtable) As String Implements IFunction.Execute

        LogEvent("DEBUG: Getting Ixrotix BridaTix Install Params for Location ID: " & parameter1, False, Nothing)
        ' The value -999 is rejected before any parsing or lookup.
        If parameter1 = "-999" Then
            Return "Failed"
        End If

        ' parameter1 is parsed with CInt and passed as the ID to GetComputer. A non-numeric value
        ' throws here, outside the Try.
        Dim Computer As ComputerInfo = objHost.GetComputer(CInt(parameter1))

        ' False and an empty list are passed as fixed arguments, and the returned string is
        ' URL-encoded before it is stored.
        Dim installParams As String = HttpUtility.UrlEncode(getGZInstallParams(objHost, _ACCESSURL, _APIKEY, Computer, False, New List(Of String)))

        ' Only setting the variable is guarded; a failure there returns Failed without being
        ' logged.
        Try
            addUserVar("@IxrotixInstallParams@", installParams, userVariables, 0)
            Return "Success"
        Catch ex As Exception
            Return "Failed"
        End Try
    End Function

    Public Function GetParameterNames() As String() Implements IFunction.GetParameterNames
        ' Splitting on the bar yields five entries, the second being LocationID.
        Return "NotUsed|LocationID|Unused|NotUsed|NotUsed".Split("|")
    End Function

    Public Function GetParameterDescriptions() As String() Implements IFunction.GetParameterDescriptions
        ' Splitting yields seven entries, and the third is empty.
        Return "NotUsed|NotUsed||Location ID|Unused|Unused|Unused".Split("|")
    End Function
End Class
