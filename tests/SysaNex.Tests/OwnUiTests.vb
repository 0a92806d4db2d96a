Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

' The own screens and UI helpers of SysaNex under Xvfb, on the host stand-in's
' database with the plug-in's tables built as the database agent builds them. They run alone: a modal
' message box and a worker-driven page next to other threads' windows bring Mono's toolkit down.
<CollectionDefinition("Own UI", DisableParallelization:=True)>
Public Class OwnUiCollection
End Class

''' <summary>
''' Sharing the "Own UI" collection with HostConsoleTests runs these tests one after another and,
''' through the definition, never alongside another collection.
''' </summary>
<Collection("Own UI")>
Public Class OwnUiTests
    ''' <summary>
    ''' One host read from configuration serves the shared constructor and every test.
    ''' </summary>
    Private Shared ReadOnly Host As ControlCenter.Host = ControlCenter.Host.FromConfig()

    ''' <summary>
    ''' The plug-in's tables are built once, before the first test of the class.
    ''' </summary>
    Shared Sub New()
        SysaNex.Database.BuildDatabaseTables(Host)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row of the first table, for single-value queries.
    ''' </summary>
    Private Shared Function Value(sql As String) As Object
        Return SysaNex.Database.GetSQLDataSet(Host, sql).Tables(0).Rows(0)(0)
    End Function

    <Fact>
    Public Sub CenteredMessageBoxForm_CentresTheNextMessageBoxOnTheOwner()
        ' With bounds 40,30,700,500 the owner's centre is (40 + 700 \ 2, 30 + 500 \ 2) = (390,
        ' 280), which the asserts below expect of the message box.
        Using owner As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(40, 30, 700, 500)}
            owner.Show()
            Dim centre As Point
            ' A WinForms timer ticks on the UI thread even while MsgBox runs its modal loop, so it
            ' can find the box, record its centre and close it, which lets MsgBox return.
            Dim t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot owner AndAlso f.Visible)
                                   If box Is Nothing Then Return
                                   ' The timer is stopped before the box is closed so a later tick
                                   ' cannot measure another form.
                                   t.Stop() : centre = New Point(box.Left + box.Width \ 2, box.Top + box.Height \ 2) : box.Close()
                               End Sub
            t.Start()
            ' The box is shown while the CenteredMessageBoxForm is alive, tied to the same owner.
            Using New SysaNex.CenteredMessageBoxForm(owner)
                MsgBox("centred", MsgBoxStyle.Exclamation, "Ixrotix BridaTix")
            End Using
            ' One pixel either side allows for rounding in the centring.
            Assert.InRange(centre.X, 389, 391)
            Assert.InRange(centre.Y, 279, 281)
        End Using
    End Sub

    <Fact>
    Public Sub PushedMalwareEvent_ShowsOnTheComputersMalwarePage()
        ' Earlier copies are deleted, then one row for computer 4 and one for computer 1 are
        ' inserted; MariaDB reads '\\' in a literal as one backslash, so the stored path is
        ' C:\eicar.com.
        SysaNex.Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_history_malware WHERE malwareName = 'EICAR-Test-File';" &
            "INSERT INTO plugin_ixrotix_gz_history_malware (computerId, malwareName, malwareType, filePath, finalStatus, `timestamp`) VALUES " &
            "(4, 'EICAR-Test-File', 'virus', 'C:\\eicar.com', 'deleted', '2026-05-25T21:35:54.123Z'), (1, 'EICAR-Test-File', 'virus', 'C:\\other.com', 'blocked', '2026-05-26T08:00:00.000Z')", Nothing)
        ' With ComputerID set to 4, the Single below proves computer 1's row is filtered out.
        Using page As New SysaNex.ucHistoryMalware(Host, "", "", 3) With {.ComputerID = 4}
            page.loadMalwareHistory()
            Dim view = page.GV_History_Malware
            Dim shown = Enumerable.Range(0, view.RowCount).Where(Function(h) CStr(view.GetRowCellValue(h, "malwareName")) = "EICAR-Test-File").ToList()
            ' The page shows the type and status capitalised ("virus" as "Virus") and derives
            ' detectedOn from the stored timestamp; formatting to seconds drops its .123
            ' milliseconds.
            Assert.Equal({"C:\eicar.com", "Virus", "Deleted", "2026-05-25 21:35:54"},
                         {view.GetRowCellValue(shown.Single(), "filePath"), view.GetRowCellValue(shown(0), "malwareType"), view.GetRowCellValue(shown(0), "finalStatus"), CDate(view.GetRowCellValue(shown(0), "detectedOn")).ToString("yyyy-MM-dd HH:mm:ss")})
            ' On this page for one computer the grid's computer column is expected hidden.
            Assert.False(page.GC_History_Malware_Computer.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FirewallPage_NamesTheProtocolOfABlock()
        ' Protocol ID 6 is expected to show as TCP, while 99 has no name and shows as the number
        ' itself; the assertion also fixes the order of the two rows.
        SysaNex.Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_history_fw WHERE applicationPath = 'C:\\fw-test.exe';" &
            "INSERT INTO plugin_ixrotix_gz_history_fw (computerId, status, applicationPath, sourceIp, localPort, protocolId, lastBlocked, `count`) VALUES " &
            "(2, 'blocked', 'C:\\fw-test.exe', '10.0.0.9', '445', '6', '2026-05-25 21:35:54', 3), (2, 'blocked', 'C:\\fw-test.exe', '10.0.0.9', '9', '99', '2026-05-24 10:00:00', 1)", Nothing)
        Using page As New SysaNex.ucHistoryFW(Host, "", "", 1) With {.ClientID = 1}
            page.loadFirewallHistory()
            Dim view = page.GV_History_FW
            Dim rows = Enumerable.Range(0, view.RowCount).Where(Function(h) CStr(view.GetRowCellValue(h, "applicationPath")) = "C:\fw-test.exe").
                Select(Function(h) $"{view.GetRowCellValue(h, "status")} {view.GetRowCellValue(h, "protocol")}:{view.GetRowCellValue(h, "localPort")}")
            Assert.Equal({"Blocked TCP:445", "Blocked 99:9"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub ExcludingASelectedComputer_WritesItsExclusion()
        ' Computer 4 is made to exist with excludeInstall 0, whether or not a row was already
        ' there.
        SysaNex.Database.setSQLValue(Host, "INSERT INTO plugin_ixrotix_gz_computers (computerId, excludeInstall) VALUES (4, 0) ON DUPLICATE KEY UPDATE excludeInstall = 0", Nothing)
        ' The page is docked inside a form that is shown, the way it appears in the console.
        Using form As New Form, page As New SysaNex.ucDeploymentExclusions(Host, True, 3) With {.ClientID = 2, .Dock = DockStyle.Fill}
            form.Controls.Add(page) : form.Show()
            page.LoadExcludeComputerList()
            Dim view = page.GV_DeploymentExclusions
            ' The row handle is looked up afresh each time because the grid is reloaded after the
            ' action.
            Dim row = Function() Enumerable.Range(0, view.RowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "ComputerID")) = 4)
            Assert.Equal("No", view.GetRowCellValue(row(), "Excluded"))
            view.SelectRow(row())

            ' The action finishes on the BW_LoadData worker; the loop pumps messages so its
            ' completion can run on the UI thread, and waits until the worker is idle and the
            ' selection cleared, or 20 seconds have passed.
            page.actionEnableExclude(Nothing, Nothing)
            Dim until = Date.Now.AddSeconds(20)
            While (page.BW_LoadData.IsBusy OrElse view.SelectedRowsCount > 0) AndAlso Date.Now < until
                Application.DoEvents()
            End While

            ' The exclusion must reach both the database and the reloaded grid.
            Assert.Equal(1, CInt(Value("SELECT excludeInstall FROM plugin_ixrotix_gz_computers WHERE computerId = 4")))
            Assert.Equal("Yes", view.GetRowCellValue(row(), "Excluded"))
        End Using
    End Sub

    <Fact>
    Public Sub CheckStatus_ShowsWhetherThePluginHasIssues()
        Using page As New SysaNex.ucPluginStatus(Host, Nothing)
            ' Disabling the plug-in's row by its Guid is the issue CheckStatus must detect;
            ' Finally restores it even if CheckStatus throws.
            SysaNex.Database.setSQLValue(Host, "UPDATE plugins SET `Enable` = 0 WHERE `Guid` = '" & SysaNex.Globals.pluginGuid.ToString() & "'", Nothing)
            Try
                page.CheckStatus()
            Finally
                SysaNex.Database.setSQLValue(Host, "UPDATE plugins SET `Enable` = 1 WHERE `Guid` = '" & SysaNex.Globals.pluginGuid.ToString() & "'", Nothing)
            End Try
            ' The label is read after the plug-in is re-enabled, so it holds what CheckStatus
            ' wrote during the disabled state.
            Assert.StartsWith("Issues were detected", page.LBL_Status.Text)
        End Using
    End Sub

End Class
