' Defines two script folder records with fixed GUIDs and looks a folder up in the scriptfolders
' table by its GUID. Both definitions start with ID and ParentID 0, while the lookup returns the
' stored row's IDs, name and GUID, or Nothing.
Imports LabTech

Module ScriptFolders

    Public ScriptFolder_IxrotixGZ_Definition As ScriptFolder = New ScriptFolder With {
        .ID = 0,
        .ParentID = 0,
        .Name = "Ixrotix BridaTix",
        .GUID = Guid.Parse("56bff70c-87a8-11eb-9fe9-00155d5fed02")
    }

    Public ScriptFolder_IxrotixGZ_TicketConsolidation_Definition As ScriptFolder = New ScriptFolder With {
        .ID = 0,
        .ParentID = 0,
        .Name = "Ticket Consolidation",
        .GUID = Guid.Parse("19a1056e-8839-11eb-b81e-0050569cadfd")
    }

    ''' <summary>
    ''' Reads only the first matching row. When no row matches, indexing row 0 throws, the catch
    ''' logs the message and the code falls through to Return Nothing, so a missing folder and a
    ''' query error look the same to the caller. The Finally log runs on both paths.
    ''' </summary>
    Public Function getScriptFolderByGUID(ByRef DBHost As Interfaces.IDatabaseAccess, ByVal Guid As Guid) As ScriptFolder
        Try
            LogEvent("DEBUG-ALL: START getScriptFolderByGUID", False, Nothing)
            Dim queryParameters As List(Of Interfaces.IQueryParameter) = New List(Of Interfaces.IQueryParameter) From {
            New Interfaces.QueryParameter With {
                .Name = "@GUID",
                .Data = Guid.ToString
            }
        }
            Dim parameterizedQuery As Interfaces.ParameterizedQuery3 = New Interfaces.ParameterizedQuery3 With {
            .Query = "SELECT `FolderID`, `ParentID`, `Name`, `GUID` from `scriptfolders` WHERE `GUID` = @GUID",
            .Parameters = queryParameters
        }

            Dim result As ScriptFolder = Nothing
            Using result_TableView As DataSet = DBHost.ParameterizedQuery(parameterizedQuery)
                result = New ScriptFolder With {
                .ID = result_TableView.Tables(0).Rows.Item(0).Item("FolderID"),
                .ParentID = result_TableView.Tables(0).Rows.Item(0).Item("ParentID"),
                .Name = result_TableView.Tables(0).Rows.Item(0).Item("Name"),
                .GUID = Guid.Parse(result_TableView.Tables(0).Rows.Item(0).Item("GUID"))
            }
                Return result
            End Using

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH getScriptFolderByGUID", False, Nothing)
        End Try

        Return Nothing
    End Function


End Module
