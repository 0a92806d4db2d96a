' STAND-IN for the RMM host's contract assembly LabTech.Interfaces, which can't be had here.
' It declares only the surface the two plug-ins use, derived from how they use it. The names of the
' two value types behind IControlCenter.Command / IControlCenter.FastTalk and the numeric enum values
' are the stand-in's own (the plug-ins never reveal them), except where noted.
Option Strict On
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Data
Imports System.Web
Imports System.Windows.Forms

Namespace LabTech.Interfaces

    ' ------------------------------------------------------------------ data carriers
    Public Interface IQueryParameter
        Property Name As String          ' read by the project (iCallback.vb, Functions.5.vb)
        Property Data As Object          ' never read by the project; the host needs it to bind
    End Interface

    Public Class QueryParameter
        Implements IQueryParameter
        Public Sub New()
        End Sub
        Public Sub New(name As String, data As Object)
            Me.Name = name
            Me.Data = data
        End Sub
        Public Property Name As String Implements IQueryParameter.Name
        Public Property Data As Object Implements IQueryParameter.Data
    End Class

    Public Interface IParameterizedQuery
        Property Query As String
        Property Parameters As List(Of IQueryParameter)
    End Interface

    Public Class ParameterizedQuery
        Implements IParameterizedQuery
        Public Property Query As String Implements IParameterizedQuery.Query
        Public Property Parameters As List(Of IQueryParameter) Implements IParameterizedQuery.Parameters
    End Class

    Public Class ParameterizedQuery3
        Implements IParameterizedQuery
        Public Property Query As String Implements IParameterizedQuery.Query
        Public Property Parameters As List(Of IQueryParameter) Implements IParameterizedQuery.Parameters
        ''' <summary>Filled by the host after ParameterizedNonQuery runs an INSERT (FrmRuleEDR.vb:549).</summary>
        Public Property LastInsertedId As Integer
    End Class

    Public Class ComputerInfo
        Public Property ComputerID As Integer
        Public Property ClientID As Integer
        Public Property LocationID As Integer
        Public Property Name As String
        Public Property OS As String
    End Class

    Public Class LocationInfo
        Public Property LocationID As Integer
        Public Property ClientID As Integer
    End Class

    Public Class ClientInfo
        Public Property ClientID As Integer
        Public Property Name As String
    End Class

    Public Class UserInfo
        Public Property ID As Integer
        Public Property Name As String
    End Class

    ' ------------------------------------------------------------------ constants
    ''' <summary>Type of IControlCenter.Command (name is a placeholder). helperMacOS passes the
    ''' literal 2 where helperLinux passes Command.RunShellCommand.</summary>
    Public Enum HostCommand
        GetFile = 1
        RunShellCommand = 2
        SendMessageDebug = 3
    End Enum

    ''' <summary>Type of IControlCenter.FastTalk (name is a placeholder).</summary>
    Public Enum FastTalkMode
        [False] = 0
        [True] = 1
    End Enum

    ''' <summary>Agent command types passed to IServiceHost4.EnqueueCommand. Values are placeholders;
    ''' iGather_SystemInfo.vb:118 uses the literal 8 for the same create-directory step.</summary>
    Public Enum CommandTypes
        CREATEDIR = 8
        AGENTMAINTENANCE = 1
        DISCOVERY = 2
        APPLICATIONINVENTORY = 3
        RECONNECT = 4
    End Enum

    ' ------------------------------------------------------------------ host objects
    Public Interface IDatabaseAccess
        Function ParameterizedQuery(query As IParameterizedQuery) As DataSet
        Function ParameterizedScalarQuery(query As IParameterizedQuery) As Object
        Function ParameterizedNonQuery(query As IParameterizedQuery) As Integer   ' result never read
    End Interface

    Public Interface IControlCenter
        Inherits IDatabaseAccess
        Function SendCommand(computerId As Integer, command As Integer, parameters As String) As Integer
        Function GetCommandOutput(commandId As Integer) As String
        Function GetUser(userId As Integer) As UserInfo
        Function GetComputer(computerId As Integer) As ComputerInfo
        Function GetClient(clientId As Integer) As ClientInfo
        Function GetLocation(locationId As Integer) As LocationInfo
        ReadOnly Property Command As HostCommand
        ReadOnly Property FastTalk As FastTalkMode
    End Interface

    Public Interface IControlCenter5
        Inherits IControlCenter
    End Interface

    Public Interface IControlCenter6
        Inherits IControlCenter5
        Sub OpenClientScreen(clientId As Integer, tabName As String)
        Sub OpenComputerScreen(computerId As Integer, tabName As String)
        Sub OpenLocationScreen(locationId As Integer, tabName As String)
    End Interface

    Public Interface IDatabaseAgent
        Inherits IDatabaseAccess
    End Interface

    Public Interface IASPHost
        Inherits IControlCenter     ' or declare GetComputer + SendCommand here; both compile
    End Interface

    Public Interface IServiceHost2
    End Interface

    Public Interface IServiceHost4
        Inherits IServiceHost2
        Sub EnqueueCommand(command As Integer, parameters As String)
    End Interface

    Public Interface IServiceHost5
        Inherits IServiceHost4
        ReadOnly Property BasePath As String
        Sub IGatherProcessSendData(data As NameValueCollection, configurationNumber As Integer)
    End Interface

    ' ------------------------------------------------------------------ Control Center plug-in contracts
    Public Interface IPlugin
        ReadOnly Property About As String
        ReadOnly Property Author As String
        Property Filename As String
        Property hMD5 As String
        Function Install(host As IControlCenter) As Boolean
        Function IsCompatible(host As IControlCenter) As Boolean
        Function IsLicensed() As Boolean
        Function IsLicensed(host As IControlCenter) As Boolean
        ReadOnly Property Name As String
        Function Remove(host As IControlCenter) As Boolean
        ReadOnly Property Version As Integer
    End Interface

    Public Interface IMenu2
        Function CreateMainMenu() As MenuItem()
        Function CreateToolsMenu() As MenuItem()
        Function CreateViewMenu() As MenuItem()
        Function CreateMainToolStrip() As ToolStripItem()
        Sub Initialize(host As IControlCenter)
        Sub Decommision()
        ReadOnly Property Name As String
    End Interface

    Public Interface ITabs       ' no Decommision: iTabs.vb does not implement one
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Function AlertsInit() As TabPage
        Function ClientInit(clientId As Integer) As TabPage
        Function ComputerInit(computerId As Integer) As TabPage
        Function ConfigInit() As TabPage
        Function DeviceInit(deviceId As Integer) As TabPage
        Function GroupInit(groupId As Integer) As TabPage
        Function LocationInit(locationId As Integer) As TabPage
        Function MonitorsInit() As TabPage
        Function SearchInit() As TabPage
        Function TicketInit(ticketId As Integer) As TabPage
        Sub AlertsClose()
        Sub ClientClose(clientId As Integer)
        Sub ComputerClose(computerId As Integer)
        Sub ConfigClose()
        Sub DeviceClose(deviceId As Integer)
        Sub GroupClose(groupId As Integer)
        Sub LocationClose(locationId As Integer)
        Sub MonitorsClose()
        Sub SearchClose()
        Sub TicketClose(ticketId As Integer)
    End Interface

    Public Interface IPermissions
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Sub Decommision()
        Function GetPermissionSet(UserID As Integer, IsSuperAdmin As Boolean, UserClasses As String) As Hashtable
    End Interface

    Public Interface ISync
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Sub Decommision()
        Sub Syncronize()
    End Interface

    Public Interface ISync2
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Sub Decommision()
        Sub Syncronize()
    End Interface

    Public Interface IExtension
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Sub Decommission()
    End Interface

    Public Interface IFunction
        Inherits IExtension
        ReadOnly Property FunctionName As String
        ReadOnly Property FunctionGUID As String
        Function Execute(parameter1 As String, parameter2 As String, parameter3 As String, parameter4 As String,
                         ByRef userVariables As Hashtable, ByRef internalVariables As Hashtable) As String
        Function GetParameterNames() As String()
        Function GetParameterDescriptions() As String()
    End Interface

    Public Interface IControlCommand
        ReadOnly Property CommandNumber As Integer
        ReadOnly Property Name As String
        Sub Initialize(host As IControlCenter)
        Sub Decommision()
        Function ProcessCommand(output As String, cmdID As Integer, ComputerID As Integer, Parameters As String,
                                localaddress As String, routeraddress As String, PCName As String, FrmOutput As Form) As String
    End Interface

    ' ------------------------------------------------------------------ web callback host contracts
    Public Interface ICallbackProcessor
        ReadOnly Property CallbackProcessorNumber As Integer
        ReadOnly Property Name As String
        Sub Initialize(host As IASPHost)
        Sub Decommission()
        Function ProcessCallbackData(callbackData As String, incomingRequest As HttpRequest, host As IASPHost) As String
    End Interface

    Public Interface ICallbackProcessor2
        Inherits ICallbackProcessor
        Function ProcessCallbackData2(callbackData As String, incomingRequest As HttpRequest, response As HttpResponse, host As IASPHost) As String
    End Interface

    Public Interface IGatherProcess
        ReadOnly Property Name As String
        ReadOnly Property ConfigurationNumber As Integer
        Sub Initialize(host As IASPHost)
        Sub Decommision()
        Function ProcessGatheredData(computerId As Integer, data As NameValueCollection, ByRef internalUseOnly As Object) As String
        Function ProcessGatheredData(computerId As Integer, data As NameValueCollection) As String
    End Interface

    ' ------------------------------------------------------------------ remote agent contracts
    Public Interface ISvcCommand
        ReadOnly Property CommandNumber As Integer
        ReadOnly Property Name As String
        Sub Initialize(host As IServiceHost2)
        Sub Decommision()
        Function ExecuteCommand(Parameters As String, ByRef ErrorLevel As Integer) As String
        Function MessageFromTray(ConsoleNumber As Integer, Parameters As Object) As Object
    End Interface

    Public Interface IGather
        ReadOnly Property Name As String
        ReadOnly Property ConfigurationNumber As Integer
        ReadOnly Property InventorySection As Integer
        Sub Initialize(host As IServiceHost2)
        Sub Decommision()
        Function GatherData(status As NameValueCollection) As NameValueCollection
        ''' <summary>The host hands the server's reply to the gathered data back through this.</summary>
        Sub ProcessReturn(data As String)
    End Interface

End Namespace

' Imported by the project but nothing in them is used; one public type each silences BC40056.
Namespace LabTech.Data
    Public NotInheritable Class NamespacePlaceholder
    End Class
End Namespace
Namespace LabTech.Extensions
    Public NotInheritable Class NamespacePlaceholder
    End Class
End Namespace
Namespace LabTech.Extensibility
    Public NotInheritable Class NamespacePlaceholder
    End Class
End Namespace
