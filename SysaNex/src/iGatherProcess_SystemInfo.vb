' Builds a JSON reply to an agent's system-info submission, unlike the sibling processes that just
' return "OK". When endpoint management registration is active, it returns at once with that flag
' set. Otherwise a GZEPSRMM-DETECT entry may update the install state, and a GZEPSRMMMISSING entry
' may add a download URL and return early. Every other path, exceptions included, falls through to
' serializing the same object with whatever fields were set.
Imports LabTech.Interfaces
Imports System.Collections.Specialized
Imports Newtonsoft.Json

Public Class iGatherProcess_SystemInfo
    Implements IGatherProcess

    Private _objHost As IASPHost

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_SystemInfo"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2003250829 ' Corresponds to March 25, 2020 at 8:29 AM
        End Get
    End Property

    Public Sub Initialize(ByVal host As IASPHost) Implements IGatherProcess.Initialize
        _objHost = host
    End Sub

    Public Sub Decommision() Implements IGatherProcess.Decommision
        'do nothing
    End Sub

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection, ByRef internaluse As Object) As String Implements IGatherProcess.ProcessGatheredData
        Functions.LogEvent($"DEBUG-ALL: START iGatherProcess-SystemInfo.ProcessGatheredData for computerId {computerId}")
        Dim isEndpointManagementActive = IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost)

        Dim iGatherAdditionalInfo As New IGatherSystemAdditionalInformation With {
            .IsEndpointManagementActive = isEndpointManagementActive
        }
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer()

        Try
            ' A Return inside the Try still runs the Finally, so the finish line is logged on this
            ' path too.
            If (isEndpointManagementActive) Then
                Functions.LogEvent($"DEBUG-ALL: Endpoint Management is active, skip processing further data for computer {computerId}")
                Return jsonSerializer.Serialize(iGatherAdditionalInfo)
            End If

            Dim computer As ComputerInfo = _objHost.GetComputer(computerId)

            If data.AllKeys.Contains("GZEPSRMM-DETECT") Then
                Dim detectResult As EPSRMM.Detect = JsonConvert.DeserializeObject(Of EPSRMM.Detect)(data("GZEPSRMM-DETECT"))

                ' Only install states 0, 1 and 4 trigger an update; any other value is ignored.
                If detectResult.InstallState = 1 Or detectResult.InstallState = 0 Or detectResult.InstallState = 4 Then
                    UpdateInstallState(_objHost, computer, detectResult)
                End If
            End If

            If data.AllKeys.Contains("GZEPSRMMMISSING") Then
                Dim computerMissingEPSRMM As ComputerInfo = _objHost.GetComputer(computerId)
                Dim companyID As String = _getGZCompanyIDByCWAClientID(_objHost, computerMissingEPSRMM.ClientID)
                ' Both conditions must hold. For example, ClientID 12 with a company id of "abc"
                ' (length 3) gets no URL and falls through. A Nothing company id makes Length
                ' throw, which the Catch logs.
                If computerMissingEPSRMM.ClientID > 0 AndAlso companyID.Length > 5 Then
                    Dim downloadURL As String = Functions.getDownloadURLEPSRMM(_objHost, computer.ComputerID)
                    iGatherAdditionalInfo.EpsRmmDownloadUrl = downloadURL
                    ' Returning here skips no other work, because the detect check above has
                    ' already run.
                    Return jsonSerializer.Serialize(iGatherAdditionalInfo)
                End If
            End If
        Catch Ex As Exception
            Call Functions.LogEvent("DEBUG: Exception in iGatherProcess-SystemInfo.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & Ex.Message)
        Finally
            Functions.LogEvent($"DEBUG-ALL: FINISH iGatherProcess-SystemInfo.ProcessGatheredData for computerId {computerId}")
        End Try
        ' EpsRmmDownloadUrl serializes as null in the JSON when no URL was set.
        Return (New System.Web.Script.Serialization.JavaScriptSerializer()).Serialize(iGatherAdditionalInfo)
    End Function

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
