Imports System.Collections.Specialized
Imports System.Web
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces

''' <summary>
''' Service command 1076, which SysaNex sends once an agent is installed without features: the tool
''' removes competitor products (result sent as EPSCOMPETITORRESULT), then the features are set as
''' command 1074 sets them. The parameters are those of 1074, with the token also carrying the
''' competitor permissions.
''' </summary>
Public Class GzRemoveCompetitorsAndSetFeaturesSvcCommand
    Implements ISvcCommand
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; the same host is handed on to the
    ''' GzSetFeaturesSvcCommand created in ExecuteCommand.
    ''' </summary>
    Protected _objHost As IServiceHost5
    ''' <summary>
    ''' Used only to get the challenge; the removal itself runs through Functions.executeEPSRMM.
    ''' </summary>
    Private _epsRmmRunner As New EpsRmmRunner()
    Private _serializer As New JavaScriptSerializer()

    ''' <summary>
    ''' Here it always returns True; GzFeaturesDiffSyncSvcCommand overrides it to follow the
    ''' parameters' RemoveCompetitors.
    ''' </summary>
    Protected Overridable Function RemovesCompetitors(params As GZFeaturesParams) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Features are set even when competitor removal fails; ErrorLevel is written by the features
    ''' command and then forced back to 1 if removal failed.
    ''' </summary>
    Public Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String Implements ISvcCommand.ExecuteCommand
        Dim competitorsMsg As String = "Removing competitor products failed."
        ErrorLevel = 1
        Try
            Dim params As GZFeaturesParams = _serializer.Deserialize(Of GZFeaturesParams)(DecodeBase64(HttpUtility.UrlDecode(Parameters)))
            ' It starts as True so that skipping removal cannot raise ErrorLevel.
            Dim competitorsRemoved As Boolean = True
            If RemovesCompetitors(params) Then
                competitorsRemoved = RemoveCompetitors(params, competitorsMsg)
                If Not competitorsRemoved Then
                    LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {{"ReturnValue", "[Remove competitors] " & competitorsMsg}})
                End If
            End If

            ' A new instance is created on each call and given the raw Parameters, so it decodes
            ' and deserialises them again.
            Dim setFeatures As New GzSetFeaturesSvcCommand()
            setFeatures.Initialize(_objHost)
            Dim featuresMsg As String = setFeatures.ExecuteCommand(Parameters, ErrorLevel)
            ' RemovesCompetitors is evaluated a second time here, so an override must return the
            ' same answer for the same parameters.
            If Not RemovesCompetitors(params) Then Return featuresMsg
            If Not competitorsRemoved Then ErrorLevel = 1
            ' For example, "Competitor products processed: 3." followed by a space and the
            ' features message.
            Return competitorsMsg & " " & featuresMsg
        Catch ex As Exception
            LogEvent("DEBUG-ALL: " & ex.Message, False)
            LoggerHelper.SendLogData(_objHost, New Dictionary(Of String, String) From {{"Exception", "[Remove competitors] " & ex.Message}})
        End Try
        ' Reached only after an exception; an exception thrown inside RemoveCompetitors lands here
        ' as well, so the features are not set in that case.
        Return competitorsMsg
    End Function

    ''' <summary>
    ''' Runs epsrmm -competitorProductsRemoval, authorised like -editfeatures. Exit code 0 means the
    ''' tool printed a JSON list of {Id, Name, Status}, which is sent on; 160 means bad arguments.
    ''' </summary>
    Private Function RemoveCompetitors(params As GZFeaturesParams, ByRef message As String) As Boolean
        Dim rmmToolPath = Environment.ExpandEnvironmentVariables(_objHost.BasePath) & DestinationPath & EpsRmmExeName
        If Not Authenticode.TryDownloadAndBinaryValidation(_objHost, rmmToolPath, "Ixrotix SRL", params.DownloadURLRMMTool, "download.vendor.example", False, 1800000, True, False, True, "", "https://download.vendor.example/SMB/RMM/Tools/Win/latest.dat", "download.vendor.example") Then
            message = "Ixrotix EPS RMM Tool download and validation process failed."
            Return False
        End If
        ' The token is quoted for the command line, and the tool's text output is passed on
        ' unchanged as the challenge.
        Dim challenge = _epsRmmRunner.ExecuteEpsRmmCommandAndGetOutput(rmmToolPath, "-getchallenge " & GzSetFeaturesSvcCommand.QuoteArgument(params.AuthToken))
        Dim response = AuthService_API.getTime(_objHost, "https://authorization-service.vendor.example", challenge)
        ' The executionTime comes from the authorization service's answer to the challenge, and
        ' removal gets 30 * 60 * 1000 = 1,800,000 ms before the process is killed.
        Dim output As EPSRMM.Output = Functions.executeEPSRMM(rmmToolPath, String.Format("-competitorProductsRemoval -authToken {0} -certificate {1} -executionTime ""{2}""", GzSetFeaturesSvcCommand.QuoteArgument(params.AuthToken), GzSetFeaturesSvcCommand.QuoteArgument(params.Certificate), response.time), 30 * 60 * 1000)
        If output Is Nothing Then
            message = "Issue executing Ixrotix EPS RMM Tool."
            Return False
        End If
        Select Case output.ExitCode
            Case 0
                ' StdOut must be a JSON list; text that does not parse throws into
                ' ExecuteCommand's Catch.
                Dim results As List(Of CompetitorRemovalResult) = _serializer.Deserialize(Of List(Of CompetitorRemovalResult))(output.StdOut)
                ' The deserialised list is serialised again, so only the fields of
                ' CompetitorRemovalResult reach the server.
                _objHost.IGatherProcessSendData(New NameValueCollection From {{"EPSCOMPETITORRESULT", _serializer.Serialize(results)}}, iGatherConfigurationNumbers.COMPETITORREMOVALRESULT)
                message = $"Competitor products processed: {results.Count}."
                Return True
            Case 160
                message = "Removing competitor products failed due to bad arguments."
            Case Else
                message = "Removing competitor products failed with error code " & output.ExitCode
        End Select
        ' Reached for exit code 160 and every other non-zero code, with message already set by the
        ' Select.
        Return False
    End Function

    Public Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object Implements ISvcCommand.MessageFromTray
        Return Nothing
    End Function

    Public Overridable ReadOnly Property CommandNumber As Integer Implements ISvcCommand.CommandNumber
        Get
            Return remoteCommand_ID.REMOVE_COMPETITORS_AND_FEATURES_SYNC
        End Get
    End Property

    Public Sub Decommision() Implements ISvcCommand.Decommision
        _objHost = Nothing
    End Sub

    Public Sub Initialize(ByVal Host As IServiceHost2) Implements ISvcCommand.Initialize
        _objHost = Host
    End Sub

    Public Overridable ReadOnly Property Name As String Implements ISvcCommand.Name
        Get
            Return "Ixrotix BridaTix Remote Agent-iSvcCommand-GZ_RemoveCompetitorsAndSetFeatures"
        End Get
    End Property
End Class
