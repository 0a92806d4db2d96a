' Creates and upgrades the plugin's tables, stored functions, monitors, script folders, scripts
' and ticket categories, and provides the query helpers these routines use. The helpers run
' parameterized statements through the host's database interfaces and return row counts, single
' values, DataSets or mapped objects. Each Build routine checks first and acts second: it asks
' whether a table, column, key, monitor or folder exists and only then creates or alters it, so
' repeated runs leave a current database largely as it was. Failures are mostly logged through
' LogEvent rather than thrown. BuildInternalMonitors writes conditions that read
' plugin_ixrotix_gz_alerts and call the stored functions BuildDatabaseTables installs.
Imports System.IO
Imports LabTech.Interfaces

''' <summary>
''' Everything here is a module member, so it is called without an instance. No module-level fields
''' exist, so nothing carries state from one call to the next. Each routine receives the host
''' interface it queries through as an argument.
''' </summary>
Module Database

    ''' <summary>
    ''' Returns how many rows SHOW COLUMNS yields for the column name: 0 when the column is missing,
    ''' normally 1 when it exists, and -1 when the query throws. The name is used as a LIKE pattern,
    ''' so % or _ inside it act as wildcards and can match several columns. No return type is
    ''' declared, so the result is an Object holding an Integer. Callers test it with = 0, so a -1
    ''' from a failed query skips their ALTER step instead of repeating it.
    ''' </summary>
    Public Function DBColumnExists(ByVal DBHost As IDatabaseAgent, ByVal tableName As String, ByVal columnName As String)
        Try
            ' A table name cannot be a bound parameter in SHOW COLUMNS, so it is formatted into
            ' the text inside backticks. Each backtick in the name is doubled so the name stays a
            ' single quoted identifier: a`b becomes `a``b`. The column name, which can be bound,
            ' goes in as @ColumnName.
            Dim sql As String = String.Format("SHOW COLUMNS FROM `{0}` LIKE @ColumnName", tableName.Replace("`", "``"))
            Dim pQueryMulti As New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@ColumnName", columnName)}}
            ' Counting rows instead of reading a cell means an absent column gives 0 rather than
            ' an index error. Only a failure of the query itself reaches the Catch below.
            Return DBHost.ParameterizedQuery(pQueryMulti).Tables(0).Rows.Count
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

            ' Return a Columns count of -1 to denote the query failed on an unexpected error
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Reports whether the table has a primary key made of exactly one column. SHOW INDEX returns
    ''' one row per column of an index, so a two-column key such as (ClientID, LocationID) gives 2
    ''' rows and False, the same result as having no key at all. Any exception is logged and also
    ''' yields False. The callers in BuildDatabaseTables treat False as a missing key and rebuild
    ''' it.
    ''' </summary>
    Public Function DBTablePKExists(ByVal DBHost As IDatabaseAgent, ByVal tableName As String) As Boolean
        Try
            ' MySQL always names a table's primary key PRIMARY, so that filter is a fixed literal
            ' and needs no parameter. The table name is escaped by doubling backticks, as in
            ' DBColumnExists.
            Dim sql As String = String.Format("SHOW INDEX FROM `{0}` WHERE Key_name = 'PRIMARY'", tableName.Replace("`", "``"))
            Dim pQueryMulti As New ParameterizedQuery With {.Query = sql}
            If DBHost.ParameterizedQuery(pQueryMulti).Tables(0).Rows.Count.Equals(1) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads DATA_TYPE for one column from INFORMATION_SCHEMA, limited to the schema named in the
    ''' query, so a table in any other schema is never found. When no row matches, Rows(0) throws,
    ''' the Catch logs the error and the Object result is -1. Otherwise the result is the type name
    ''' as the server reports it, for example varchar or int. Table and column names are bound as
    ''' parameters here because INFORMATION_SCHEMA is queried as ordinary data.
    ''' </summary>
    Public Function DBColumnDataType(ByVal DBHost As IDatabaseAgent, ByVal tableName As String, ByVal columnName As String)
        Try
            Dim sql As String = "SELECT DATA_TYPE FROM INFORMATION_SCHEMA.Columns WHERE TABLE_SCHEMA = 'labtech' AND TABLE_NAME = @TableName AND COLUMN_NAME = @ColumnName"
            Dim pQueryMulti As New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@TableName", tableName), New QueryParameter("@ColumnName", columnName)}}
            Return DBHost.ParameterizedQuery(pQueryMulti).Tables(0).Rows(0)(0)
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

            ' Return -1 to denote the query failed on an unexpected error
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Performs the same lookup as DBColumnDataType but returns CHARACTER_MAXIMUM_LENGTH, the
    ''' declared length of a character column, such as 50 for VARCHAR(50). A missing column or a
    ''' failed query gives -1 through the Catch. A column without a character length yields DBNull,
    ''' which is returned unchanged. BuildDatabaseTables passes the result through CInt and compares
    ''' it with 255 to decide whether to widen a column.
    ''' </summary>
    Public Function DBColumnCharacterMaximumLength(ByVal DBHost As IDatabaseAgent, ByVal tableName As String, ByVal columnName As String)
        Try
            Dim sql As String = "SELECT CHARACTER_MAXIMUM_LENGTH FROM INFORMATION_SCHEMA.Columns WHERE TABLE_SCHEMA = 'labtech' AND TABLE_NAME = @TableName AND COLUMN_NAME = @ColumnName"
            Dim pQueryMulti As New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@TableName", tableName), New QueryParameter("@ColumnName", columnName)}}
            Return DBHost.ParameterizedQuery(pQueryMulti).Tables(0).Rows(0)(0)
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

            ' Return -1 to denote the query failed on an unexpected error
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs a SELECT and returns the host's DataSet. Host is converted to IDatabaseAccess at run
    ''' time, so the object passed in must also implement that interface. The parameters are copied
    ''' into a new list, so later changes to the caller's list do not reach this query, although the
    ''' parameter objects themselves are shared. With no parameters, the query's Parameters property
    ''' keeps whatever ParameterizedQuery3 was constructed with.
    ''' </summary>
    Public Function GetSQLDataSet(Host As IControlCenter, SQL As String, Optional QueryParameters As List(Of IQueryParameter) = Nothing _
                            ) As DataSet
        Dim qh As IDatabaseAccess = Host
        Dim q = New ParameterizedQuery3
        If QueryParameters IsNot Nothing Then
            q.Parameters = New List(Of IQueryParameter)(QueryParameters)
        End If
        q.Query = SQL
        ' The DataSet is returned as is and may hold more than one table. GetSQLData reads only
        ' Tables(0).
        Return qh.ParameterizedQuery(q)
    End Function

    ''' <summary>
    ''' Call a Query to the database and allow you to fully customize the return type
    ''' </summary>
    ''' <typeparam name="T">The type you want to the query to return.  The model you are returnigng must match the Query Projection 1:1, 
    ''' that is, only properties matching the ProjectXXX() statements can be included in the model, though not all properties need have a matching projection
    ''' </typeparam>
    ''' <param name="Host"></param>
    ''' <param name="SQL"></param>
    ''' <param name="QueryParameters"></param>
    ''' <returns></returns>
    Public Function GetSQLData(Of T As New)(Host As IControlCenter, SQL As String, Optional QueryParameters As List(Of IQueryParameter) = Nothing _
                            ) As List(Of T)
        ' Maps each row of the first result table onto a new T, matching public property names to
        ' column names through reflection. The query runs through GetSQLDataSet, T's properties
        ' are read once, and then for each row an instance is created and each property is set
        ' from the column of the same name. An empty result or a Nothing DataSet returns an empty
        ' list, never Nothing. A property with no matching column stays at its default, because
        ' the DataRow indexer throws ArgumentException for an unknown column and that exception is
        ' caught below.
        Dim _dsData = GetSQLDataSet(Host, SQL, QueryParameters)
        ' An instance is created only to read its runtime type. The New constraint on T makes this
        ' possible for any T, and GetType on a fresh T gives T's own public properties.
        Dim t_type As T = New T
        Dim _props = t_type.GetType.GetProperties
        Dim ret As New List(Of T)
        ' Tables(0) is read without a check, so the query must produce at least one result table.
        ' The row-count test then turns an empty result into an empty list.
        If _dsData IsNot Nothing AndAlso _dsData.Tables(0).Rows.Count > 0 Then
            For Each row As DataRow In _dsData.Tables(0).Rows

                Dim m = New T
                For Each p In _props

                    Try
                        ' Guid.NewGuid.GetType is the Guid type. Guid properties are filled by
                        ' parsing the cell's text, so a column holding a GUID as a string still
                        ' fills a Guid property. A NULL cell becomes an empty string, which New
                        ' Guid rejects with FormatException. That exception is not one of the
                        ' types caught below, so it leaves the method.
                        If p.PropertyType Is Guid.NewGuid.GetType Then
                            p.SetValue(m, New Guid(row(p.Name).ToString()))
                        Else
                            ' All other types are set from the raw cell value with no conversion,
                            ' so the column's .NET type must be assignable to the property. A
                            ' DBNull cell or a mismatched type makes SetValue throw
                            ' ArgumentException, which leaves that property at its default while
                            ' the rest of the row continues.
                            p.SetValue(m, row(p.Name))
                        End If

                    Catch ea As ArgumentException
                        'Types don't match
                    Catch ei As InvalidCastException
                        ' An InvalidCastException, unlike the ArgumentException case, stops the
                        ' whole mapping. It is rethrown as InvalidDataModelDefinitionException, so
                        ' the caller receives no partial list.
                        Throw New InvalidDataModelDefinitionException("Properties of type T must exactly match, by name AND type, with the sql fields projected in the query")
                    End Try
                Next
                ' Each instance is added after all of its properties have been tried. A row
                ' therefore always yields one element, even when some properties kept their
                ' defaults, and the list keeps the DataTable's row order.
                ret.Add(m)
            Next
        End If

        Return ret
    End Function


    ''' <summary>
    ''' Retrive a single value from the database
    ''' </summary>
    ''' <param name="Host"></param>
    ''' <param name="SQL"></param>
    ''' <param name="QueryParameters"></param>
    ''' <returns></returns>
    Public Function getSQLValue(Host As IControlCenter, SQL As String, Optional QueryParameters As List(Of IQueryParameter) = Nothing) As Object
        ' Sends the query through the host's scalar call and returns its Object result unchanged.
        ' Callers in this module compare the result with Nothing to tell a missing setting from a
        ' stored one, and they do their own conversions. Host is converted to IDatabaseAccess at
        ' run time. Unlike setSQLValue there is no Try here, so a failing query throws to the
        ' caller. Inside BuildDatabaseTables, that throw lands in the outer Catch and ends the
        ' build.
        Dim qh As IDatabaseAccess = Host
        Dim q = New ParameterizedQuery3
        If QueryParameters IsNot Nothing Then
            q.Parameters = New List(Of IQueryParameter)(QueryParameters)
        End If
        q.Query = SQL
        Return qh.ParameterizedScalarQuery(q)
    End Function


    ''' <summary>
    ''' Execute a SQL Statement against the database
    ''' </summary>
    ''' <param name="Host"></param>
    ''' <param name="SQL"></param>
    ''' <param name="QueryParameters"></param>
    ''' <returns></returns>
    Public Function setSQLValue(Host As IControlCenter, SQL As String, Optional QueryParameters As List(Of IQueryParameter) = Nothing) As Object
        ' Executes a statement that returns no rows. It returns True when the host call completes
        ' and False when it throws, and the exception is logged rather than rethrown. Because of
        ' that, the Build routines can send a sequence of upgrade statements in which one failure
        ' does not stop the next. The declared type is Object, but only True or False comes back,
        ' and calls in this module ignore it. It builds a ParameterizedQuery, not the
        ' ParameterizedQuery3 used by the two reading helpers.
        Try
            Dim qh As IDatabaseAccess = Host
            Dim q = New ParameterizedQuery
            If QueryParameters IsNot Nothing Then
                q.Parameters = New List(Of IQueryParameter)(QueryParameters)
            End If
            q.Query = SQL
            qh.ParameterizedNonQuery(q)
            Return True
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reports whether the table has an index with the given name covering exactly one column. SHOW
    ''' KEYS returns one row per indexed column, so a key over two columns gives 2 rows and False.
    ''' The table name is escaped with doubled backticks, and the key name is bound as a parameter
    ''' in the WHERE clause. BuildDatabaseTables uses this for the history_atc upgrade, where False
    ''' triggers a rebuild of the id column and its indexes.
    ''' </summary>
    Public Function DBKeyExists(ByVal DBHost As IDatabaseAgent, ByVal tableName As String, ByVal keyName As String) As Boolean
        Try
            Dim sql As String = String.Format("SHOW KEYS FROM `{0}` WHERE `key_name` = @KeyName", tableName.Replace("`", "``"))
            Dim pQueryMulti As New ParameterizedQuery With {.Query = sql, .Parameters = New List(Of IQueryParameter) From {New QueryParameter("@KeyName", keyName)}}
            If DBHost.ParameterizedQuery(pQueryMulti).Tables(0).Rows.Count.Equals(1) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

            ' Return True to prevent any updates to the Primary Key
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Creates each plugin table when it is missing and upgrades existing tables in place, then
    ''' recreates the stored functions. Tables are handled in a fixed order: the gzdetails and
    ''' history_malware conversions read plugin_ixrotix_gz_computers, which is brought up to date
    ''' before them.
    ''' </summary>
    Public Sub BuildDatabaseTables(ByVal DBHost As IDatabaseAgent)

        ' Everything below runs inside one Try. Steps sent through setSQLValue log their own
        ' failures, and the build continues past them. The SHOW TABLES checks, the CREATE calls
        ' made directly on DBHost, the getSQLValue reads and the resource loads instead throw to
        ' the Catch at the end. That Catch logs the message and skips every later table and every
        ' stored function. The next run repeats all the checks, so anything skipped this way is
        ' picked up then.
        Try
            Dim tquery As String = Nothing
            Dim uQuery As String = Nothing
            Dim cQuery As String = Nothing
            Dim dQuery As String = Nothing
            Dim tName As String = Nothing

            ' One query object serves every SHOW TABLES check and every direct CREATE. Only its
            ' Query text changes, and it never carries parameters, so any values in those
            ' statements are literal SQL text.
            Dim p As New ParameterizedQuery

            tName = "plugin_ixrotix_gz_settings"
            ' String.Format receives an already concatenated string with no placeholders, so it
            ' returns the string unchanged. SHOW TABLES LIKE returns matching table names as its
            ' only column. Each _ in the pattern matches any single character, so the equality
            ' test with tName decides whether the table exists, not merely whether a row came
            ' back. Any other result runs the CREATE branch.
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' The unique index on name is what makes the REPLACE INTO statements below work as
                ' an upsert. A REPLACE with a name that already exists deletes that row and
                ' inserts the new one, so each setting keeps a single row. Without that index,
                ' every run would add another copy of each setting.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_settings` (`name` VARCHAR(200) NULL DEFAULT NULL, `value` TEXT NULL, UNIQUE INDEX `unique_name` (`name`)) COLLATE='latin1_swedish_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing

                ' DBAGENT receives the executing assembly's version, formatted by Version.ToString
                ' as major.minor.build.revision. The row is written only in the branch that
                ' creates the settings table, so upgrades leave the stored value as it is.
                Dim query_params1 As New List(Of IQueryParameter) From {New QueryParameter("@DBAVersion", System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())}
                ' Here and throughout this routine, DBHost is typed as IDatabaseAgent but is
                ' passed where the helpers expect IControlCenter, which they then convert to
                ' IDatabaseAccess. Each conversion happens at run time, so the host object must
                ' implement all three interfaces for these calls to run.
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('DBAGENT', @DBAVersion)", query_params1)
            End If

            ' Each default below is written only when its setting row is missing, so a value
            ' already stored, including one edited later, survives every run. A Nothing result
            ' counts as absent. The defaults are bound as parameters, so their text needs no SQL
            ' quoting.
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'CWStubUrl'", Nothing) Is Nothing Then
                Dim query_params2 As New List(Of IQueryParameter) From {New QueryParameter("@CWStubUrl", "https://cwautomate-api.rmm.example")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('CWStubUrl', @CWStubUrl)", query_params2)
            End If
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'CWManageStubUrl'", Nothing) Is Nothing Then
                Dim query_params3 As New List(Of IQueryParameter) From {New QueryParameter("@CWManageStubUrl", "https://cwpsa.rmm.example")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('CWManageStubUrl', @CWManageStubUrl)", query_params3)
            End If
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'AuthServiceUrl'", Nothing) Is Nothing Then
                Dim query_params4 As New List(Of IQueryParameter) From {New QueryParameter("@AuthServiceUrl", "https://authorization-service.rmm.example")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('AuthServiceUrl', @AuthServiceUrl)", query_params4)
            End If
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'AuthServiceTenant'", Nothing) Is Nothing Then
                Dim query_params5 As New List(Of IQueryParameter) From {New QueryParameter("@AuthServiceTenant", "<AUTH_SERVICE_TENANT>")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('AuthServiceTenant', @AuthServiceTenant)", query_params5)
            End If
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'AuthServiceEndpointOpsTenant'", Nothing) Is Nothing Then
                Dim query_params6 As New List(Of IQueryParameter) From {New QueryParameter("@AuthServiceEndpointOpsTenant", "<AUTH_SERVICE_ENDPOINT_OPS_TENANT>")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('AuthServiceEndpointOpsTenant', @AuthServiceEndpointOpsTenant)", query_params6)
            End If
            If getSQLValue(DBHost, "SELECT `value` FROM `plugin_ixrotix_gz_settings` where `name`= 'EpsRmmDownloadUrl'", Nothing) Is Nothing Then
                Dim query_params7 As New List(Of IQueryParameter) From {New QueryParameter("@EpsRmmDownloadUrl", "")}
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES('EpsRmmDownloadUrl', @EpsRmmDownloadUrl)", query_params7)
            End If

            ' Unlike the defaults above, these two flags are rewritten with 1 on every run. Any
            ' other value stored for them is replaced each time the build executes.
            setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('UseRmmIntegration', 1)", Nothing)

            setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings`(`name`, `value`) VALUES ('UseEndpointManagement', 1)", Nothing)

            ' METADATA TABLE RELATED TASKS *********************************************************************************************************************************

            tName = "plugin_ixrotix_gz_push_security"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' tokenId is an AUTO_INCREMENT primary key. token has its own non-unique index, so
                ' several rows may share a token value. The column comment marks dateCreated as
                ' holding UTC times.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_push_security` (`tokenId` INT(11) NOT NULL AUTO_INCREMENT, `key` VARCHAR(255) NOT NULL, `token` VARCHAR(255) NOT NULL, `dateCreated` DATETIME NOT NULL COMMENT 'UTC', PRIMARY KEY (`tokenId`) USING BTREE, INDEX `token` (`token`) USING BTREE ) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            Else
                ' For an existing table, key and token are widened to VARCHAR(255) when their
                ' declared length is below 255, and a column already at 255 is left alone. A
                ' missing column gives -1 from DBColumnCharacterMaximumLength, which is also below
                ' 255. In that case the CHANGE COLUMN is attempted and its failure is logged by
                ' setSQLValue.
                If CInt(DBColumnCharacterMaximumLength(DBHost, tName, "token")) < 255 Then
                    ' CHANGE COLUMN repeats the full definition, including NOT NULL, collation and
                    ' position, because MySQL replaces the whole column definition. Any clause
                    ' left out would be reset to its default.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_push_security` CHANGE COLUMN `token` `token` VARCHAR(255) NOT NULL COLLATE 'utf8_general_ci' AFTER `key`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                If CInt(DBColumnCharacterMaximumLength(DBHost, tName, "key")) < 255 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_push_security` CHANGE COLUMN `key` `key` VARCHAR(255) NOT NULL COLLATE 'utf8_general_ci' AFTER `tokenId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
            End If

            tName = "plugin_ixrotix_gz_alerts"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' eventtype is the primary key, so each event type holds exactly one value. The
                ' INSERT IGNORE used for existing tables depends on this key to skip rows already
                ' present.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_alerts` (`eventtype` VARCHAR(50) NOT NULL, `value` INT(11) NOT NULL DEFAULT '0', PRIMARY KEY (`eventtype`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                ' The seed values are bit sets read by the monitor conditions in
                ' BuildInternalMonitors. 3 has both bit 1 and bit 2 set (3 & 1 = 1, 3 & 2 = 2),
                ' while 1 has only bit 1. A plain INSERT is enough here because the table was just
                ' created empty.
                Dim _q = "INSERT INTO `plugin_ixrotix_gz_alerts` (`eventtype`, `value`) VALUES ('AE', 3), ('APH', 1), ('ATC', 3), ('AV', 3), ('NAD', 3), ('RW', 1), ('UC', 1), ('HD', 3), ('EDR', 3), ('FW',1), ('SA', 3)"
                setSQLValue(DBHost, _q, Nothing)
                _q = Nothing
                uQuery = Nothing
            Else
                ' For an existing table, INSERT IGNORE adds only the event types not yet present.
                ' Rows whose eventtype already exists are skipped because of the primary key, so
                ' values changed after seeding are kept. For example, an existing AV row set to 1
                ' stays 1, while a missing FW row is added with 1.
                Dim _q = "INSERT IGNORE INTO `plugin_ixrotix_gz_alerts` (`eventtype`, `value`) VALUES ('AE', 3), ('APH', 1), ('ATC', 3), ('AV', 3), ('NAD', 3), ('RW', 1), ('UC', 1), ('HD', 3), ('EDR', 3), ('FW',1), ('SA', 3)"
                setSQLValue(DBHost, _q, Nothing)
            End If

            tName = "plugin_ixrotix_gz_category_mapping"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' The CREATE statement for this table comes from an embedded resource, and the
                ' manifest name must match exactly. If it does not, GetManifestResourceStream
                ' returns Nothing, the StreamReader constructor throws, and the outer Catch ends
                ' the build. The Using block closes the stream before the statement runs.
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_category_mapping.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            Else
                'add new column
                If DBColumnExists(DBHost, tName, "ScoreThreshold") = 0 Then
                    ' ScoreThreshold is added AFTER categoryId, and MySQL requires that anchor
                    ' column to exist. The table built from the embedded script therefore has to
                    ' contain categoryId for this upgrade to succeed.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_category_mapping` ADD COLUMN `ScoreThreshold` INT NULL DEFAULT NULL AFTER `categoryId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
            End If

            tName = "plugin_ixrotix_gz_clientmapping"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' ClientID is the primary key, so each client has at most one mapping row.
                ' LastUpdated is NOT NULL with no default, so every insert into this table must
                ' supply it.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_clientmapping` (`ClientID` INT(11) NOT NULL, `GZCustomerID` VARCHAR(50) NOT NULL, `createGroups` INT(1) NOT NULL, `PackageSettings` TEXT NULL DEFAULT NULL, `LastUpdated` DATETIME NOT NULL, PRIMARY KEY (`ClientID`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            Else
                'add new column 
                If DBColumnExists(DBHost, tName, "PackageSettings") = 0 Then
                    ' The column is added as nullable TEXT with a NULL default. Existing mapping
                    ' rows receive NULL and need no value for it.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_clientmapping` ADD COLUMN `PackageSettings` TEXT NULL DEFAULT NULL AFTER `createGroups`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
            End If

            tName = "plugin_ixrotix_gz_packages"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' This table is only created, never altered, so an existing table is left exactly
                ' as it is. companyId has its own index alongside the packageid primary key.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_packages` (`packageid` VARCHAR(50) NOT NULL, `companyId` VARCHAR(50) NULL DEFAULT NULL, `name` VARCHAR(250) NULL DEFAULT NULL,	`type` INT(1) NULL DEFAULT NULL,	PRIMARY KEY (`packageid`),	INDEX `companyId` (`companyId`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_deployment"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' The primary key is the pair (ClientID, LocationID), giving one row per location.
                ' The four platform counts default to 0 and lastUpdated has a fixed default, so a
                ' new row needs only the two ids.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_deployment` (`ClientID` INT(11) NOT NULL, `LocationID` INT(11) NOT NULL, `Workstations` INT(11) NOT NULL DEFAULT '0', `Servers` INT(11) NOT NULL DEFAULT '0', `MacOS` INT(11) NOT NULL DEFAULT '0', `Linux` INT(11) NOT NULL DEFAULT '0', `PackageID` VARCHAR(50) NULL DEFAULT NULL, `lastUpdated` DATETIME NOT NULL DEFAULT '1970-01-01 00:00:00', PRIMARY KEY (`ClientID`, `LocationID`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            Else
                ' Missing columns are added one at a time. MacOS is checked before Linux because
                ' Linux is placed AFTER MacOS, and that clause needs MacOS to exist. With the
                ' checks reversed, the Linux ALTER would fail on a table that had neither column.
                If DBColumnExists(DBHost, tName, "MacOS") = 0 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_deployment` ADD COLUMN `MacOS` INT(11) NOT NULL DEFAULT '0' AFTER `Servers`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                If DBColumnExists(DBHost, tName, "Linux") = 0 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_deployment` ADD COLUMN `Linux` INT(11) NOT NULL DEFAULT '0' AFTER `MacOS`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                If DBColumnExists(DBHost, tName, "lastUpdated") = 0 Then
                    ' lastUpdated is NOT NULL with a default, which lets MySQL add it to a table
                    ' that already has rows: each existing row receives the default value.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_deployment` ADD COLUMN `lastUpdated` DATETIME NOT NULL DEFAULT '1970-01-01 00:00:00'"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
            End If

            tName = "plugin_ixrotix_gz_computers"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' computerId is the primary key, so the table holds one row per computer.
                ' hardwareId and endpointId are separate text columns, and the upgrade branch
                ' below fills hardwareId from endpointId.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_computers` (`computerId` INT(11) NOT NULL, `excludeInstall` INT(11) NOT NULL DEFAULT '0', `installState` INT(1) NOT NULL DEFAULT '0', `customerId` VARCHAR(50) NULL DEFAULT NULL, `groupId` VARCHAR(50) NULL DEFAULT NULL, `hardwareId` VARCHAR(50) NULL DEFAULT NULL, `endpointId` VARCHAR(50) NULL DEFAULT NULL, `lastUpdated` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00', `lastModified` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00', PRIMARY KEY (`computerId`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            Else
                ' Added in 1.0.2
                If DBColumnExists(DBHost, tName, "customerId") = 0 Then
                    ' Each added column is placed AFTER another column, so the checks run in an
                    ' order where every anchor exists first. groupId follows customerId, and
                    ' endpointId follows groupId. hardwareId, added last and also AFTER groupId,
                    ' ends up between groupId and endpointId.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` ADD COLUMN `customerId` VARCHAR(50) NULL DEFAULT NULL AFTER `installState`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' Added in 1.0.2
                If DBColumnExists(DBHost, tName, "groupId") = 0 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` ADD COLUMN `groupId` VARCHAR(50) NULL DEFAULT NULL AFTER `customerId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' Added in 1.5.0
                If DBColumnExists(DBHost, tName, "endpointId") = 0 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` ADD COLUMN `endpointId` VARCHAR(50) NULL DEFAULT NULL AFTER `groupId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' 1181
                If DBColumnExists(DBHost, tName, "hardwareId") = 0 Then
                    ' The absence of hardwareId triggers this whole block, and its steps run
                    ' together and in order. Copying endpointId into hardwareId has to come before
                    ' endpointId is overwritten from the mapping table; in the other order, the
                    ' values held in endpointId would be lost.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` ADD COLUMN `hardwareId` VARCHAR(50) NULL DEFAULT NULL AFTER `groupId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' The WHERE compares computerid with itself. computerId is a NOT NULL primary
                    ' key, so the condition holds for every row and the copy covers the whole
                    ' table.
                    uQuery = "UPDATE `plugin_ixrotix_gz_computers` SET `hardwareId` = `endpointId` WHERE `computerid` = `computerid`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' Refills endpointId from plugin_ixrotix_gz_computers_mapping; a computer with
                    ' no mapping row gets NULL. If the mapping table is absent, this update fails
                    ' and is logged, and endpointId keeps the value just copied to hardwareId.
                    uQuery = "UPDATE `plugin_ixrotix_gz_computers` gzc SET `endpointId` = (SELECT `endpointId` FROM `plugin_ixrotix_gz_computers_mapping` gzcm WHERE gzcm.`computerId` = gzc.`computerId`)"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' DROP TABLE without IF EXISTS fails when the table is already gone.
                    ' setSQLValue logs that failure, and the two column changes below still run.
                    uQuery = "DROP TABLE `plugin_ixrotix_gz_computers_mapping`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' excludeInstall and installState are redefined as INT(11) NOT NULL with
                    ' default 0, keeping their positions. The CREATE above still declares
                    ' installState as INT(1). An INT display width does not limit the stored
                    ' range, so both forms hold the same values.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` CHANGE COLUMN `excludeInstall` `excludeInstall` INT(11) Not NULL DEFAULT '0' AFTER `computerId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` CHANGE COLUMN `installState` `installState` INT(11) Not NULL DEFAULT '0' AFTER `excludeInstall`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If

                ' Sync Daemon: On addition of lastModified
                If DBColumnExists(DBHost, tName, "lastModified") = 0 Then
                    ' lastModified is added with a zero-date default and then set to lastUpdated
                    ' for every existing row. Each row therefore starts with a modification time
                    ' equal to its last update instead of the default.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers` ADD COLUMN `lastModified` DATETIME NOT NULL DEFAULT '0000-00-00 00:00:00' AFTER `lastUpdated`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    setSQLValue(DBHost, "UPDATE `plugin_ixrotix_gz_computers` SET lastModified = lastUpdated;", Nothing)
                End If
            End If

            tName = "plugin_ixrotix_gz_computers_issues"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' The unique key on (computerid, issue) allows each issue only once per computer,
                ' and the separate index on computerid covers lookups by computer. computerId is
                ' nullable in this table.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_computers_issues` (`computerId` INT(11), `issue` VARCHAR(250) NOT NULL, UNIQUE KEY(`computerid`, `issue`), INDEX(`computerid`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_issues"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' issue is the primary key, so each issue has one message and one optional link.
                ' Both this table and plugin_ixrotix_gz_computers_issues have a VARCHAR(250) issue
                ' column, and no foreign key links the two.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_issues` (`issue` VARCHAR(250) PRIMARY KEY, `message` VARCHAR(250) NOT NULL, `link` VARCHAR(250) NULL DEFAULT NULL) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)

                ' The two message rows are seeded only when the table is created. An existing
                ' table gets no inserts here, so rows that are later removed or changed are not
                ' restored.
                Dim q = "INSERT INTO `plugin_ixrotix_gz_issues` (`issue`, `message`, `link`) VALUES ('Product.DiskAccessNotGranted', 'Full disk access is not granted on this machine.', 'https://support.example/full-disk-access'), ('Product.KernelExtensionNotApproved', 'Kernel extensions are not approved on this machine.', 'https://support.example/system-extension-blocked')"
                setSQLValue(DBHost, q, Nothing)
                q = Nothing

                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_protocols"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_protocols.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            ' 1180
            ' Upgrade: the query runs on every start up to update the possible options as new alerts will be added in the future
            Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.data_plugin_ixrotix_gz_protocols.sql"))
                ' The data script runs after the table check above, so the table exists by the
                ' time its rows are written. It goes through setSQLValue, so an error in the
                ' script is logged and the build continues with the remaining tables. A missing
                ' resource, by contrast, throws from the StreamReader constructor before
                ' setSQLValue is reached.
                dQuery = s.ReadToEnd()
                setSQLValue(DBHost, dQuery, Nothing)
            End Using

            tName = "plugin_ixrotix_gz_last_seen_clients"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' The three last_seen tables are keyed by ClientID, LocationId and computerid
                ' respectively. Each is only created here and never altered afterwards.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_last_seen_clients` (`ClientID` INT(11) PRIMARY KEY, `Name` varchar(50) NOT NULL) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_last_seen_locations"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' LocationId is the primary key. ClientID is an ordinary NOT NULL column with no
                ' index and no foreign key.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_last_seen_locations` (`LocationId` INT(11) PRIMARY KEY, `ClientID` INT(11) NOT NULL, `Name` varchar(50) NOT NULL) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_last_seen_computers"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' ostype is the only nullable column. name, clientid and locationid must be
                ' supplied on every insert.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_last_seen_computers` (`computerid` INT(11) PRIMARY KEY, `name` VARCHAR(50) NOT NULL,`clientid` INT(11) NOT NULL, `locationid` INT(11) NOT NULL,  `ostype` VARCHAR(50) NULL) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_connectivity_status"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' componentname is the primary key, so each component keeps a single status row.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_connectivity_status` (`componentname` VARCHAR(250) PRIMARY KEY, `status` TINYINT(1) NOT NULL) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            End If

            tName = "plugin_ixrotix_gz_computers_gzdetails"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                ' endpointId is the primary key, giving one row per endpoint. Most feature columns
                ' are nullable TINYINT(1) with a NULL default, so a row can exist before its
                ' feature states are known. moveState, malwareDetection and malwareInfected are
                ' NOT NULL and default to 0 instead.
                uQuery = "CREATE TABLE `plugin_ixrotix_gz_computers_gzdetails` (`endpointId` VARCHAR(50) NOT NULL, `moveState` TINYINT(1) NOT NULL DEFAULT '0', `productVersion` VARCHAR(50) NULL DEFAULT NULL, `engineVersion` VARCHAR(50) NULL DEFAULT NULL, `malwareDetection` TINYINT(1) NOT NULL DEFAULT '0', `malwareInfected` TINYINT(1) NOT NULL DEFAULT '0', `policyName` VARCHAR(200) NULL DEFAULT NULL, `policyApplied` TINYINT(1) NULL DEFAULT NULL, `productUpdateDisabled` TINYINT(1) NULL DEFAULT NULL, `productOutdated` TINYINT(1) NULL DEFAULT NULL, `signatureOutdated` TINYINT(1) NULL DEFAULT NULL, `signatureUpdateDisabled` TINYINT(1) NULL DEFAULT NULL, `antimalware` TINYINT(1) NULL DEFAULT NULL, `firewall` TINYINT(1) NULL DEFAULT NULL, `contentControl` TINYINT(1) NULL DEFAULT NULL, `powerUser` TINYINT(1) NULL DEFAULT NULL, `deviceControl` TINYINT(1) NULL DEFAULT NULL, `advancedThreatControl` TINYINT(1) NULL DEFAULT NULL, `applicationControl` TINYINT(1) NULL DEFAULT NULL, `encryption` TINYINT(1) NULL DEFAULT NULL, `networkAttackDefense` TINYINT(1) NULL DEFAULT NULL, `advancedAntiExploit` TINYINT(1) NULL DEFAULT NULL, `edrSensor` TINYINT(1) NULL DEFAULT NULL, `hyperDetect` TINYINT(1) NULL DEFAULT NULL, `remoteEnginesScanning` TINYINT(1) NULL DEFAULT NULL, `sandboxAnalyzer` TINYINT(1) NULL DEFAULT NULL, `patchManagement` TINYINT(1) NULL DEFAULT NULL, `integrityMonitoring` TINYINT(1) NULL DEFAULT NULL, `riskManagement` TINYINT(1) NULL DEFAULT NULL,  `licensed` TINYINT(1) NULL DEFAULT NULL, `lastSeen` DATETIME NULL DEFAULT '0000-00-00 00:00:00', `apiError` TINYINT(1) NULL DEFAULT NULL, `apiErrorMsg` VARCHAR(200) NULL DEFAULT NULL, `lastUpdated` DATETIME NULL DEFAULT '0000-00-00 00:00:00',PRIMARY KEY (`endpointId`)) COLLATE='utf8_general_ci' ENGINE=InnoDB"
                p.Query = uQuery
                DBHost.ParameterizedNonQuery(p)
                uQuery = Nothing
            Else
                ' Added in 1.0.3
                If DBColumnExists(DBHost, tName, "encryption") = 0 Then
                    ' encryption is placed AFTER applicationControl, and the later groups use
                    ' encryption, networkAttackDefense and sandboxAnalyzer as anchors. These
                    ' checks must therefore keep their order, because each ALTER needs its anchor
                    ' column to exist.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD COLUMN `encryption` TINYINT(1) NULL DEFAULT NULL AFTER `applicationControl`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' A table without endpointId is keyed by computerId, and the steps in this block
                ' move the key to endpointId. The AFTER computerId clause requires that old
                ' column, which the last step below removes once the key no longer uses it.
                If DBColumnExists(DBHost, tName, "endpointId") = 0 Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD COLUMN `endpointId` VARCHAR(50) NULL DEFAULT NULL AFTER `computerId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' Removes detail rows for computers no longer listed in
                    ' plugin_ixrotix_gz_computers, since the fill below could give them no
                    ' endpointId.
                    uQuery = "DELETE FROM `plugin_ixrotix_gz_computers_gzdetails` WHERE `computerId` NOT IN (SELECT `computerID` FROM `plugin_ixrotix_gz_computers`)"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' Rows whose computer exists but has no endpointId are deleted as well. The
                    ' fill below would give them NULL, and a NULL cannot be part of the new
                    ' primary key.
                    uQuery = "DELETE FROM `plugin_ixrotix_gz_computers_gzdetails` WHERE `computerId` IN (SELECT `computerID` FROM `plugin_ixrotix_gz_computers` WHERE `endpointId` IS NULL)"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' A computer missing from plugin_ixrotix_gz_computers would give an empty
                    ' subquery and NULL. The two deletes above leave no such rows.
                    uQuery = "UPDATE `plugin_ixrotix_gz_computers_gzdetails` gzd SET gzd.`endpointId` = (SELECT gzc.`endpointId` FROM `plugin_ixrotix_gz_computers` gzc WHERE gzc.`computerId` = gzd.`computerId`)"
                    setSQLValue(DBHost, uQuery, Nothing)
                    ' The old primary key has to be dropped first, because a table can have only
                    ' one. ADD PRIMARY KEY on endpointId then succeeds only if every endpointId is
                    ' non-null and unique; a failure there is logged and the next step still runs.
                    ' computerId is dropped last, once no key depends on it.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` DROP PRIMARY KEY"
                    setSQLValue(DBHost, uQuery, Nothing)
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD PRIMARY KEY(`endpointId`)"
                    setSQLValue(DBHost, uQuery, Nothing)
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` DROP COLUMN `computerId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' Added in 1.2.1
                If DBColumnExists(DBHost, tName, "moveState") = 0 Then
                    ' moveState goes directly AFTER endpointId, so it is checked only after the
                    ' block above has guaranteed that endpointId exists.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD COLUMN `moveState` TINYINT(1) DEFAULT '0' AFTER `endpointId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' 1.3.1 Add constrain
                If DBTablePKExists(DBHost, tName).Equals(False) Then
                    uQuery = "TRUNCATE TABLE `plugin_ixrotix_gz_computers_gzdetails`; ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD PRIMARY KEY(`endpointId`);"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' 1.4.0 Security services
                If DBColumnExists(DBHost, tName, "networkAttackDefense") = 0 Then
                    ' All seven security-service columns are added in one ALTER. The check on
                    ' networkAttackDefense therefore stands for the whole group, and a table that
                    ' already has that column is treated as having the other six.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD COLUMN `networkAttackDefense` TINYINT(1) NULL DEFAULT NULL AFTER `encryption`, ADD COLUMN `advancedAntiExploit` TINYINT(1) NULL DEFAULT NULL AFTER `networkAttackDefense`, ADD COLUMN `edrSensor` TINYINT(1) NULL DEFAULT NULL AFTER `advancedAntiExploit`, ADD COLUMN `hyperDetect` TINYINT(1) NULL DEFAULT NULL AFTER `edrSensor`, ADD COLUMN `remoteEnginesScanning` TINYINT(1) NULL DEFAULT NULL AFTER `hyperDetect`, ADD COLUMN `sandboxAnalyzer` TINYINT(1) NULL DEFAULT NULL AFTER `remoteEnginesScanning`, ADD COLUMN `riskManagement` TINYINT(1) NULL DEFAULT NULL AFTER `sandboxAnalyzer`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
                ' 1.4.2
                If DBColumnExists(DBHost, tName, "patchManagement") = 0 Then
                    ' Both columns are added together after sandboxAnalyzer, which exists only
                    ' once the previous group has been added. The check on patchManagement stands
                    ' for the pair.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_computers_gzdetails` ADD COLUMN `patchManagement` TINYINT(1) NULL DEFAULT NULL AFTER `sandboxAnalyzer`, ADD COLUMN `integrityMonitoring` TINYINT(1) NULL DEFAULT NULL AFTER `patchManagement`"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If
            End If


            tName = "plugin_ixrotix_gz_history_atc"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_atc.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If
            ' This check sits outside the If above, so it also runs right after the table is
            ' freshly created. When the embedded script already defines processCommandLine, the
            ' count is 1 and nothing changes. The three new columns are added in one ALTER and use
            ' exploitPath as their anchor.
            If DBColumnExists(DBHost, tName, "processCommandLine") = 0 Then
                uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_atc` ADD COLUMN `processCommandLine` VARCHAR(250) NULL DEFAULT NULL AFTER `exploitPath`, ADD COLUMN `parentProcessId` VARCHAR(250) NULL DEFAULT NULL AFTER `processCommandLine`, ADD COLUMN `parentProcessPath` VARCHAR(250) NULL DEFAULT NULL AFTER `parentProcessId`"
                setSQLValue(DBHost, uQuery, Nothing)
            End If

            ' 1.3.2
            If DBKeyExists(DBHost, tName, "endpointId").Equals(False) Then
                ' When no one-column index named endpointId exists, the id column is rebuilt.
                ' Dropping id and re-adding it as a BIGINT AUTO_INCREMENT primary key numbers the
                ' existing rows from 1, and the same ALTER adds the computerId and endpointId
                ' indexes. The new endpointId index makes DBKeyExists return True on later runs,
                ' so this rebuild happens only once.
                uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_atc` DROP COLUMN `id`"
                setSQLValue(DBHost, uQuery, Nothing)
                uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_atc` ADD COLUMN `id` BIGINT(20) NOT NULL AUTO_INCREMENT FIRST, ADD PRIMARY KEY (`id`), ADD INDEX `computerId` (`computerId`), ADD INDEX `endpointId` (`endpointId`)"
                setSQLValue(DBHost, uQuery, Nothing)
            End If

            ' 1.2.1
            tName = "plugin_ixrotix_gz_history_ae"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_ae.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            ' 1.3.2

            tName = "plugin_ixrotix_gz_history_malware"

            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery

            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_malware.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            Else
                If DBColumnExists(DBHost, tName, "endpointId") = 0 Then
                    ' The existing computerId column keeps its values and is renamed to endpointId
                    ' as VARCHAR(50), which frees the name computerId for the new INT column added
                    ' next. The two steps cannot swap places, because the table would then need
                    ' two columns named computerId at the same time.
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_malware` CHANGE COLUMN `computerId` `endpointId` VARCHAR(50) NULL DEFAULT NULL AFTER `companyId`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_malware` ADD COLUMN `computerId` INT(11) NULL DEFAULT NULL AFTER `companyId`"

                    setSQLValue(DBHost, uQuery, Nothing)
                    ' Fills the new computerId by looking up each endpointId in
                    ' plugin_ixrotix_gz_computers. Rows whose endpoint is not listed there stay
                    ' NULL, and the IS NULL filter leaves rows that already have a value alone.
                    uQuery = "UPDATE `plugin_ixrotix_gz_history_malware` SET `computerId` = (SELECT `computerId` FROM `plugin_ixrotix_gz_computers` WHERE `endpointId` = `plugin_ixrotix_gz_history_malware`.endpointId) WHERE  `plugin_ixrotix_gz_history_malware`.computerId IS NULL"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If

                ' This runs inside the Else, so only for tables that already existed. A table
                ' without a one-column primary key has its id rebuilt as for history_atc: drop it,
                ' then re-add it as a BIGINT AUTO_INCREMENT primary key with indexes on computerId
                ' and endpointId, numbering existing rows from 1. The computerId index relies on
                ' the column added above.
                If DBTablePKExists(DBHost, tName).Equals(False) Then
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_malware` DROP COLUMN `id`"
                    setSQLValue(DBHost, uQuery, Nothing)
                    uQuery = "ALTER TABLE `plugin_ixrotix_gz_history_malware` ADD COLUMN `id` BIGINT(20) NOT NULL AUTO_INCREMENT FIRST, ADD PRIMARY KEY (`id`), ADD INDEX `computerId` (`computerId`), ADD INDEX `endpointId` (`endpointId`)"
                    setSQLValue(DBHost, uQuery, Nothing)
                End If

            End If

            ' This table and the history and rule tables after it follow one pattern. Each is
            ' created from its embedded script only when missing and is never altered here, so a
            ' change to an embedded script reaches only databases where that table did not yet
            ' exist.
            tName = "plugin_ixrotix_gz_history_aph"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_aph.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_edr"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_edr.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_fw"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_fw.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_nad"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_nad.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_rw"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_rw.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_uc"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_uc.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_hd"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_hd.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_sa"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_sa.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_history_sa_files"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_history_sa_files.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If


            tName = "plugin_ixrotix_gz_rules_edr"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_rules_edr.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            tName = "plugin_ixrotix_gz_rules_edr_mappings"
            tquery = String.Format("SHOW TABLES like '" & tName & "'")
            p.Query = tquery
            If DBHost.ParameterizedScalarQuery(p) <> tName Then
                LogEvent("DEBUG: Created DB Table - " & tName)
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SysaNex.plugin_ixrotix_gz_rules_edr_mappings.sql"))
                    p.Query = s.ReadToEnd()
                End Using
                DBHost.ParameterizedNonQuery(p)
            End If

            '******************************************************************************************************************************************************
            ' User Functions
            LogEvent("DEBUG: Validating Database Functions")


            ' 1.2.13
            ' Added PCII-3694 
            ' As functions are updated as part of the labotech update process install the latest copy here
            Dim hash As New Hashtable From {
                {"f_plugin_ixrotix_gz_ucfirst_words", "SysaNex.f_plugin_ixrotix_gz_ucfirst_words.sql"},
                {"f_plugin_ixrotix_gz_alert_getStatus", "SysaNex.f_plugin_ixrotix_gz_alert_getStatus.sql"},
                {"f_plugin_ixrotix_gz_alert_malware", "SysaNex.f_plugin_ixrotix_gz_alert_malware.sql"},
                {"f_plugin_ixrotix_gz_alert_atc", "SysaNex.f_plugin_ixrotix_gz_alert_atc.sql"},
                {"f_plugin_ixrotix_gz_alert_aph", "SysaNex.f_plugin_ixrotix_gz_alert_aph.sql"},
                {"f_plugin_ixrotix_gz_alert_rw", "SysaNex.f_plugin_ixrotix_gz_alert_rw.sql"},
                {"f_plugin_ixrotix_gz_alert_ae", "SysaNex.f_plugin_ixrotix_gz_alert_ae.sql"},
                {"f_plugin_ixrotix_gz_alert_uc", "SysaNex.f_plugin_ixrotix_gz_alert_uc.sql"},
                {"f_plugin_ixrotix_gz_alert_nad", "SysaNex.f_plugin_ixrotix_gz_alert_nad.sql"},
                {"f_plugin_ixrotix_gz_alert_hd", "SysaNex.f_plugin_ixrotix_gz_alert_hd.sql"},
                {"f_plugin_ixrotix_gz_alert_sa", "SysaNex.f_plugin_ixrotix_gz_alert_sa.sql"},
                {"f_plugin_ixrotix_gz_alert_edr", "SysaNex.f_plugin_ixrotix_gz_alert_edr.sql"},
                {"f_plugin_ixrotix_gz_alert_edr_compare", "SysaNex.f_plugin_ixrotix_gz_alert_edr_compare.sql"},
                {"f_plugin_ixrotix_gz_alert_fw", "SysaNex.f_plugin_ixrotix_gz_alert_fw.sql"}
                }

            ' A Hashtable enumerates in hash order, not in the order its entries are written
            ' above, so the functions are recreated in no fixed sequence. Each pass drops the
            ' function and then creates it from its embedded script. After a successful run, every
            ' installed body therefore matches the copy in the assembly.
            For Each f In hash.Keys

                LogEvent("DEBUG: Validating " & f)

                ' DROP FUNCTION IF EXISTS does not fail when the function is absent, as it is on a
                ' new database. The function name comes from the Hashtable key and is placed in
                ' backticks, since identifiers cannot be bound as parameters.
                setSQLValue(DBHost, $"DROP FUNCTION IF EXISTS `{f}`", Nothing)

                ' hash.Item(f) gives the manifest name stored for that function. A resource that
                ' cannot be found makes the StreamReader constructor throw, which ends the loop at
                ' the outer Catch. Functions not yet visited stay as they were, while the current
                ' one has already been dropped.
                Using s As StreamReader = New StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(hash.Item(f)))
                    cQuery = s.ReadToEnd()

                    ' The full resource text goes to the server as one statement. DELIMITER lines,
                    ' which only the mysql command-line client understands, therefore cannot
                    ' appear in these scripts. A failing CREATE is logged by setSQLValue, and the
                    ' loop moves on to the next function.
                    setSQLValue(DBHost, cQuery, Nothing)

                End Using

            Next

        Catch ex As Exception
            ' Reaching this point means a step outside setSQLValue threw. Only the message is
            ' logged, not the failing statement, and the Sub returns normally, so the caller
            ' cannot tell that the build stopped early.
            LogEvent("DEBUG: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the AlertActionID of the alert template whose guid column equals the given GUID, or
    ''' 0 when none does. The UNION ALL with SELECT 0 guarantees at least one row, so the scalar
    ''' call always has a value; with no matching template, the only row is 0. The Guid is sent as
    ''' Guid.ToString(), the lowercase hyphenated form. The Object result is converted to Integer on
    ''' return.
    ''' </summary>
    Public Function getAlertTemplateID(ByRef Host As IControlCenter, guid As Guid) As Integer

        Dim qh As IDatabaseAccess = Host
        Dim pQuery As New ParameterizedQuery
        Dim pQueryParameters As New QueryParameter("@Guid", guid.ToString())
        Dim pQueryParametersList As New List(Of IQueryParameter)
        pQueryParametersList.Add(pQueryParameters)
        Dim sql As String = "SELECT `AlertActionID` as AlertActionID from `alerttemplate` WHERE `guid` = @Guid  UNION ALL (SELECT 0) LIMIT 1"

        pQuery.Query = sql
        pQuery.Parameters = New List(Of IQueryParameter)(pQueryParametersList)
        Dim results As Object = qh.ParameterizedScalarQuery(pQuery)
        Return results

    End Function

    ''' <summary>
    ''' Runs the same query for a GUID given as text. The string is bound exactly as passed, with no
    ''' normalising of case, braces or hyphens, so it is compared in whatever form the caller
    ''' supplied.
    ''' </summary>
    Public Function getAlertTemplateID(ByRef Host As IControlCenter, guid As String) As Integer

        Dim qh As IDatabaseAccess = Host
        Dim pQuery As New ParameterizedQuery
        Dim pQueryParameters As New QueryParameter("@Guid", guid)
        Dim pQueryParametersList As New List(Of IQueryParameter)
        pQueryParametersList.Add(pQueryParameters)
        Dim sql As String = "SELECT `AlertActionID` as AlertActionID from `alerttemplate` WHERE `guid` = @Guid  UNION ALL (SELECT 0) LIMIT 1"

        pQuery.Query = sql
        pQuery.Parameters = New List(Of IQueryParameter)(pQueryParametersList)
        Dim results As Object = qh.ParameterizedScalarQuery(pQuery)
        Return results

    End Function

    ''' <summary>
    ''' Looks up an Agents row with ComputerID 0 by its GUID and returns its AgentID. MAX makes the
    ''' query return exactly one row in every case, and IFNULL turns the NULL that MAX gives over no
    ''' rows into 0. No match gives 0, and matching rows with AgentID 12 and 40 give 40.
    ''' BuildInternalMonitors treats 0 as absent, and also uses this call to read back the id of a
    ''' monitor it has just inserted.
    ''' </summary>
    Public Function getInternalMonitorID(ByRef Host As IControlCenter, Guid As String) As Integer

        Dim qh As IDatabaseAccess = Host
        Dim pQuery As New ParameterizedQuery
        Dim pQueryParameters As New QueryParameter("@Guid", Guid)
        Dim pQueryParametersList As New List(Of IQueryParameter)
        pQueryParametersList.Add(pQueryParameters)
        Dim sql As String = "SELECT IFNULL(MAX(AgentID),0) as AgentID FROM `agents` WHERE `ComputerID` = 0 AND `guid` = @Guid"

        pQuery.Query = sql
        pQuery.Parameters = New List(Of IQueryParameter)(pQueryParametersList)
        Dim results As Object = qh.ParameterizedScalarQuery(pQuery)
        Return results

    End Function

    ''' <summary>
    ''' Deletes every Agents row with ComputerID 0 and this GUID, so duplicate rows are removed
    ''' together. The DELETE is sent through the scalar call even though it returns no result set,
    ''' and the value converted to Integer here is not read by the caller in this module.
    ''' </summary>
    Public Function deleteInternalMonitor(ByRef Host As IControlCenter, Guid As String) As Integer

        Dim qh As IDatabaseAccess = Host
        Dim pQuery As New ParameterizedQuery
        Dim pQueryParameters As New QueryParameter("@Guid", Guid)
        Dim pQueryParametersList As New List(Of IQueryParameter)
        pQueryParametersList.Add(pQueryParameters)
        Dim sql As String = "DELETE FROM `agents` WHERE `ComputerID` = 0 AND `guid` = @Guid"

        pQuery.Query = sql
        pQuery.Parameters = New List(Of IQueryParameter)(pQueryParametersList)
        Dim results As Object = qh.ParameterizedScalarQuery(pQuery)
        Return results

    End Function
    ''' <summary>
    ''' Returns the highest VScanID in virusscanners whose GUID equals the given text, or 0 when
    ''' none matches. It uses the same MAX and IFNULL pattern as getInternalMonitorID.
    ''' </summary>
    Public Function getVirusScannerID(ByRef Host As IControlCenter, Guid As String) As Integer

        Dim qh As IDatabaseAccess = Host
        Dim pQuery As New ParameterizedQuery
        Dim pQueryParameters As New QueryParameter("@Guid", Guid)
        Dim pQueryParametersList As New List(Of IQueryParameter)
        pQueryParametersList.Add(pQueryParameters)
        Dim sql As String = "SELECT IFNULL(MAX(VScanID),0) as VScanID from `virusscanners` WHERE `GUID` = @Guid"

        pQuery.Query = sql
        pQuery.Parameters = New List(Of IQueryParameter)(pQueryParametersList)
        Dim results As Object = qh.ParameterizedScalarQuery(pQuery)
        Return results

    End Function

    ''' <summary>
    ''' Hands each alert template in the list to AlertTemplates.InsertAlertTemplate, one at a time
    ''' in list order. A single Try surrounds the loop, so an exception from one template is logged
    ''' and the templates after it wait for a later run. BuildInternalMonitors reads template ids by
    ''' GUID and stores 0 as AlertAction when a template is not found, so its first monitor, whose
    ''' template comes from this list, depends on this routine having run first.
    ''' </summary>
    Public Sub BuildAlertTemplates(ByVal DBHost As IDatabaseAccess)

        Try

            LogEvent("DEBUG-ALL: START buildAlertTemplates")

            Dim AlertTemplatesList As New List(Of AlertTemplate) From
            {
                AlertTemplates.AlertTemplate_Install_Reboot,
                AlertTemplates.AlertTemplate_Install_Fail,
                AlertTemplates.AlertTemplate_Uninstall_Fail,
                AlertTemplates.AlertTemplate_Antimalware,
                AlertTemplates.AlertTemplate_Antimalware_Consolidated,
                AlertTemplates.AlertTemplate_AdvancedThreatControl,
                AlertTemplates.AlertTemplate_EDR,
                AlertTemplates.AlertTemplate_Antiphishing,
                AlertTemplates.AlertTemplate_HyperDetect,
                AlertTemplates.AlertTemplate_HyperDetect_Consolidated,
                AlertTemplates.AlertTemplate_SandboxAnalyzer,
                AlertTemplates.AlertTemplate_RansomwareMitigation,
                AlertTemplates.AlertTemplate_NetworkAttackDefense,
                AlertTemplates.AlertTemplate_NetworkAttackDefense_Consolidated,
                AlertTemplates.AlertTemplate_AdvancedAntiExploit,
                AlertTemplates.AlertTemplate_WebTrafficScan,
                AlertTemplates.AlertTemplate_Firewall
            }

            For Each at As AlertTemplate In AlertTemplatesList
                LogEvent("DEBUG: Validating Alert Template: " + at.Name)
                AlertTemplates.InsertAlertTemplate(DBHost, at)
            Next

            ' Return inside Try still runs the Finally block, so a START line is always followed
            ' by a FINISH line.
            Return

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

        Finally
            LogEvent("DEBUG-ALL: FINISH buildAlertTemplates")
        End Try

    End Sub


    ''' <summary>
    ''' Creates internal monitors as rows in the Agents table, each identified by a fixed GUID. It
    ''' first removes two monitors named at the top, then reads the AgentID of every wanted monitor.
    ''' For each one that returns 0, it inserts a row with fixed settings and a condition naming a
    ''' plugin table and stored function. A monitor that already exists is left untouched, so a
    ''' change to a definition here reaches only databases where that monitor has not been created
    ''' yet.
    ''' </summary>
    Public Sub BuildInternalMonitors(ByVal DBHost As IDatabaseAccess)

        Dim SQL As String = Nothing
        ' sql3 sets LastScan to the current time minus the monitor's own interval, so LastScan
        ' plus interval equals now; with an interval of 300 seconds, LastScan becomes five minutes
        ' ago. sql4 clears any stored databasealerts rows for that AgentID. Both run only for a
        ' monitor inserted during this call.
        Dim sql3 As String = "UPDATE `Agents` SET `LastScan`= DATE_SUB(NOW(),INTERVAL `interval` SECOND) WHERE AgentID = @AgentID"
        Dim sql4 As String = "DELETE FROM `databasealerts` WHERE `AgentID` = @AgentID"

        ' These two lookups sit before the Try, so a failure in either one leaves the method with
        ' the exception. Only the deletes are guarded, and their errors are discarded without
        ' logging.
        Dim pa_install_count As Integer = getInternalMonitorID(DBHost, "87360ca6-ad8e-425d-8f7a-d673ff78cb97")
        Dim pa_install_task_count As Integer = getInternalMonitorID(DBHost, "7a37cc81-7400-4b1f-a9e7-28dd6a9c246b")
        Try
            ' A non-zero id means at least one matching monitor exists. deleteInternalMonitor then
            ' removes every row with that GUID, not only the row whose id was read.
            If pa_install_count > 0 Then
                deleteInternalMonitor(DBHost, "87360ca6-ad8e-425d-8f7a-d673ff78cb97")
            End If
            If pa_install_task_count > 0 Then
                deleteInternalMonitor(DBHost, "7a37cc81-7400-4b1f-a9e7-28dd6a9c246b")
            End If
        Catch ex As Exception

        End Try

        ' Each value is either the AgentID of an existing monitor or 0, and all of them are read
        ' before any insert. They therefore describe the database as it was when the method
        ' started. These lookups also sit outside the Try below, so a failure in any of them ends
        ' the method with the exception.
        Dim av_install_reboot_count As Integer = getInternalMonitorID(DBHost, "28499068-1c9b-4010-acec-489c5511a480")
        Dim av_install_fail_count As Integer = getInternalMonitorID(DBHost, "d8c02358-6e45-48f1-a7b5-b3fa253b8e8c")
        Dim av_uninstall_fail_count As Integer = getInternalMonitorID(DBHost, "5f293575-8ee4-465e-a5f1-13606771c68d")
        Dim av_malware_detection_count As Integer = getInternalMonitorID(DBHost, "02864599-620f-11eb-9fe9-00155d5fed02")
        Dim av_atc_detection_count As Integer = getInternalMonitorID(DBHost, "d337afd3-65b1-11eb-a8c6-0050569cadfd")
        Dim av_aph_detection_count As Integer = getInternalMonitorID(DBHost, "e8676cff-65c5-11eb-9fe9-00155d5fed02")
        Dim av_hyper_detection_count As Integer = getInternalMonitorID(DBHost, "6fad1a8f-1c26-11ec-810d-00155d5fed02")
        Dim av_ransomware_count As Integer = getInternalMonitorID(DBHost, "f16187bd-65d0-11eb-9fe9-00155d5fed02")
        Dim av_ae_count As Integer = getInternalMonitorID(DBHost, "4f94866b-65d4-11eb-9fe9-00155d5fed02")
        Dim av_uc_count As Integer = getInternalMonitorID(DBHost, "d957563b-6cc7-11eb-9fe9-00155d5fed02")
        Dim av_nad_count As Integer = getInternalMonitorID(DBHost, "fe06a50a-7039-11eb-9439-0242ac130002")
        Dim av_sa_count As Integer = getInternalMonitorID(DBHost, "39b36950-21ab-11ec-810d-00155d5fed02")
        Dim av_edr_count As Integer = getInternalMonitorID(DBHost, "af484abe-533b-11ec-8bb3-00155d5fed02")
        Dim av_fw_count As Integer = getInternalMonitorID(DBHost, "29735d6c-6518-11ed-9022-0242ac120002")

        ' One parameter list and one query object serve every block. The list starts empty, which
        ' is why the first block adds parameters without clearing, while each later creating block
        ' clears the list first, removing the previous block's values and its @AgentID. pQuery is
        ' declared before the Try so the Catch can log the last statement assigned to it.
        Dim pQuueryParametersList As New List(Of IQueryParameter)
        Dim pQuery As New ParameterizedQuery

        Try
            ' ***********************************************************************************************************************************************************
            ' Create Install Reboot Monitor
            ' ***********************************************************************************************************************************************************
            If av_install_reboot_count = 0 Then

                ' These values reach the INSERT through named parameters. The numeric settings and
                ' the date strings are written exactly as given. The dates only seed LastScan,
                ' LastFailed and Last_date, and sql3 overwrites LastScan right after the insert.
                Dim MonitorName As String = "Ixrotix BridaTix - Installation Requires Reboot"
                Dim interval As Integer = 900
                Dim where As String = "commands"
                Dim what As String = "Output"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "DateUpdated"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "28499068-1c9b-4010-acec-489c5511a480"

                ' The template id comes from the GUID of the same AlertTemplate object that
                ' BuildAlertTemplates passes to InsertAlertTemplate. If that template is not in
                ' the database, getAlertTemplateID returns 0 and 0 is stored as AlertAction.
                ' Because the monitor then exists, later runs do not revisit it.
                Dim alertActionID As Integer = getAlertTemplateID(DBHost, AlertTemplates.AlertTemplate_Install_Reboot.GUID)

                Dim commandID = 1070
                ' The condition is stored as text in DataOut. It matches rows for one command
                ' number and status whose Output contains reboot is required and whose DateUpdated
                ' falls within the last 18 hours. The command number is interpolated, so the
                ' stored text contains the literal value.
                Dim dataOut = $"`Command` = {commandID} AND `Status` IN (3) AND `Output` LIKE '%reboot is required%' AND `DateUpdated` > DATE_SUB(NOW(), INTERVAL 18 HOUR)"
                ' The %Name% tokens are kept literally in the stored message; nothing in this
                ' method replaces them.
                Dim alertMessage As String = $"~~~!!!Ixrotix BridaTix requires a reboot to completed on %ComputerName% (%ComputerID%)~~~Ixrotix BridaTix Installation requires a reboot to be completed on %ComputerName% (ComputerID: %ComputerID%).{vbCrLf}{vbCrLf}Installation Attempted at: %FieldName%{vbCrLf}This machine may be unprotected until the reboot has been completed."

                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                ' Parameters holds a reference to the shared list, not a copy. The @AgentID
                ' appended to the list below is therefore visible through pQuery even before the
                ' list is assigned again.
                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                ' The column list and VALUES list pair up by position. The literal zeros fill
                ' LocID, ClientID, ComputerID, DriveID and CheckAction. ComputerID 0 is what
                ' getInternalMonitorID filters on, so a row inserted with any other ComputerID
                ' would not be found when it is read back.
                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                ' This insert goes directly to the host, not through setSQLValue. A failing insert
                ' therefore jumps to the Catch and no later monitor is created in this run. The
                ' next run finds this monitor still missing and tries again.
                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                ' The new row's AgentID is read back by GUID because the insert returns no id; if
                ' the GUID appears twice, MAX picks the higher id. The parameter is appended to
                ' the same list, so sql3 and sql4 receive all seventeen parameters and use only
                ' @AgentID.
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Installation Failure"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If


            ' This block follows the same pattern as the one above, but it clears the list first
            ' and looks up its template by a literal GUID. Only the status in the condition and
            ' the message text differ.
            If av_install_fail_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Installation Failure"
                Dim interval As Integer = 900
                Dim where As String = "commands"
                Dim what As String = "Output"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "DateUpdated"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "d8c02358-6e45-48f1-a7b5-b3fa253b8e8c"

                ' The template is looked up through the String overload with a literal GUID. If no
                ' template carries that GUID, AlertAction is stored as 0.
                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "072d06ce-7d9f-4212-bb15-f32975e79b11")

                Dim commandID = 1070
                ' Matches one command number with status 4 within the last 18 hours. Unlike the
                ' reboot monitor, it applies no text filter on Output.
                Dim dataOut = $"`Command` = {commandID} AND `Status` IN (4) AND `DateUpdated` > DATE_SUB(NOW(), INTERVAL 18 HOUR)"
                Dim alertMessage As String = $"~~~!!!Ixrotix BridaTix Installation Failed on %ComputerName% (%ComputerID%)~~~Ixrotix BridaTix Installation Failed on %ComputerName% (ComputerID: %ComputerID%).{vbCrLf}{vbCrLf}Installation Attempted at: %FieldName%{vbCrLf}Installation Error Message: %Result%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Installation Failure"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_uninstall_fail_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Uninstall Failure"
                Dim interval As Integer = 900
                Dim where As String = "commands"
                Dim what As String = "Output"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "DateUpdated"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "5f293575-8ee4-465e-a5f1-13606771c68d"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "980d0d10-1d46-489b-9488-e4d4db543b81")

                ' The uninstall monitor uses a different command number from the install monitors.
                ' Apart from that number and the message text, its row matches the installation
                ' failure monitor.
                Dim commandID = 1071
                Dim dataOut = $"`Command` = {commandID} AND `Status` IN (4) AND `DateUpdated` > DATE_SUB(NOW(), INTERVAL 18 HOUR)"
                Dim alertMessage As String = $"~~~!!!Ixrotix BridaTix Uninstall Failed on %ComputerName% (%ComputerID%)~~~Ixrotix BridaTix Uninstall Failed on %ComputerName% (ComputerID: %ComputerID%).{vbCrLf}{vbCrLf}Uninstall Attempted at: %FieldName%{vbCrLf}Uninstall Error Message: %Result%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Uninstall Failure"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If
            ' ***********************************************************************************************************************************************************


            If av_malware_detection_count = 0 Then

                ' The event monitors differ from the command monitors above. Where names a plugin
                ' history table, What calls the matching stored function with the row's ID,
                ' IDField is ID, and the interval is 300 seconds instead of 900.
                Dim MonitorName As String = "Ixrotix BridaTix - Antimalware Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_malware"
                ' The function named here must be one of those recreated in the loop at the end of
                ' BuildDatabaseTables. The call is stored as text, so a misspelt name is not
                ' detected when the monitor is inserted.
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_malware(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2021-01-01 23:59:59"
                Dim dateFailCheck = "2021-01-01 23:59:59"
                Dim dateNowCheck = "2021-01-01 23:59:59"
                Dim SpecificGuid As String = "02864599-620f-11eb-9fe9-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "995a9024-a310-4a62-a3af-08e8d52ebcb8")

                ' Each row of plugin_ixrotix_gz_alerts holds a bit set that this condition reads
                ' every time the monitor runs. Bit 1 turns on the first status list (deleted,
                ' quarantined, disinfected, blocked) and bit 2 turns on the second (ignored, still
                ' present, restored). With the seeded AV value 3 both lists alert. A value of 1
                ' keeps only the first list, 2 keeps only the second, and 0 makes both halves
                ' false, so no row alerts. The lookup sits inside the stored condition, so editing
                ' the table changes behaviour without rebuilding the monitor. The window formats
                ' UTC now minus one day as text of the form YYYY-MM-DDThh:mm:ssZ and compares it
                ' as a string with `timestamp`. That ordering holds only while the column stores
                ' text in the same fixed-width form.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'AV') = 1 AND `finalStatus` IN ('deleted', 'quarantined', 'disinfected', 'blocked')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'AV') = 1 AND `finalStatus` IN ('ignored', 'still present', 'restored'))) AND`timestamp` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!Malware has been detected on the following computer: {vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Malware Detected"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_atc_detection_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Advanced Threat Control Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_atc"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_atc(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "d337afd3-65b1-11eb-a8c6-0050569cadfd"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "fcd34458-cd87-4970-b1f3-59bb6b70811e")

                ' Bit 1 of the ATC row enables alerts on avc_disinfected, and bit 2 enables alerts
                ' on avc_blocked or avc_allowed. With the seeded value 3, 3 & 1 = 1 and 3 & 2 = 2,
                ' so all three statuses alert. If an event type's row is missing from the alerts
                ' table, the subquery yields NULL, NULL = 1 is not true, and that half of the
                ' condition never matches.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'ATC') = 1 AND `status` IN ('avc_disinfected')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'ATC') = 1 AND `status` IN ('avc_blocked', 'avc_allowed'))) AND`lastBlocked` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!A harmful process was detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Advanced Threat Control Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_aph_detection_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Antiphishing Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_aph"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_aph(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "e8676cff-65c5-11eb-9fe9-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "36989285-65c6-11eb-9fe9-00155d5fed02")

                ' Both halves test the same status, aph_blocked, so any APH value with bit 1 or
                ' bit 2 set alerts on it. The seeded value 1 gives 1 & 1 = 1, a value of 2 gives 2
                ' & 2 = 2, and only a value with neither bit, such as 0, silences this monitor.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'APH') = 1 AND `status` IN ('aph_blocked')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'APH') = 1 AND `status` IN ('aph_blocked'))) AND`lastBlocked` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!The following computer attempted to access an unsafe website:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Antiphishing Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_edr_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Endpoint Detection and Response"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_edr"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_edr(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "af484abe-533b-11ec-8bb3-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "b0b15ce7-475e-11ec-8bb3-00155d5fed02")

                ' Only bit 1 of the EDR row is read, so 1 and 3 enable the monitor while 0 and 2
                ' disable it; the seeded 3 gives 3 & 1 = 1. There is no status filter. The window
                ' compares timestamp with NOW() minus one day in the server's time zone, not with
                ' the UTC text form the antimalware monitor uses.
                Dim dataOut = "(SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'EDR') = 1 AND `timestamp` > DATE_ADD(NOW(), INTERVAL -1 DAY)"


                Dim alertMessage As String = $"!!!Threats have been detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Endpoint Detection and Response"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_fw_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Firewall Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_fw"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_fw(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2022-12-12 23:59:59"
                Dim dateFailCheck = "2022-12-12 23:59:59"
                Dim dateNowCheck = "2022-12-12 23:59:59"
                Dim SpecificGuid As String = "29735d6c-6518-11ed-9022-0242ac120002"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "d282e5d6-6517-11ed-9022-0242ac120002")

                ' This uses the same single-bit test on the FW row, which is seeded with 1, so 1 &
                ' 1 = 1 and the monitor is active. The window compares lastBlocked with NOW()
                ' minus one day in the server's time zone.
                Dim dataOut = "(SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'FW') = 1 AND `lastBlocked` > DATE_ADD(NOW(), INTERVAL -1 DAY)"


                Dim alertMessage As String = $"!!!Threats have been detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Firewall"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            'HD
            If av_hyper_detection_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Hyper Detect Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_hd"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_hd(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "6fad1a8f-1c26-11ec-810d-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "3d276b47-1c26-11ec-810d-00155d5fed02")

                ' This has the same two-list structure as the antimalware monitor but reads the HD
                ' row and filters on detectionTime. The seeded value 3 enables both lists.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'HD') = 1 AND `finalStatus` IN ('deleted', 'blocked', 'quarantined', 'disinfected')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'HD') = 1 AND `finalStatus` IN ('ignored', 'still present', 'restored'))) AND `detectionTime` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!Malware has been detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Hyper Detect Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' SA
            If av_sa_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Sandbox Analyzer Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_sa"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_sa(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "39b36950-21ab-11ec-810d-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "820ea739-21aa-11ec-810d-00155d5fed02")

                ' Only bit 1 of the SA row matters, and no status filter is applied. Every row
                ' whose detectionTime falls within the last day therefore qualifies while that bit
                ' is set.
                Dim dataOut = "(SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'SA') = 1 AND `detectionTime` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!Threats have been detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Sandbox Analyzer Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' RW
            If av_ransomware_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Ransomware Mitigation"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_rw"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_rw(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "f16187bd-65d0-11eb-9fe9-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "f34280b0-65cd-11eb-a8c6-0050569cadfd")

                ' Reads bit 1 of the RW row, seeded with 1, and filters on detectedOn. A value of
                ' 2 turns this monitor off, because 2 & 1 = 0.
                Dim dataOut = "(SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'RW') = 1 AND `detectedOn` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!A ransomware attack attempt has been blocked on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Ransomware Mitigation"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************

            ' AE

            If av_ae_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Advanced Anti-Exploit Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_ae"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_ae(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2018-04-01 23:59:59"
                Dim dateFailCheck = "2018-04-01 23:59:59"
                Dim dateNowCheck = "2018-04-01 23:59:59"
                Dim SpecificGuid As String = "4f94866b-65d4-11eb-9fe9-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "3cbb6541-65ce-11eb-a8c6-0050569cadfd")

                ' Bit 1 of the AE row enables kill actions and bit 2 enables reportOnly actions.
                ' With the seeded value 3, both kinds qualify.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'AE') = 1 AND `action` IN ('kill')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'AE') = 1 AND `action` IN ('reportOnly'))) AND`timestamp` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"


                Dim alertMessage As String = $"!!!An exploit attempt has been detected on the following computer:{vbCrLf}{vbCrLf}Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Advanced Antiexploit Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

            ' ***********************************************************************************************************************************************************
            If av_nad_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Network Attack Defense Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_nad"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_nad(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2021-01-01 23:59:59"
                Dim dateFailCheck = "2021-01-01 23:59:59"
                Dim dateNowCheck = "2021-01-01 23:59:59"
                Dim SpecificGuid As String = "fe06a50a-7039-11eb-9439-0242ac130002"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "157e9d36-65ce-11eb-a8c6-0050569cadfd")

                ' Bit 1 of the NAD row selects actionTaken block and bit 2 selects reportOnly; the
                ' seeded 3 enables both. The message starts directly with the client line, without
                ' the headline sentence the other event monitors carry.
                Dim dataOut = "(((SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'NAD') = 1 AND `actionTaken` IN ('block')) OR ((SELECT (VALUE & 2) = 2  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'NAD') = 1 AND `actionTaken` IN ('reportOnly'))) AND`timestamp` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"

                Dim alertMessage As String = $"!!!Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Network Attack Defense Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If
            ' ***********************************************************************************************************************************************************

            If av_uc_count = 0 Then

                Dim MonitorName As String = "Ixrotix BridaTix - Web Traffic Scan Event"
                Dim interval As Integer = 300
                Dim where As String = "plugin_ixrotix_gz_history_uc"
                Dim what As String = "(SELECT f_plugin_ixrotix_gz_alert_uc(ID))"
                Dim comparator As Integer = 6
                Dim IDFeld As String = "ID"
                Dim ticketCategory As Integer = 0
                Dim alertStyle As Integer = 1
                Dim LastUser As String = "Admin@localhost"
                Dim dateCheck = "2021-01-01 23:59:59"
                Dim dateFailCheck = "2021-01-01 23:59:59"
                Dim dateNowCheck = "2021-01-01 23:59:59"
                Dim SpecificGuid As String = "d957563b-6cc7-11eb-9fe9-00155d5fed02"

                Dim alertActionID As Integer = getAlertTemplateID(DBHost, "ba508f3c-6cc7-11eb-9fe9-00155d5fed02")

                ' Reads bit 1 of the UC row and also requires blockType http_antimalware. Other
                ' block types in plugin_ixrotix_gz_history_uc never alert from this monitor,
                ' whatever the bit setting.
                Dim dataOut = "(SELECT (VALUE & 1) = 1  FROM plugin_ixrotix_gz_alerts WHERE `eventtype` = 'UC') = 1 AND `blockType` = 'http_antimalware' AND `lastBlocked` > DATE_FORMAT(DATE_ADD(UTC_TIMESTAMP(), INTERVAL -1 DAY), '%Y-%m-%dT%TZ')"

                Dim alertMessage As String = $"!!!Client: %clientname%{vbCrLf}Computer Name: %computername%{vbCrLf}%RESULT%"

                pQuueryParametersList.Clear()
                pQuueryParametersList.Add(New QueryParameter("@MonitorName", MonitorName))
                pQuueryParametersList.Add(New QueryParameter("@alertMessage", alertMessage))
                pQuueryParametersList.Add(New QueryParameter("@Interval", interval))
                pQuueryParametersList.Add(New QueryParameter("@Where", where))
                pQuueryParametersList.Add(New QueryParameter("@What", what))
                pQuueryParametersList.Add(New QueryParameter("@DataOut", dataOut))
                pQuueryParametersList.Add(New QueryParameter("@Comparor", comparator))
                pQuueryParametersList.Add(New QueryParameter("@LastScan", dateCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastFailed", dateFailCheck))
                pQuueryParametersList.Add(New QueryParameter("@IDField", IDFeld))
                pQuueryParametersList.Add(New QueryParameter("@AlertStyle", alertStyle))
                pQuueryParametersList.Add(New QueryParameter("@LastDate", dateNowCheck))
                pQuueryParametersList.Add(New QueryParameter("@LastUser", LastUser))
                pQuueryParametersList.Add(New QueryParameter("@TicketCategory", ticketCategory))
                pQuueryParametersList.Add(New QueryParameter("@AlertAction", alertActionID))
                pQuueryParametersList.Add(New QueryParameter("@Guid", SpecificGuid))

                pQuery.Parameters = pQuueryParametersList

                LogEvent("DEBUG: Creating Internal Monitor - " + MonitorName)

                SQL = "INSERT INTO `Agents` (`Name`, `LocID`, `ClientID`, `ComputerID`, `DriveID`, `CheckAction`, `AlertAction`, `AlertMessage`, `ContactID`, `interval`, `Where`, `What`, `DataOut`, `Comparor`, `DataIn`, `LastScan`, `LastFailed`, `FailCount`, `IDField`, `AlertStyle`, `Changed`, `Last_date`, `Last_User`, `ReportCategory`, `TicketCategory`, `Flags`, `GUID`, `WarningCount`, `AgentDefaultGUID`) VALUES (@MonitorName,0,0,0,0,0,@AlertAction,@alertMessage,0,@Interval,@Where,@What,@DataOut,@Comparor,'',@LastScan,@LastFailed,0,@IDField,@AlertStyle,0,@LastDate,@LastUser,0,@TicketCategory,0,@Guid,0,'')"
                pQuery.Query = SQL

                DBHost.ParameterizedNonQuery(pQuery)

                LogEvent("DEBUG: Resetting Newly Created Monitor - " + MonitorName)
                pQuueryParametersList.Add(New QueryParameter("@AgentID", getInternalMonitorID(DBHost, SpecificGuid)))

                pQuery.Parameters = pQuueryParametersList
                pQuery.Query = sql3
                DBHost.ParameterizedNonQuery(pQuery)

                pQuery.Query = sql4
                DBHost.ParameterizedNonQuery(pQuery)

            Else
                Dim MonitorName As String = "Ixrotix BridaTix - Web Traffic Scan Event"
                LogEvent("DEBUG: Internal Monitor Exists - " + MonitorName)
            End If

        Catch ex As Exception
            ' One Catch covers every block, so the first failure ends the method and the remaining
            ' monitors wait for the next run. When the message mentions a scalar query or
            ' non-query, the text last assigned to pQuery is also logged. That text is the failing
            ' statement only when the failing call used pQuery. A failure inside
            ' getAlertTemplateID or getInternalMonitorID logs the statement run before it.
            LogEvent("DEBUG: " & ex.Message)
            If ex.Message.Contains("scalar query") OrElse ex.Message.Contains("non-query") Then
                LogEvent("DEBUG-ALL: " & pQuery.Query)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates two nested script folders when they are missing: the plugin folder under an existing
    ''' folder found by a fixed GUID, then the ticket consolidation folder under the plugin folder.
    ''' Folders are found by GUID, and a Nothing result is treated as absent. Each insert is
    ''' followed by a fresh lookup, because the new folder's ID is assigned by the database and is
    ''' needed as the child's ParentID.
    ''' </summary>
    Public Sub BuildScriptFolders(ByVal DBHost As IDatabaseAccess)

        ' Only ParentID, Name and GUID are set, so every other scriptfolders column takes its
        ' table default.
        Dim sql1 As String = "INSERT INTO scriptfolders (`ParentID`, `Name`, `GUID`) VALUES(@ParentID, @Name, @GUID)"

        Try

            LogEvent("DEBUG-ALL: START BuildScriptFolders")

            ' The parent folder must already exist. If this lookup returns Nothing, reading
            ' defv.ID below throws, the Catch logs the error, and neither folder is created in
            ' that run.
            Dim defv As ScriptFolder = ScriptFolders.getScriptFolderByGUID(DBHost, Guid.Parse("8261b97d-eb72-4d61-8a76-827c805f4d29"))
            Dim VendorsFolder As ScriptFolder = ScriptFolders.getScriptFolderByGUID(DBHost, ScriptFolders.ScriptFolder_IxrotixGZ_Definition.GUID)
            Dim VendorsConsolidateFolder As ScriptFolder = ScriptFolders.getScriptFolderByGUID(DBHost, ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID)

            If VendorsFolder Is Nothing Then

                LogEvent("DEBUG: Creating Script Folder - " + ScriptFolders.ScriptFolder_IxrotixGZ_Definition.Name)

                ' Create the Ixrotix Script Folder
                Dim pQuueryParametersList1 As New List(Of IQueryParameter)
                pQuueryParametersList1.Add(New QueryParameter("@ParentID", defv.ID))
                pQuueryParametersList1.Add(New QueryParameter("@Name", ScriptFolders.ScriptFolder_IxrotixGZ_Definition.Name))
                pQuueryParametersList1.Add(New QueryParameter("@GUID", ScriptFolders.ScriptFolder_IxrotixGZ_Definition.GUID.ToString))
                setSQLValue(DBHost, sql1, pQuueryParametersList1)

                ' If the insert failed, setSQLValue has already logged the error and this lookup
                ' returns Nothing. The AndAlso test below then skips the child folder instead of
                ' inserting it with no parent.
                VendorsFolder = ScriptFolders.getScriptFolderByGUID(DBHost, ScriptFolders.ScriptFolder_IxrotixGZ_Definition.GUID)

            End If

            ' The child is created only when the plugin folder was found or has just been created.
            ' On a run where the plugin folder exists but the child is missing, only the child is
            ' inserted.
            If VendorsConsolidateFolder Is Nothing AndAlso VendorsFolder IsNot Nothing Then

                LogEvent("DEBUG: Creating Script Folder - " + ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.Name)

                ' Create the Ticket Consolidation Script Folder
                Dim pQuueryParametersList1 As New List(Of IQueryParameter)
                pQuueryParametersList1.Add(New QueryParameter("@ParentID", VendorsFolder.ID))
                pQuueryParametersList1.Add(New QueryParameter("@Name", ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.Name))
                pQuueryParametersList1.Add(New QueryParameter("@GUID", ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID.ToString))
                setSQLValue(DBHost, sql1, pQuueryParametersList1)

                VendorsConsolidateFolder = ScriptFolders.getScriptFolderByGUID(DBHost, ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID)

            End If

            Return
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

        Finally
            LogEvent("DEBUG-ALL: FINISH BuildScriptFolders")
        End Try

    End Sub

    ''' <summary>
    ''' Hands each of the four scripts in the list to Scripts.InsertScript, in list order, under a
    ''' single Try. An exception from one script skips the scripts after it until the next run.
    ''' FINISH is logged in Finally, so it is written on every exit.
    ''' </summary>
    Public Sub BuildScripts(ByVal DBHost As IDatabaseAccess)


        Try
            LogEvent("DEBUG-ALL: START BuildScripts")

            Dim ScriptList As New List(Of Script) From {
                Scripts.Script_TicketConsolidation_Antimalware,
                Scripts.Script_TicketConsolidation_HyperDetect,
                Scripts.Script_TicketConsolidation_NetworkAttackDefense,
                Scripts.Script_TicketConsolidation_EDR
            }

            For Each s As Script In ScriptList
                LogEvent("DEBUG: Validating Script: " + s.Name)
                Scripts.InsertScript(DBHost, s)
            Next

            Return
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

        Finally
            LogEvent("DEBUG-ALL: FINISH BuildScripts")
        End Try

    End Sub

    ''' <summary>
    ''' Passes the low, medium and high severity categories to
    ''' TicketCategories.InsertTicketCategory, in that order, with one Try around the loop. An
    ''' exception from one category skips the categories after it for this run. InsertTicketCategory
    ''' decides whether a category that is already present is skipped or updated.
    ''' </summary>
    Public Sub BuildTicketCategories(ByVal DBHost As IDatabaseAccess)

        Try
            LogEvent("DEBUG-ALL: START BuildTicketCategories")

            Dim ticketCategoriesList As New List(Of TicketCategory) From {
                TicketCategories.TicketCategory_Ixrotix_Severity_Low,
                TicketCategories.TicketCategory_Ixrotix_Severity_Medium,
                TicketCategories.TicketCategory_Ixrotix_Severity_High
            }

            For Each tc As TicketCategory In ticketCategoriesList
                LogEvent("DEBUG: Validating Ticket Category: " + tc.CategoryName)
                TicketCategories.InsertTicketCategory(DBHost, tc)
            Next

            Return
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

        Finally
            LogEvent("DEBUG-ALL: FINISH BuildTicketCategories")
        End Try

    End Sub


    ''' <summary>
    ''' Creates the pluginHash setting when it is missing and, in the same pass, converts four
    ''' stored settings from the form DecryptString reads to the form AesEncrypt writes. The
    ''' presence of pluginHash is the only guard, so the conversion runs once per database, and
    ''' later runs find the hash and skip the block entirely.
    ''' </summary>
    Public Sub generateHash(ByVal DBHost As IDatabaseAccess)

        Try

            LogEvent("DEBUG-ALL: START generateHash")

            ' Check that the hash value exists
            Dim ph As String = getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'pluginHash'", Nothing)

            If ph Is Nothing Then

                ' The hash is 32 random characters from Functions.GenerateRandomString,
                ' lowercased, and stored Base64-encoded. Because it is stored before the
                ' conversion steps, a failure later in this block is not retried: the next run
                ' finds pluginHash and skips everything.
                Dim ctlHash As String = Functions.GenerateRandomString(32).ToLower()
                Dim pq As New List(Of IQueryParameter)
                pq.Add(New QueryParameter() With {.Name = "@pluginHash", .Data = EncodeBase64(ctlHash)})
                setSQLValue(DBHost, "REPLACE INTO `plugin_ixrotix_gz_settings` (`name`, `value`) VALUES ('pluginHash', @pluginHash)", pq)

                ' Update Base64 encoded values to AES Encrypted
                Dim apiKey = DecryptString("<LEGACY_DECRYPTION_KEY>", getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIKEY'", Nothing), True)
                Dim accessUrl = DecryptString("<LEGACY_DECRYPTION_KEY>", getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIACCESSURL'", Nothing), True)
                Dim apiValidated = DecryptString("<LEGACY_DECRYPTION_KEY>", getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'APIVALIDATED'", Nothing), True)
                Dim defaultPackage = DecryptString("<LEGACY_DECRYPTION_KEY>", getSQLValue(DBHost, "SELECT `Value` FROM  `plugin_ixrotix_gz_settings` WHERE `Name` = 'DEFAULTPACKAGE'", Nothing), True)

                ' All five parameters go into the single list pq, so every UPDATE below receives
                ' all of them and binds only the name it uses. AesEncrypt runs for all four
                ' values, including any that came back as Nothing, but those results are written
                ' only when the decoded value is not Nothing.
                pq.Add(New QueryParameter() With {.Name = "@apiKey", .Data = AesEncrypt(DBHost, apiKey)})
                pq.Add(New QueryParameter() With {.Name = "@accessUrl", .Data = AesEncrypt(DBHost, accessUrl)})
                pq.Add(New QueryParameter() With {.Name = "@apiValidated", .Data = AesEncrypt(DBHost, apiValidated)})
                pq.Add(New QueryParameter() With {.Name = "@defaultPackage", .Data = AesEncrypt(DBHost, defaultPackage)})

                ' A value that came back as Nothing is not written, so its row, if one exists,
                ' keeps its current content.
                If apiKey IsNot Nothing Then
                    setSQLValue(DBHost, "UPDATE `plugin_ixrotix_gz_settings` SET `Value` = @apiKey WHERE `Name` = 'APIKEY'", pq)
                End If

                If accessUrl IsNot Nothing Then
                    setSQLValue(DBHost, "UPDATE `plugin_ixrotix_gz_settings` SET `Value` = @accessUrl WHERE `Name` = 'APIACCESSURL'", pq)
                End If

                If apiValidated IsNot Nothing Then
                    setSQLValue(DBHost, "UPDATE `plugin_ixrotix_gz_settings` SET `Value` = @apiValidated WHERE `Name` = 'APIVALIDATED'", pq)
                End If

                If defaultPackage IsNot Nothing Then
                    setSQLValue(DBHost, "UPDATE `plugin_ixrotix_gz_settings` SET `Value` = @defaultPackage WHERE `Name` = 'DEFAULTPACKAGE'", pq)
                End If

            End If

            Return
        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message)

        Finally
            LogEvent("DEBUG-ALL: FINISH generateHash")
        End Try

    End Sub

End Module

''' <summary>
''' Raised by GetSQLData when a cell cannot be cast to its property's type. It carries only a
''' message; the original InvalidCastException is not attached as an inner exception.
''' </summary>
Public Class InvalidDataModelDefinitionException
    Inherits Exception
    ''' <summary>
    ''' This is the only constructor declared, so the exception can only be created with a message.
    ''' </summary>
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
