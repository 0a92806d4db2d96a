' Checks three components and maps each result to a ComponentStatus: the cloud stub API, the auth
' server, and the PSA stub when the Manage integration is enabled. CheckConnectivity can also
' store those statuses, keyed by component name, in the plugin's connectivity status table.
' GetPluginConnectivityResultForServer reads the stored values back without making any network
' calls. The auth check also requests site verification whenever the SiteVerificationCodeRequested
' setting is zero or absent.
Imports System.Net.Http

Public Class ConnectivityService
    Private Property _objHost As LabTech.Interfaces.IDatabaseAccess
    Private Property _callbackService As CallbackService
    Private Property _manageService As ICWManageService

    Public Sub New(objHost As LabTech.Interfaces.IDatabaseAccess, callbackService As CallbackService)
        _objHost = objHost
        _callbackService = callbackService
        _manageService = New CWManageService(_objHost)
    End Sub

    Public Function CheckConnectivity(Optional saveStatuses As Boolean = False) As ConnectivityResult

        Dim stubStatus As ComponentStatus = CheckStubComponentStatus()
        Dim authServerStatus As ComponentStatus = CheckAuthComponentStatus()

        ' Stays Nothing when the integration is disabled, and the returned ConnectivityResult
        ' carries that Nothing.
        Dim psaStubStatus As ComponentStatus? = Nothing
        Dim isManageIntegrationEnabled As Boolean = _isManageIntegrationEnabled(_objHost)
        If isManageIntegrationEnabled Then
            psaStubStatus = _manageService.GetStubStatus()
        End If

        If saveStatuses Then
            Dim connectivityStatuses = New Dictionary(Of String, ComponentStatus) From {
                {"CwStub", stubStatus},
                {"AuthServer", authServerStatus}
            }

            If isManageIntegrationEnabled Then
                ' psaStubStatus holds a value here because it was assigned under the same
                ' condition above.
                connectivityStatuses.Add("CwPsaStub", psaStubStatus.Value)
            End If

            For Each connectivityStatus In connectivityStatuses
                ' The status is stored as the text of its integer value.
                Dim queryParams As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@ComponentName",
                        .Data = connectivityStatus.Key
                    },
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@Status",
                        .Data = CStr(CInt(connectivityStatus.Value))
                    }
                }

                ' ON DUPLICATE KEY UPDATE overwrites the status of an existing row with the same
                ' key, so repeated checks replace the stored value instead of adding rows.
                setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_connectivity_status` (`componentname`, `status`) VALUES (@ComponentName, @Status) ON DUPLICATE KEY UPDATE `Status`= VALUES(Status)", queryParams)
            Next
        End If

        Return New ConnectivityResult With {
            .StubStatus = stubStatus,
            .AuthServerStatus = authServerStatus,
            .PsaStubStatus = psaStubStatus
        }

    End Function

    ''' <summary>
    ''' Components that were never saved, such as CwPsaStub while the integration is off, fall back
    ''' to 3 through IFNULL(MAX(...)), which is then cast to ComponentStatus. Unlike
    ''' CheckConnectivity, this always gives PsaStubStatus a value.
    ''' </summary>
    Public Function GetPluginConnectivityResultForServer() As ConnectivityResult
        Dim components As List(Of String) = New List(Of String) From {"AuthServer", "CwStub", "CwPsaStub"}
        Dim connectivityStatuses = New Dictionary(Of String, ComponentStatus)
        For Each component As String In components
            Dim queryParams As New List(Of LabTech.Interfaces.IQueryParameter) From {
                    New LabTech.Interfaces.QueryParameter() With {
                        .Name = "@ComponentName",
                        .Data = component
                    }
                }

            Dim status = getSQLValue(_objHost, "SELECT IFNULL(MAX(`Status`), 3) as Status FROM `plugin_ixrotix_gz_connectivity_status` WHERE `ComponentName` = @ComponentName", queryParams)
            connectivityStatuses.Add(component, CType(CInt(status), ComponentStatus))
        Next

        Return New ConnectivityResult With {
            .StubStatus = connectivityStatuses("CwStub"),
            .AuthServerStatus = connectivityStatuses("AuthServer"),
            .PsaStubStatus = connectivityStatuses("CwPsaStub")
        }
    End Function

    Private Function CheckStubComponentStatus() As ComponentStatus
        Dim cwStubUrl = _getCWStubUrl(_objHost)
        Try
            Dim healthCheckResult = ClientApiHttpClient.GetRequest(Of HealthCheckDto)(_objHost, "/api/health", Nothing)
            ' When the API reports that it cannot reach the CWA server, CallbackUrlValidated is
            ' saved as False and an inbound error is returned.
            If Not healthCheckResult.CanConnectToCWAServer Then
                setSQLValue(_objHost, "INSERT INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('CallbackUrlValidated', False) ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", Nothing)
                Return ComponentStatus.InboundConnectionError
            ElseIf healthCheckResult.HealthStatus <> HealthStatus.Healthy Then
                Return ComponentStatus.ServiceDegraded
            Else
                Return ComponentStatus.Healthy
            End If
        Catch requestException As HttpRequestException
            ' A 503 is recognised only by the exception's message text and reported as degraded;
            ' every other HTTP failure counts as outbound.
            If requestException.Message.Contains("Response status code does not indicate success: 503") Then
                Return ComponentStatus.ServiceDegraded
            End If
            Return ComponentStatus.OutboundConnectionError
        Catch ex As Exception
            LogEvent($"DEBUG: HTTP request to Ixrotix CW Stub failed {ex}", False, Nothing)
            Return ComponentStatus.OutboundConnectionError
        End Try
    End Function

    ''' <summary>
    ''' The auth server is checked first, and any non-Healthy answer returns before verification is
    ''' considered. Exceptions other than HttpRequestException from that call are not caught here
    ''' and reach the caller.
    ''' </summary>
    Private Function CheckAuthComponentStatus() As ComponentStatus
        Dim authServerUrl = _getAuthServerUrl(_objHost)
        Try
            Dim authCheckResult = AuthService_API.CheckConnectivity(CStr(authServerUrl))
            If authCheckResult <> "Healthy" Then
                Return ComponentStatus.ServiceDegraded
            End If
        Catch requestException As HttpRequestException
            LogEvent($"DEBUG: HTTP request to Ixrotix CW Stub failed {requestException}", False, Nothing)
            Return ComponentStatus.OutboundConnectionError
        End Try

        Try
            ' A missing row reads as 0; any non-zero value means the code was already requested,
            ' so the result is Healthy with no further call.
            Dim codeSent = CInt(getSQLValue(_objHost, "SELECT IFNULL(MAX(`value`),0) as value FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'SiteVerificationCodeRequested'", Nothing))
            If codeSent <> 0 Then
                Return ComponentStatus.Healthy
            End If

            Try
                Dim authApiKey = getAuthApiKey1(_objHost)
                ' get callback url from database to validate if the site verification code was sent
                Dim callbackUrl = _callbackService.GetCallbackUrl()
                ' If this throws HttpRequestException the result is InboundConnectionError; any
                ' other exception gives UnknownError.
                VerifySite(_objHost, authApiKey, callbackUrl)

                Return ComponentStatus.Healthy
            Catch requestException As HttpRequestException
                LogEvent($"DEBUG: HTTP request to Ixrotix CW Stub failed {requestException}", False, Nothing)
                Return ComponentStatus.InboundConnectionError
            Catch ex As Exception
                LogEvent($"DEBUG: HTTP request to Ixrotix CW Stub failed {ex}", False, Nothing)
                Return ComponentStatus.UnknownError
            End Try
        Catch ex As Exception
            ' Catches failures of the settings read itself, such as a stored value that CInt
            ' cannot convert.
            Return ComponentStatus.UnknownError
        End Try
    End Function


End Class
