' STAND-IN for the RMM host program's host object (the one its console, database agent and web server
' hand to plug-ins), which can't be had here. Queries go to the host database (MariaDB) through
' MySqlConnector: @name parameters are bound by the client, names the SQL does not use are ignored,
' a batch may hold several statements.
Imports System.Configuration
Imports System.IO
Imports MySqlConnector

Public Class Host
    Implements IControlCenter6, IDatabaseAgent, IASPHost

    Public ReadOnly Property ConnectionString As String
    Public ReadOnly Property UserID As Integer
    ''' <summary>The console window that shows client/location/computer screens (Nothing without a window).</summary>
    Public Property Console As MainForm
    ''' <summary>The agent plug-in's console-side command classes; a command's output passes through the one of its number.</summary>
    Public ReadOnly Property ControlCommands As New List(Of IControlCommand)

    Public Sub New(connectionString As String, userId As Integer)
        Me.ConnectionString = connectionString
        Me.UserID = userId
    End Sub

    ''' <summary>The settings of this program's own .config file (also when another program loads it).</summary>
    Public Shared Function Settings() As Configuration
        Return ConfigurationManager.OpenExeConfiguration(GetType(Host).Assembly.Location)
    End Function

    Public Shared Function FromConfig() As Host
        Dim c = Settings()
        Return New Host(c.ConnectionStrings.ConnectionStrings("labtech").ConnectionString, CInt(c.AppSettings.Settings("UserID").Value))
    End Function

    Private Function Run(Of T)(q As IParameterizedQuery, work As Func(Of MySqlCommand, T)) As T
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(q.Query, cn)
                If q.Parameters IsNot Nothing Then
                    For Each p In q.Parameters
                        If Not cmd.Parameters.Contains(p.Name) Then cmd.Parameters.AddWithValue(p.Name, If(p.Data, DBNull.Value))
                    Next
                End If
                Dim result = work(cmd)
                Dim q3 = TryCast(q, ParameterizedQuery3)
                If q3 IsNot Nothing Then q3.LastInsertedId = CInt(cmd.LastInsertedId)
                Return result
            End Using
        End Using
    End Function

    Public Function ParameterizedQuery(query As IParameterizedQuery) As DataSet Implements IDatabaseAccess.ParameterizedQuery
        Return Run(query, Function(cmd)
                              Dim ds As New DataSet
                              Using da As New MySqlDataAdapter(cmd)
                                  da.Fill(ds)
                              End Using
                              Return ds
                          End Function)
    End Function

    Public Function ParameterizedScalarQuery(query As IParameterizedQuery) As Object Implements IDatabaseAccess.ParameterizedScalarQuery
        Return Run(query, Function(cmd)
                              Dim value = cmd.ExecuteScalar()
                              Return If(value Is DBNull.Value, Nothing, value) ' a NULL column reads as Nothing, as the plug-ins test it
                          End Function)
    End Function

    Public Function ParameterizedNonQuery(query As IParameterizedQuery) As Integer Implements IDatabaseAccess.ParameterizedNonQuery
        Return Run(query, Function(cmd) cmd.ExecuteNonQuery())
    End Function

    ''' <summary>Creates and initialises every IControlCommand class of the agent plug-in, as the console does.</summary>
    Public Sub LoadControlCommands(agentPlugin As Reflection.Assembly)
        For Each cc In Plugins.Create(Of IControlCommand)(agentPlugin)
            cc.Initialize(Me)
            ControlCommands.Add(cc)
        Next
    End Sub

    Private Function Row(sql As String, id As Integer) As DataRow
        Dim t = ParameterizedQuery(New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@id", id)}}).Tables(0)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0))
    End Function

    Public Function GetComputer(computerId As Integer) As ComputerInfo Implements IControlCenter.GetComputer
        Dim r = Row("SELECT ComputerID, ClientID, LocationID, Name, OS FROM computers WHERE ComputerID = @id", computerId)
        If r Is Nothing Then Return Nothing
        Return New ComputerInfo With {.ComputerID = r("ComputerID"), .ClientID = r("ClientID"), .LocationID = r("LocationID"), .Name = r("Name").ToString(), .OS = r("OS").ToString()}
    End Function

    Public Function GetClient(clientId As Integer) As ClientInfo Implements IControlCenter.GetClient
        Dim r = Row("SELECT ClientID, Name FROM clients WHERE ClientID = @id", clientId)
        Return If(r Is Nothing, Nothing, New ClientInfo With {.ClientID = r("ClientID"), .Name = r("Name").ToString()})
    End Function

    Public Function GetLocation(locationId As Integer) As LocationInfo Implements IControlCenter.GetLocation
        Dim r = Row("SELECT LocationID, ClientID FROM locations WHERE LocationID = @id", locationId)
        Return If(r Is Nothing, Nothing, New LocationInfo With {.LocationID = r("LocationID"), .ClientID = r("ClientID")})
    End Function

    ''' <summary>User 0 is the user signed in to the console (the UserID setting).</summary>
    Public Function GetUser(userId As Integer) As UserInfo Implements IControlCenter.GetUser
        Dim r = Row("SELECT UserID, Name FROM users WHERE UserID = @id", If(userId = 0, Me.UserID, userId))
        Return If(r Is Nothing, Nothing, New UserInfo With {.ID = r("UserID"), .Name = r("Name").ToString()})
    End Function

    ''' <summary>Queues a command for a computer's agent (status 0 = pending) and returns its CmdID.</summary>
    Public Function SendCommand(computerId As Integer, command As Integer, parameters As String) As Integer Implements IControlCenter.SendCommand
        Dim q As New ParameterizedQuery3 With {.Query = "INSERT INTO commands (ComputerID, Command, Parameters, Status, FastTalk, DateUpdated) VALUES (@ComputerID, @Command, @Parameters, 0, 0, NOW())",
            .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@ComputerID", computerId), New QueryParameter("@Command", command), New QueryParameter("@Parameters", parameters)}}
        ParameterizedNonQuery(q)
        Return q.LastInsertedId
    End Function

    ''' <summary>The output the agent wrote back for a command; empty while it has none.</summary>
    Public Function GetCommandOutput(commandId As Integer) As String Implements IControlCenter.GetCommandOutput
        Dim r = Row("SELECT c.Output, c.Command, c.ComputerID, c.Parameters, p.Name FROM commands c LEFT JOIN computers p ON p.ComputerID = c.ComputerID WHERE c.CmdID = @id", commandId)
        If r Is Nothing Then Return ""
        Dim cc = ControlCommands.FirstOrDefault(Function(x) x.CommandNumber = CInt(r("Command")))
        If cc Is Nothing Then Return r("Output").ToString()
        Return cc.ProcessCommand(r("Output").ToString(), commandId, CInt(r("ComputerID")), r("Parameters").ToString(), "", "", r("Name").ToString(), Nothing)
    End Function

    Public ReadOnly Property Command As HostCommand Implements IControlCenter.Command
    Public ReadOnly Property FastTalk As FastTalkMode Implements IControlCenter.FastTalk

    Public Sub OpenClientScreen(clientId As Integer, tabName As String) Implements IControlCenter6.OpenClientScreen
        Console?.OpenScreen(ScreenKind.Client, clientId, tabName)
    End Sub

    Public Sub OpenLocationScreen(locationId As Integer, tabName As String) Implements IControlCenter6.OpenLocationScreen
        Console?.OpenScreen(ScreenKind.Location, locationId, tabName)
    End Sub

    Public Sub OpenComputerScreen(computerId As Integer, tabName As String) Implements IControlCenter6.OpenComputerScreen
        Console?.OpenScreen(ScreenKind.Computer, computerId, tabName)
    End Sub
End Class
