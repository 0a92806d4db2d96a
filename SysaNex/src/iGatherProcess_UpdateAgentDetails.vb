' Pushes updated details for a managed endpoint whenever the host runs this gather process, as
' long as endpoint management registration is not active. The gathered data collection is not
' read; the work depends only on the computer id. The API access URL and key are read fresh into
' fields on each call. The computer id is then mapped to its other id and passed with them to
' UpdateManagedEndpointDetails. Exceptions are logged, and "OK" is returned.
Imports LabTech.Interfaces
Imports System.Collections.Specialized


Public Class iGatherProcess_UpdateAgentDetails
    Implements IGatherProcess

    Private _objHost As IASPHost
    ''' <summary>
    ''' Overwritten on every call before use, so values kept from an earlier call are never relied
    ''' on.
    ''' </summary>
    Private _ACCESSURL As String = Nothing
    Private _APIKEY As String = Nothing

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_UpdateAgentDetails"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2008181729 ' Corresponds to August 18th 2020
        End Get
    End Property

    Public Sub Initialize(ByVal host As IASPHost) Implements IGatherProcess.Initialize
        _objHost = host
    End Sub

    Public Sub Decommision() Implements IGatherProcess.Decommision
        'do nothing
    End Sub

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection, ByRef internaluse As Object) As String Implements IGatherProcess.ProcessGatheredData
        Try
            If IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost) Then
                Call Functions.LogEvent("DEBUG-ALL: iGatherProcess_UpdateAgentDetails disabled for endpoint management active.")
                Return "Ok"
            End If

            Functions.LogEvent("DEBUG: START iGatherProcess_UpdateAgentDetails.ProcessGatheredData for computer " & computerId)

            _ACCESSURL = Functions._getAPIACCESSURL(_objHost)
            _APIKEY = Functions._getAPIKEY(_objHost)
            Dim GZcomputerID As String

            GZcomputerID = Functions._getGZComputerIDByCWAComputerID(_objHost, computerId)
            ' When the lookup yields "-1", the update is skipped.
            If GZcomputerID <> "-1" Then
                UpdateManagedEndpointDetails(_objHost, _ACCESSURL, _APIKEY, computerId, GZcomputerID)
            End If
        Catch ex As Exception
            Functions.LogEvent("DEBUG: Exception in iGatherProcess_UpdateAgentDetails.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & ex.Message)
        Finally
            ' Also runs after the early return above, so a FINISH line can appear without a
            ' matching START.
            Call Functions.LogEvent("DEBUG: FINISH iGatherProcess_UpdateAgentDetails.ProcessGatheredData")
        End Try
        Return "OK"
    End Function


    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
