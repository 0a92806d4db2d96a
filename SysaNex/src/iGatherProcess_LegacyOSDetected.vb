' Marks a computer as excluded when the gathered data contains a GZLEGACYOSDETECTED key; only the
' key's presence matters, and its value is never read. With endpoint management registration
' active, an exclusion is created through the exclusions service and an audit entry is written.
' Otherwise a Functions helper toggles the exclusion instead. Initialize must run first so the
' service exists. Every call returns "OK", with exceptions only logged.
Imports LabTech.Interfaces
Imports System.Collections.Specialized


Public Class iGatherProcess_LegacyOSDetected
    Implements IGatherProcess

    Private _objHost As IASPHost

    Private WithEvents _computerExclusionsService As ComputerExclusionsService

#Region "IGatherProcess Implementation"

    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "IxrotixGZ-iGatherProcess_LegacyOSDetected"
        End Get
    End Property

    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 2005051622 ' Corresponds to May 5th 2020
        End Get
    End Property

    Public Sub Initialize(ByVal host As IASPHost) Implements IGatherProcess.Initialize
        _objHost = host
        _computerExclusionsService = New ComputerExclusionsService(_objHost)
    End Sub

    Public Sub Decommision() Implements IGatherProcess.Decommision
        'do nothing
    End Sub

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection, ByRef internaluse As Object) As String Implements IGatherProcess.ProcessGatheredData
        Try
            Call Functions.LogEvent("DEBUG-ALL: START iGatherProcess-LegacyOSDetected.ProcessGatheredData")

            If data.AllKeys.Contains("GZLEGACYOSDETECTED") Then

                Dim computer As ComputerInfo = _objHost.GetComputer(computerId)

                ' Registration status is checked on each call, so the branch taken can change
                ' between calls without reinitializing.
                If (IntegrationStatusService.IsEndpointManagementRegistrationActive(_objHost)) Then
                    ' The service takes a list of string ids, so the single computer id is
                    ' converted and wrapped. If this throws, the audit line below is skipped.
                    _computerExclusionsService.CreateComputerExclusions(New List(Of String) From {Convert.ToString(computerId)})
                    auditFunctions.AuditUpdateComputerExclude(_objHost, computer, "0", "1")
                Else
                    ' Uses the loaded computer record rather than the bare id.
                    Functions.toggleExcludeInstallOn(_objHost, computer)
                End If

            End If
        Catch Ex As Exception
            Call Functions.LogEvent("DEBUG: Exception in iGatherProcess-LegacyOSDetected.ProcessGatheredData")
            Call Functions.LogEvent("DEBUG: " & Ex.Message)
        Finally
            Call Functions.LogEvent("DEBUG-ALL: FINISH iGatherProcess-LegacyOSDetected.ProcessGatheredData")
        End Try
        Return "OK"
    End Function

    Public Function ProcessGatheredData(ByVal computerId As Integer, ByVal data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData
        Return Nothing
    End Function

#End Region
End Class
