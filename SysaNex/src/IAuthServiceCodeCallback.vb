Imports System.Web
Imports LabTech.Interfaces
Imports Newtonsoft.Json

Public Class IAuthServiceCodeCallback
    Implements ICallbackProcessor2

    Private IASPHost As LabTech.Interfaces.IASPHost

#Region "Callback Identification"

#Region "Define Plugin Callback Processor Number"

    ''' <summary>
    ''' This is used to define the callback processor number for this plugin. Review the SDK Documentation to ensure you do not use
    ''' a number either reserved for the LabTech Core Callbacks or used by another plugin. Failure to properly select a number could
    ''' impact system functionality or disable another plugins functionality.
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CallbackProcessorNumber As Integer Implements ICallbackProcessor2.CallbackProcessorNumber
        Get
            Return 75457 ' This Number MUST be unique
        End Get
    End Property

#End Region

#Region "Define Plugin Name"

    ''' <summary>
    ''' This is used to provide the name of the callback processor, and is used within LOG files.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name As String Implements ICallbackProcessor2.Name
        Get
            Return "IxrotixGZVerificationCodeCallback" ' This name MUST be unique
        End Get
    End Property

#End Region

#End Region

#Region "Methods"

#Region "Constructors"

    ''' <summary>
    ''' When instantiating this class set the default values here
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Create a new instance of this callback processor
    End Sub

#End Region

#Region "Plugin Callback Processor Initialization, Processing and Decommissioning"

    ''' <summary>
    ''' This method is called when the callback processor is Initialized, 
    ''' normally this is done when the callback processor executes it's first callback
    ''' </summary>
    ''' <param name="host"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal host As IASPHost) Implements ICallbackProcessor2.Initialize
        ' Kept for ProcessCallbackData2, which uses this host rather than the one passed to each
        ' call.
        IASPHost = host 'setting global host so we can use in our callback process
    End Sub

    ''' <summary>
    ''' This method is called when the callback processor is decommissioned
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Decommission() Implements ICallbackProcessor2.Decommission
    End Sub

#End Region

#Region "Plugin Callback Processor Callback Processing"

    ''' <summary>
    ''' Returns a test response
    ''' </summary>
    ''' <param name="callbackData"></param>
    ''' <param name="incomingRequest"></param>
    ''' <param name="host"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData
        ' Always returns {"Code":"test"} and ignores its arguments.
        Return JsonConvert.SerializeObject(New With {.Code = "test"})
    End Function

    ' Returns the site verification code stored in the plugin settings
    ' and marks in the settings that the code was requested.
    ' The object passed back to the calling html page can be
    ' parsed by JQuery libraries after retrieval
    Public Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String Implements ICallbackProcessor2.ProcessCallbackData2
        Try
            Functions.LogEvent("DEBUG: Start ProcessCallbackData", False, Nothing)

            ' Reads through the host stored by Initialize, not the host parameter, so Initialize
            ' must run first. A null or empty value falls through to "error".
            Dim SiteVerificationCode As String = CStr(Database.getSQLValue(IASPHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` WHERE `name` = 'SiteVerificationCode'", Nothing))
            ' A missing code and a failure both return "error", so callers cannot tell them apart,
            ' nor from a stored code that is literally "error".
            If String.IsNullOrEmpty(SiteVerificationCode) Then SiteVerificationCode = "error"

            ' Runs even when no code was found. The upsert needs a unique key on `name`; repeat
            ' requests then rewrite '1' instead of adding rows.
            Database.setSQLValue(IASPHost, "INSERT INTO `plugin_ixrotix_gz_settings`(`name`,`value`) VALUES ('SiteVerificationCodeRequested', '1') " & _
                                  "ON DUPLICATE KEY UPDATE `Value`= VALUES(Value)", Nothing)

            ' Serializes as {"Code":"<value>"}, the same shape as the error reply.
            Return JsonConvert.SerializeObject(New With {.Code = SiteVerificationCode})

        Catch ex As Exception
            ' Any exception, including one from the flag write after a good read, discards the
            ' code and returns "error".
            Return JsonConvert.SerializeObject(New With {.Code = "error"})
        End Try
    End Function

#End Region

#End Region


End Class
