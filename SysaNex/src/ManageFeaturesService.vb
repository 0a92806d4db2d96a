' Builds and sends remote feature-management commands for agent computers, and picks which feature
' names a computer should have. ManageBestFeatures asks for an authorization token for the
' operations an action needs. It packs the token, the feature list and a download URL into base64
' JSON, URL-encodes it and sends it as a command, but only to Windows computers. OnDemandSync
' picks the features from the endpoint's policy and license through remote API calls, or from the
' module and role flags of the package. It then sends them with a remove-competitors flag and the
' product type. The public methods with Try blocks log exceptions and report them to the computer
' through ComputerCommandService instead of rethrowing.
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Public Class ManageFeaturesService

    ''' <summary>
    ''' Returns the value SendCommand gives, which is later logged as the command id. It returns 0
    ''' when the computer is not Windows, when the action matches no case, or when an exception is
    ''' raised before the send. Every element of featuresToManage must be a String, because
    ''' GetGZManageFeatureParams iterates them As String.
    ''' </summary>
    Public Function ManageBestFeatures(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String,
                                        ByVal computerId As Integer, ByVal actionType As ManageFeaturesActions,
                                        ByVal featuresToManage As ArrayList) As Integer
        Dim rStatus As Integer = 0
        Try

            ' Log the features from feature toggles that are going to be managed.
            Functions.LogEvent("DEBUG-ALL: START manageBestFeatures", False, Nothing)
            Functions.LogEvent("DEBUG-ALL: Features selected to manage: " & String.Join(",", featuresToManage.ToArray()), False, Nothing)

            Dim _Computer As ComputerInfo = objHost.GetComputer(computerId)
            ' SET_FEATURES requests both operation names, since setting the feature list can both
            ' add and remove features. An action that matches no case leaves the list empty.
            Dim requiredOperationsAuthTokens As New List(Of String) From {}
            Select Case actionType
                Case ManageFeaturesActions.ADD_FEATURES
                    requiredOperationsAuthTokens.Add("addfeatures")
                Case ManageFeaturesActions.REMOVE_FEATURES
                    requiredOperationsAuthTokens.Add("removefeatures")
                Case ManageFeaturesActions.SET_FEATURES
                    requiredOperationsAuthTokens.Add("addfeatures")
                    requiredOperationsAuthTokens.Add("removefeatures")
            End Select
            ' GetGZManageFeatureParams reads the token members with ?., so a Nothing token gives a
            ' payload with empty AuthToken and Certificate instead of an exception here.
            Dim _GZAuthToken As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objHost, requiredOperationsAuthTokens, Nothing)
            Dim params As List(Of IQueryParameter) = New List(Of IQueryParameter) From {New QueryParameter("@computerId", CStr(_Computer.ComputerID))}
            ' The payload is built before the OS check, so the token request and download-URL
            ' lookup run even for macOS and Linux computers, which receive no command.
            Dim encParams As String = HttpUtility.UrlEncode(GetGZManageFeatureParams(objHost, _Computer.ComputerID, featuresToManage, _GZAuthToken))
            ' The SQL maps the os column in order. A value containing 'microsoft' becomes Win,
            ' otherwise one containing 'mac' becomes macOS, and anything else becomes Linux. For
            ' example, an os text with neither substring is treated as Linux.
            Dim computerOSType As String = CStr(getSQLValue(objHost, "SELECT IF((LOCATE('microsoft',`computers`.`os`) > 0),'Win',IF((LOCATE('mac',`computers`.`os`) > 0),'macOS','Linux')) AS `computerOSType` FROM `Computers` WHERE ComputerID = @computerId", params))
            ' A value other than the three literals matches no case, so nothing is sent and
            ' rStatus stays 0.
            Select Case computerOSType
                Case "Win"
                    LogEvent("DEBUG-ALL: Sending Manage features Command to " & _Computer.Name & " (ComputerID: " & _Computer.ComputerID & ")", False, Nothing)
                    ' Each action maps to its own command number, and the same encoded payload is
                    ' sent for all three.
                    Select Case actionType
                        Case ManageFeaturesActions.ADD_FEATURES
                            rStatus = objHost.SendCommand(_Computer.ComputerID, 1072, encParams)
                        Case ManageFeaturesActions.REMOVE_FEATURES
                            rStatus = objHost.SendCommand(_Computer.ComputerID, 1073, encParams)
                        Case ManageFeaturesActions.SET_FEATURES
                            rStatus = objHost.SendCommand(_Computer.ComputerID, 1074, encParams)
                    End Select
                ' macOS and Linux only get log lines naming a helper log file built from the
                ' ComputerID; rStatus stays 0.
                Case "macOS"
                    LogEvent("DEBUG-ALL: This operation is not available for Mac on " & _Computer.Name & " (ComputerID: " & _Computer.ComputerID & ")", False, Nothing)
                    LogEvent(String.Format("DEBUG: Additional Logs for this process can be found in the file: {0}", "IxrotixGZ-helperMacOS-" & _Computer.ComputerID & ".txt"), False, Nothing)
                Case "Linux"
                    LogEvent("DEBUG-ALL: This operation is not available for Linux on " & _Computer.Name & " (ComputerID: " & _Computer.ComputerID & ")", False, Nothing)
                    LogEvent(String.Format("DEBUG-ALL: Additional Logs for this process can be found in the file: {0}", "IxrotixGZ-helperLinux-" & _Computer.ComputerID & ".txt"), False, Nothing)
            End Select
        Catch ex As Exception
            LogEvent("DEBUG-ALL: Exception in manageBestFeatures", False, Nothing)
            LogEvent("DEBUG-ALL: " & ex.Message, False, Nothing)
            ' The error goes back to the computer through the command service with an "[Ondemand
            ' Sync]" prefix, and the method still returns normally.
            Dim ccs As ComputerCommandService = New ComputerCommandService(objHost)
            ccs.SendErrorMessage("[Ondemand Sync] " & ex.Message.ToString(), computerId)
        Finally
            LogEvent("DEBUG-ALL: END manageBestFeatures", False, Nothing)
        End Try

        ' This runs after the Try block, so it also logs the 0 left in place after an exception.
        LogEvent("DEBUG-ALL: Return CMD id:" & rStatus, False, Nothing)

        Return rStatus
    End Function

    ''' <summary>
    ''' Copies the ArrayList into a typed list for serialization. A non-String element throws
    ''' InvalidCastException here. The result is base64 of the JSON and is not URL-encoded, so the
    ''' caller must encode it, unlike GetFeatureParams, which encodes its own output.
    ''' </summary>
    Public Function GetGZManageFeatureParams(ByVal objHost As IControlCenter, ByVal computerID As Integer, ByVal featuresToManage As ArrayList, ByVal authToken As AuthService_API_Response_AuthToken) As String
        Dim serializer = New JavaScriptSerializer()
        Dim features As New List(Of String)
        For Each f As String In featuresToManage
            features.Add(f)
        Next
        Dim manageFeatureParams As GZManageFeaturesParams = New GZManageFeaturesParams With {
            .Features = features,
            .AuthToken = authToken?.message,
            .Certificate = authToken?.certificate,
            .DownloadURLRMMTool = getDownloadURLEPSRMM(objHost, computerID)
        }

        Return Functions.EncodeBase64(serializer.Serialize(manageFeatureParams))
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object. On success it is a List(Of String);
    ''' on failure it is the exception message as a String. Any productType other than 0 or 3
    ''' returns an empty list.
    ''' </summary>
    Public Function GetPackageAvailableModules(ByRef objHost As IControlCenter,
                                         ByVal computerId As Integer,
                                         ByVal modules As PackageDetails.Definitions.Modules,
                                         ByVal productType As Integer
                                         )
        Try
            LogEvent("DEBUG-ALL: START GetPackageAvailableModules", False, Nothing)

            Dim modulesToInstall As New List(Of String)

            ' For GZ SEC the available modules depend on the modules settings from Package.
            If productType = 0 Then
                ' Product type 0 always starts with these two names, then appends one mapped name
                ' for each nonzero flag. For example, firewall=1, contentControl=0 and
                ' antiphishing=1 give FileScan, VulnerabilityAssessment, Firewall, Antiphishing.
                modulesToInstall.AddRange(New List(Of String)({"FileScan", "VulnerabilityAssessment"}))

                If modules.firewall <> 0 Then
                    modulesToInstall.Add("Firewall")
                End If

                If modules.deviceControl <> 0 Then
                    modulesToInstall.Add("DataLossPrevention")
                End If

                If modules.powerUser <> 0 Then
                    modulesToInstall.Add("PowerUser")
                End If

                If modules.encryption <> 0 Then
                    modulesToInstall.Add("VolumeEncryption")
                End If

                If modules.advancedAntiExploit <> 0 Then
                    modulesToInstall.Add("AntiExploit")
                End If

                If modules.integrityMonitoring <> 0 Then
                    modulesToInstall.Add("IntegrityMonitor")
                End If

                If modules.patchManagement <> 0 Then
                    modulesToInstall.Add("PatchManagement")
                End If

                If modules.edrSensor <> 0 Then
                    modulesToInstall.Add("EventCorrelator")
                End If

                If modules.networkAttackDefense <> 0 Then
                    modulesToInstall.Add("NetworkMonitor")
                End If

                If modules.atc <> 0 Then
                    modulesToInstall.Add("BehavioralScan")
                End If

                ' contentControl stands for all three names at once, and the individual flags are
                ' read only when it is 0. That way this group never adds a name twice.
                If modules.contentControl <> 0 Then
                    modulesToInstall.AddRange(New List(Of String)({"Antiphishing", "UserControl", "TrafficScan"}))
                Else
                    'else do they have Antiphishing?   
                    If modules.antiphishing <> 0 Then
                        modulesToInstall.Add("Antiphishing")
                    End If
                    'else do they have usercontrol   
                    If modules.userControl <> 0 Then
                        modulesToInstall.Add("UserControl")
                    End If
                    'else do they have trafficscan?   
                    If modules.trafficScan <> 0 Then
                        modulesToInstall.Add("TrafficScan")
                    End If
                End If

            ElseIf productType = 3 Then

                ' Product type 3 uses a fixed list and ignores every module flag.
                modulesToInstall.AddRange(New List(Of String)({"BehavioralScan", "Antiphishing", "TrafficScan", "NetworkMonitor", "VulnerabilityAssessment", "EventCorrelator"}))

            End If

            LogEvent("DEBUG: Features to be installed from package: " & String.Join(", ", modulesToInstall.ToArray()), False, Nothing)

            Return modulesToInstall

        Catch err As Exception
            LogEvent("DEBUG: " & err.Message, False, Nothing)
            Dim ccs As ComputerCommandService = New ComputerCommandService(objHost)
            ccs.SendErrorMessage(err.Message.ToString(), computerId)
            Return err.Message
        Finally
            LogEvent("DEBUG-ALL: FINISH GetPackageAvailableModules", False, Nothing)
        End Try
    End Function


    ''' <summary>
    ''' Like GetPackageAvailableModules, it returns an Object that is the list on success or the
    ''' exception message on failure. relay and exchange map to the same names the policy path adds
    ''' from managedRelay and managedExchangeServer.
    ''' </summary>
    Public Function GetPackageAvailableRoles(ByRef objHost As IControlCenter,
                                             ByVal computerId As Integer,
                                             ByVal roles As PackageDetails.Definitions.Roles
                                             )
        Try
            LogEvent("DEBUG-ALL: START GetPackageAvailableRoles", False, Nothing)
            Dim rolesToInstall As New List(Of String)

            If roles.relay <> 0 Then
                rolesToInstall.Add("UpdateServer")
            End If

            If roles.exchange <> 0 Then
                rolesToInstall.Add("MailServers")
            End If

            LogEvent("DEBUG: Additional features to be installed from package: " & String.Join(", ", rolesToInstall.ToArray()), False, Nothing)

            Return rolesToInstall
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
            Dim ccs As ComputerCommandService = New ComputerCommandService(objHost)
            ccs.SendErrorMessage(ex.Message.ToString(), computerId)
            Return ex.Message
        Finally
            LogEvent("DEBUG-ALL: FINISH GetPackageAvailableRoles", False, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The features come from one of two sources chosen by the client's sync mode. The result is
    ''' sent as one command whose payload also carries the remove-competitors flag and the product
    ''' type. Any failure is logged and reported to the computer.
    ''' </summary>
    Public Function OnDemandSync(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String,
                                      ByVal computer As ComputerInfo) As Integer
        Dim rStatus As Integer = 0
        Try
            LogEvent("DEBUG: START On demand synchronization", False, Nothing)

            Dim BDGZFeatures As New List(Of String)

            Dim _CompanyAssociationsService As New CompanyAssociationsService(objHost)

            ' The mode is looked up by the computer's ClientID, so every computer of a client
            ' follows the same source.
            Dim syncMode As FeaturesSyncMode = _CompanyAssociationsService.GetFeaturesSyncModeByAssociation(computer.ClientID.ToString())

            Dim removeCompetitors As Boolean
            Dim _RemoveCompetitorsService As New RemoveCompetitorsService()

            ' It stays -1 in policy mode, so a policy-based sync always sends ProductType -1.
            Dim productType As Integer = -1

            ' Policy mode always asks for competitor removal. Package mode takes that choice from
            ' the package settings.
            If syncMode = FeaturesSyncMode.Policy Then
                BDGZFeatures = GetFeaturesFromPolicyBasedOnPolicyAndLicenseInfo(objHost, _ACCESSURL, _APIKEY, computer.ComputerID)
                removeCompetitors = True
                If BDGZFeatures Is Nothing Then
                    Throw New Exception("Failed to retrieve features from policies for computer id: " & computer.ComputerID)
                End If
            Else
                Dim packageDetails As bridaTix_API_Response_getPackageDetails = _RemoveCompetitorsService.GetPackageDetailsByComputerInfo(objHost, _ACCESSURL, _APIKEY, computer.ClientID, computer.LocationID)
                ' The thrown exception is caught below and reported with the "[OnDemand Sync]"
                ' prefix, so no command is sent for this computer.
                If checkPropertyExists(packageDetails, "error") Then
                    'Failed to retrieve package
                    LogEvent("DEBUG-ALL: Failed to get Package Details error - " & packageDetails.error.data.details, False, Nothing)
                    Throw New Exception("Failed to retrieve package for computer id: " & computer.ComputerID)
                End If

                productType = packageDetails.result.productType
                removeCompetitors = packageDetails.result.settings.removeCompetitors
                ' Module names come first and role names are appended after them, both read from
                ' the same package result.
                BDGZFeatures = GetPackageAvailableModules(objHost, computer.ComputerID, packageDetails.result.modules, productType)
                BDGZFeatures.AddRange(GetPackageAvailableRoles(objHost, computer.ComputerID, packageDetails.result.roles))

            End If

            ' The features, flag and product type are encoded together with a fresh token that
            ' covers all four operations.
            Dim params As String = GetFeatureParams(objHost, computer.ComputerID, BDGZFeatures, removeCompetitors, productType)

            LogEvent("DEBUG-ALL: Send command Features difference synchronization", False, Nothing)
            objHost.SendCommand(computer.ComputerID, 1077, params)

        Catch ex As Exception
            LogEvent("DEBUG-ALL: Exception in SyncFeaturesService - On demand synchronization", False, Nothing)
            LogEvent("DEBUG-ALL: " & ex.Message, False, Nothing)
            Dim ccs As ComputerCommandService = New ComputerCommandService(objHost)
            ccs.SendErrorMessage("[OnDemand Sync] " & ex.Message.ToString(), computer.ComputerID)
        Finally
            LogEvent("DEBUG: END On demand synchronization", False, Nothing)
        End Try
        Return rStatus
    End Function

    ''' <summary>
    ''' Requests tokens for adding and removing features and for competitor assessment and removal,
    ''' since the sync payload may ask for all of them. The token members are read without ?., so a
    ''' Nothing token throws here. The output is URL-encoded base64 JSON, ready to pass to
    ''' SendCommand.
    ''' </summary>
    Private Function GetFeatureParams(ByVal objHost As IControlCenter, ByVal computerID As Integer, ByVal features As List(Of String), ByVal removeCompetitors As Boolean, ByVal productType As Integer) As String
        Dim serializer = New JavaScriptSerializer()
        Dim requiredOperationsAuthTokens As New List(Of String) From {
            "addfeatures",
            "removefeatures",
            "competitorproductsassessment",
            "competitorproductsremoval"
        }
        Dim _GZAuthToken As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objHost, requiredOperationsAuthTokens, Nothing)

        Dim gzFeatureParams As GZFeaturesParams =
            New GZFeaturesParams With {
                                .Features = features,
                                .AuthToken = _GZAuthToken.message,
                                .Certificate = _GZAuthToken.certificate,
                                .DownloadURLRMMTool = getDownloadURLEPSRMM(objHost, computerID),
                                .RemoveCompetitors = removeCompetitors,
                                .ProductType = productType
                            }

        Return HttpUtility.UrlEncode(Functions.EncodeBase64(serializer.Serialize(gzFeatureParams)))
    End Function

    ''' <summary>
    ''' The calls must run in this order. The endpoint details supply both the policy id and the
    ''' company id that the later policy and license requests need. Role names go first, then the
    ''' policy-derived features from SyncWithPolicyService. Exceptions are not caught here and reach
    ''' OnDemandSync.
    ''' </summary>
    Private Function GetFeaturesFromPolicyBasedOnPolicyAndLicenseInfo(ByVal objHost As IControlCenter, ByVal _ACCESSURL As String, ByVal _APIKEY As String, ByVal computerId As Integer) As List(Of String)
        ' The CWA ComputerID is mapped to the GZ endpoint id, which the remote API uses as
        ' endpointId.
        Dim _GZComputerID As String = _getGZComputerIDByCWAComputerID(objHost, computerId)
        Dim moduleSolutions As New List(Of String)

        Dim tmpGetManagedEndpointDetailsParams As New getManagedEndpointDetails_Params With {.endpointId = _GZComputerID}
        Dim tmpGetManagedEndpointDetailsResponse As bridaTix_API_Response_getManagedEndpointDetails = BridaTix_API.getManagedEndpointDetails(_ACCESSURL, _APIKEY, tmpGetManagedEndpointDetailsParams)

        If tmpGetManagedEndpointDetailsResponse.result.managedRelay Then
            moduleSolutions.Add("UpdateServer")
        End If

        If tmpGetManagedEndpointDetailsResponse.result.managedExchangeServer Then
            moduleSolutions.Add("MailServers")
        End If

        'Append features from policy
        Dim tmpGetPolicyDetailsParams As New getPolicyDetails_Params With {.policyId = tmpGetManagedEndpointDetailsResponse.result.policy.id}
        Dim tmpGetPolicyDetailsResponse As BridaTix_API_Response_getPolicyDetails = BridaTix_API.getPolicyDetails(_ACCESSURL, _APIKEY, tmpGetPolicyDetailsParams)
        ' The policy settings object is turned back into a JSON string because
        ' GetInstallFeaturesFromPolicy takes the settings as a string.
        Dim tmpPolicySettings As String = New JavaScriptSerializer().Serialize((tmpGetPolicyDetailsResponse.result.settings))
        LogEvent("DEBUG-ALL: Retrieved policy with id: " & tmpGetPolicyDetailsResponse.result.id, False, Nothing)

        LogEvent("DEBUG-ALL: Retrieved company with id: " & tmpGetManagedEndpointDetailsResponse.result.companyId, False, Nothing)

        ' The license is fetched per company, not per endpoint, using the company id from the
        ' endpoint details.
        Dim tmpGetLicenseInfoParams As New getLicenseInfo_Params With {.companyId = tmpGetManagedEndpointDetailsResponse.result.companyId}
        Dim tmpGetLicenseInfoResponse As BridaTix_API_Response_getLicenseInfo = BridaTix_API.getLicenseInfo(_ACCESSURL, _APIKEY, tmpGetLicenseInfoParams)
        LogEvent("DEBUG-ALL: Retrieved license with id: " & tmpGetLicenseInfoResponse.id, False, Nothing)
        Dim syncWithPolicyService As New SyncWithPolicyService
        moduleSolutions.AddRange(syncWithPolicyService.GetInstallFeaturesFromPolicy(objHost, computerId, tmpPolicySettings, tmpGetLicenseInfoResponse))

        Return moduleSolutions
    End Function

    'get Params With package
    Public Function GetSetFeaturesParamsWithPackage(objHost As IControlCenter, features As List(Of String), downloadURLEPSRMM As String, Optional isFromInstallation As Boolean = False) As String
        Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim requiredOperationsAuthTokens As New List(Of String) From {
            "addfeatures",
            "removefeatures",
            "competitorproductsassessment",
            "competitorproductsremoval"
        }
        Dim _GZAuthToken As AuthService_API_Response_AuthToken = AuthService_Functions.getEndpointOperationsAuthorizationToken(objHost, requiredOperationsAuthTokens, Nothing)

        Dim param As GZFeaturesParams =
            New GZFeaturesParams With {
                                .Features = features,
                                .AuthToken = _GZAuthToken.message,
                                .Certificate = _GZAuthToken.certificate,
            .DownloadURLRMMTool = downloadURLEPSRMM,
                                .IsFromInstallation = isFromInstallation
                            }
        LogEvent("DEBUG-ALL: Send command Set Features", False, Nothing)
        Return HttpUtility.UrlEncode(Functions.EncodeBase64(serializer.Serialize(param)))
    End Function

End Class
