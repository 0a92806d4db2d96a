Imports LabTech.Interfaces

''' <summary>
''' Exposes a host-callable function that looks up the RMM tool download link for one computer and
''' returns it to the calling script as a user variable. The host must call Initialize before
''' Execute, because Execute passes the stored host reference to the lookup. Initialize also caches
''' the access URL and API key, and Decommission clears the host reference. Execute reports its
''' outcome only as the string "Success" or "Failed", and the link itself travels through the
''' userVariables table.
''' </summary>
Public Class iFunction_getRMMToolDownladURL
    Implements IFunction

    Private objHost As IControlCenter
    Private Property _ACCESSURL As String
    Private Property _APIKEY As String

    ReadOnly Property Name As String Implements IExtension.Name
        Get
            Return "Ixrotix BridaTix-iFunction-getRMMToolDownladURL"
        End Get
    End Property

    ReadOnly Property FunctionName As String Implements IFunction.FunctionName
        Get
            Return "Ixrotix BridaTix - Get Download URL for RMM Tool"
        End Get
    End Property

    ReadOnly Property FunctionGUID As String Implements IFunction.FunctionGUID
        Get
            Return "25107854-6411-4df3-9e41-97b29d8b2f60"
        End Get
    End Property

    Sub Decommision() Implements IExtension.Decommission
        Me.objHost = Nothing
    End Sub

    ''' <summary>
    ''' The access URL and API key are read once here, so later changes to those settings are not
    ''' seen until the host initializes the function again.
    ''' </summary>
    Sub Initialize(host As IControlCenter) Implements IExtension.Initialize
        Me.objHost = host
        Me._ACCESSURL = _getAPIACCESSURL(Me.objHost)
        Me._APIKEY = _getAPIKEY(Me.objHost)
    End Sub

    Public Function Execute(parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String, ByRef userVariables As System.Collections.Hashtable, ByRef internalVariables As System.Collections.Hashtable) As String Implements IFunction.Execute
        ' Every failure, including a non-numeric parameter1, returns "Failed" without logging the
        ' exception. The Finally block logs FINISH on every path.
        Try
            LogEvent("DEBUG-ALL: START iFunction-getRMMToolDownloadURL.Execute", False, Nothing)

            ' parameter1 is the computer ID. Unlike the install parameters, the link is stored
            ' without URL encoding.
            Dim IxrotixRMMToolDownloadURL = getDownloadURLEPSRMM(objHost, CInt(parameter1))
            ' The link is written into the caller's userVariables table, which is passed ByRef, so
            ' the caller reads it from there.
            addUserVar("@IxrotixRMMToolDownloadURL@", IxrotixRMMToolDownloadURL, userVariables, 0)

            Return "Success"

        Catch ex As Exception
            Return "Failed"
        Finally
            LogEvent("DEBUG-ALL: FINISH iFunction-getRMMToolDownloadURL.Execute", False, Nothing)
        End Try
    End Function

    Public Function GetParameterNames() As String() Implements IFunction.GetParameterNames
        ' Of these names, only the ComputerID entry describes a value that Execute reads.
        Return "NotUsed|ComputerID|Unused|NotUsed|NotUsed".Split("|")
    End Function

    Public Function GetParameterDescriptions() As String() Implements IFunction.GetParameterDescriptions
        Return "NotUsed|NotUsed||Computer ID|Unused|Unused|Unused".Split("|")
    End Function
End Class
