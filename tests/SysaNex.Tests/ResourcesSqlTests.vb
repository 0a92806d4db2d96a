Imports System.Data
Imports System.IO
Imports ControlCenter
Imports LabTech.Interfaces

' Builds database labtech_test from stubs/db (host schema and seed), then runs iPermissions.Initialize on it once.
Public Class ResourcesSqlFixture
    ''' <summary>
    ''' Connection to the rebuilt labtech_test database. xUnit creates one fixture for the whole
    ''' class, so rows that one test writes are still there for the others, and xUnit does not fix
    ''' the order the tests run in.
    ''' </summary>
    Public ReadOnly Host As Host
    Public ReadOnly Permissions As New iPermissions()

    ''' <summary>
    ''' CallerFilePath fills f at compile time with the path of this source file, so stubs/db is
    ''' found next to the sources rather than next to the build output.
    ''' </summary>
    Private Shared Function ThisFile(<Runtime.CompilerServices.CallerFilePath> Optional f As String = Nothing) As String
        Return f
    End Function

    Public Sub New()
        Dim cs = ControlCenter.Host.Settings().ConnectionStrings.ConnectionStrings("labtech").ConnectionString
        Dim db = Path.Combine(Path.GetDirectoryName(ThisFile()), "../../stubs/db")
        ' A short-lived Host on the original database drops and recreates labtech_test, so each
        ' fixture starts from an empty database and not from an earlier run's leftovers.
        Call New Host(cs, 1).ParameterizedNonQuery(New ParameterizedQuery With {.Query = "DROP DATABASE IF EXISTS labtech_test; CREATE DATABASE labtech_test"})
        ' Pointing at the test database works only if the connection string holds the literal text
        ' "Database=labtech;" with that case and the trailing semicolon.
        Host = New Host(cs.Replace("Database=labtech;", "Database=labtech_test;"), 1)
        ' The sort key maps any file ending in schema.sql to "" and every other file to its full
        ' path, so the schema loads before the seed files. For example, seed.sql and schema.sql
        ' load as schema.sql, then seed.sql.
        For Each f In Directory.GetFiles(db, "*.sql").OrderBy(Function(x) If(x.EndsWith("schema.sql"), "", x))
            ' Each file goes to the server as one query, so the multi-statement text of a file
            ' must be accepted in a single call.
            Host.ParameterizedNonQuery(New ParameterizedQuery With {.Query = File.ReadAllText(f)})
        Next
        ' Initialize runs once here, and the first test later runs it a second time to check that
        ' it changes nothing.
        Permissions.Initialize(Host)
    End Sub
End Class

Public Class ResourcesSqlTests
    Implements IClassFixture(Of ResourcesSqlFixture)
    Private ReadOnly db As ResourcesSqlFixture

    Public Sub New(fixture As ResourcesSqlFixture)
        db = fixture
    End Sub

    ''' <summary>
    ''' Only the first result table is returned. An empty ParamArray becomes an empty parameter
    ''' list.
    ''' </summary>
    Private Function Rows(sql As String, ParamArray p As IQueryParameter()) As DataRowCollection
        Return db.Host.ParameterizedQuery(New ParameterizedQuery With {.Query = sql, .Parameters = p.ToList()}).Tables(0).Rows
    End Function

    Private Sub Exec(sql As String, Optional p As List(Of IQueryParameter) = Nothing)
        db.Host.ParameterizedNonQuery(New ParameterizedQuery With {.Query = sql, .Parameters = p})
    End Sub

    ''' <summary>
    ''' The text comes from the embedded resource "SysaNex." &amp; name in the assembly that holds
    ''' iPermissions. A missing name gives Nothing from GetManifestResourceStream, and the
    ''' StreamReader constructor then throws.
    ''' </summary>
    Private Function Resource(name As String) As String
        Using r As New StreamReader(GetType(iPermissions).Assembly.GetManifestResourceStream("SysaNex." & name))
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' One string holding column definitions, index columns, an MD5 of each routine body, and the
    ''' row counts of six seeded tables, sorted by ORDER BY 1 and joined with "|". Two equal
    ''' snapshots mean none of these changed. CONCAT_WS skips NULLs, so a NULL COLUMN_DEFAULT simply
    ''' drops out of its entry.
    ''' </summary>
    Private Function Snapshot() As String
        Return String.Join("|", Rows("SELECT CONCAT_WS(',', TABLE_NAME, COLUMN_NAME, COLUMN_TYPE, IS_NULLABLE, COLUMN_DEFAULT, ORDINAL_POSITION) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'labtech_test' " &
            "UNION ALL SELECT CONCAT_WS(',', TABLE_NAME, INDEX_NAME, COLUMN_NAME) FROM INFORMATION_SCHEMA.STATISTICS WHERE TABLE_SCHEMA = 'labtech_test' " &
            "UNION ALL SELECT CONCAT_WS(',', ROUTINE_NAME, MD5(ROUTINE_DEFINITION)) FROM INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_SCHEMA = 'labtech_test' " &
            "UNION ALL SELECT CONCAT_WS(',', (SELECT COUNT(*) FROM agents), (SELECT COUNT(*) FROM alerttemplate), (SELECT COUNT(*) FROM lt_scripts), (SELECT COUNT(*) FROM scriptfolders), (SELECT COUNT(*) FROM infocategory), (SELECT COUNT(*) FROM plugin_ixrotix_gz_protocols)) ORDER BY 1").
            Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Function

    <Fact>
    Public Sub Initialize_CreatesEveryPluginTableAndFunction_AndASecondRunChangesNothing()
        ' Each key of the full permission set for user 1 is taken as a table name that must exist.
        For Each t As String In db.Permissions.GetPermissionSet(1, True, "").Keys
            Assert.Equal(1, Rows("SHOW TABLES LIKE @t", New QueryParameter("@t", t)).Count)
        Next
        ' The underscores are escaped so that LIKE matches them literally rather than as
        ' single-character wildcards, and exactly 14 such functions must exist.
        Assert.Equal(14, Rows("SHOW FUNCTION STATUS WHERE Db = 'labtech_test' AND Name LIKE 'f\_plugin\_ixrotix\_gz\_%'").Count)
        Assert.Equal(2, Rows("SHOW COLUMNS FROM plugin_ixrotix_gz_computers_gzdetails WHERE Field IN ('patchManagement', 'integrityMonitoring')").Count)
        Dim before = Snapshot()
        db.Permissions.Initialize(db.Host)
        Assert.Equal(before, Snapshot())
    End Sub

    <Fact>
    Public Sub AntiexploitHistory_ListsARowWrittenInTheCallbackInsertShape_WithItsAlertText()
        Dim p As New List(Of IQueryParameter) From {New QueryParameter("@companyId", "c-1"), New QueryParameter("@computerId", "3"), New QueryParameter("@endpointId", "ep-3"),
            New QueryParameter("@action", "kill"), New QueryParameter("@threatName", "Exploit.Test"), New QueryParameter("@timestamp", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))}
        ' Column names come from the parameter names with the leading @ removed, so "@companyId"
        ' becomes `companyId`. The VALUES list below uses the same list in the same order, which
        ' keeps columns and values aligned.
        Dim cols = String.Join(", ", p.Select(Function(x) "`" & x.Name.Remove(0, 1) & "`"))
        Exec($"INSERT INTO `plugin_ixrotix_gz_history_ae` ({cols}) VALUES ({String.Join(", ", p.Select(Function(x) x.Name))})", p)
        ' The filter and ordering are appended to the resource text, so that text must end inside
        ' an open WHERE clause. Single() fails unless exactly one history row exists for computer
        ' 3.
        Dim row = Rows(Resource("antiexploitHistory.sql") & " AND c.`ComputerID` = @ComputerID ORDER BY `timestamp` DESC",
                       New QueryParameter("@UserName", "admin"), New QueryParameter("@ComputerID", "3"), New QueryParameter("@ClientID", "1")).Cast(Of DataRow).Single()
        Assert.Equal(("NW-MACBOOK", "Northwind Dental", "Branch Clinic", "Exploit.Test"), (CStr(row("computer")), CStr(row("client")), CStr(row("location")), CStr(row("threatName"))))
        ' The alert function is called with the row's id and must render the stored action "kill"
        ' as "Kill" under the threat name.
        Assert.Contains("Threat Name: Exploit.Test" & vbCrLf & "Action: Kill", CStr(Database.getSQLValue(db.Host, "SELECT f_plugin_ixrotix_gz_alert_ae(@id)", New List(Of IQueryParameter) From {New QueryParameter("@id", row("id"))})))
    End Sub

    <Fact>
    Public Sub InstallCheck_SelectsADueComputer_NotAnExcludedOrRecentlyTriedOne()
        ' All computers are made current, clients 1 and 2 get mappings and deployment rules,
        ' computer 4 is excluded, and computer 2 gets command 1070 with status 4, last updated 30
        ' minutes ago.
        Exec("UPDATE computers SET LastContact = NOW(); " &
            "REPLACE INTO plugin_ixrotix_gz_clientmapping VALUES (1, 'cust-1', 1, NULL, NOW()), (2, 'cust-2', 1, NULL, NOW()); " &
            "REPLACE INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, Workstations, Servers, MacOS, Linux) VALUES (1, 1, 1, 1, 0, 0), (2, 3, 1, 0, 0, 1); " &
            "REPLACE INTO plugin_ixrotix_gz_computers (computerId, excludeInstall) VALUES (4, 1); DELETE FROM commands; " &
            "INSERT INTO commands (ComputerID, Command, Status, DateUpdated) VALUES (2, 1070, 4, NOW() - INTERVAL 30 MINUTE)")
        ' With @deployRetry at 60 and the command 30 minutes old, computer 2 is expected to be
        ' left out as recently tried.
        Dim due = Rows(Resource("InstallCheck.sql"), New QueryParameter("@CmdID", 1070), New QueryParameter("@deployRetry", 60)).Cast(Of DataRow).Select(Function(r) CInt(r("ComputerID")))
        ' Sorting the IDs before comparing makes the query's row order irrelevant.
        Assert.Equal({1, 5}, due.OrderBy(Function(x) x).ToArray())
    End Sub

    <Fact>
    Public Sub InUnifiedMode_InstallCheckAndDetection_PickTheComputersOfAClientWithDeploymentRows()
        ' Mappings, exclusions and commands are cleared. Only client 2 gets deployment rows, and
        ' the two settings switch on unified mode.
        Exec("UPDATE computers SET LastContact = NOW(); DELETE FROM plugin_ixrotix_gz_clientmapping; DELETE FROM plugin_ixrotix_gz_computers; DELETE FROM commands; " &
            "DELETE FROM plugin_ixrotix_gz_deployment; INSERT INTO plugin_ixrotix_gz_deployment (ClientID, LocationID, Workstations) VALUES (2, 0, 0), (2, 3, 1); " &
            "REPLACE INTO plugin_ixrotix_gz_settings (name, value) VALUES ('UseRmmIntegration', '1'), ('RmmUnificationRegistrationStatus', '1')")
        ' The first column of each result row is read as a computer ID.
        Dim picked = Function(sql As String) Rows(Resource(sql), New QueryParameter("@CmdID", 1070), New QueryParameter("@deployRetry", 60)).Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray()
        Assert.Equal({4}, picked("InstallCheck.sql"))
        Assert.Equal({5}, picked("DetectInstallLinux.sql"))
        Assert.Empty(picked("DetectInstallMacOS.sql")) ' client 1 has no deployment rows
        ' Removing UseRmmIntegration alone leaves InstallCheck with no rows, which shows that this
        ' setting gates the unified path.
        Exec("DELETE FROM plugin_ixrotix_gz_settings WHERE name = 'UseRmmIntegration'")
        Assert.Empty(picked("InstallCheck.sql"))
    End Sub
End Class
