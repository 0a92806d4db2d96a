Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms

' The grid stand-in (issue ui-grid) under Xvfb, through the plug-in's own pages: rows of the host database shown,
' a check box clicked in a cell reaching the page's handler, rows ticked in the
' selector column reaching the page's selection check and its action.
<Collection("Own UI")>
Public Class UiGridTests
    ''' <summary>
    ''' One Host from the config file serves every test, and the shared constructor builds the
    ''' plug-in tables once.
    ''' </summary>
    Private Shared ReadOnly Host As ControlCenter.Host = ControlCenter.Host.FromConfig()

    Shared Sub New()
        SysaNex.Database.BuildDatabaseTables(Host)
    End Sub

    Private Shared Function Table(grid As DevExpress.XtraGrid.GridControl) As DataGridView
        ' The grid control must hold exactly one DataGridView child.
        Return grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>A left click on a cell, as the table raises it.</summary>
    Friend Shared Sub Click(grid As DevExpress.XtraGrid.GridControl, columnName As String, row As Integer)
        Dim t = Table(grid)
        ' The protected OnCellMouseClick is invoked by reflection so the cell-click handlers run
        ' as for a real left single click at point 2,2 in the cell, with no mouse input needed.
        GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(t, {New DataGridViewCellMouseEventArgs(t.Columns(columnName).Index, row, 2, 2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
    End Sub

    <Fact>
    Public Sub HistoryPage_ShowsTheDatabaseRowsInItsShownColumns()
        ' Deleting earlier rows with the marker threat name first keeps exactly one matching row
        ' across runs.
        SysaNex.Database.setSQLValue(Host, "DELETE FROM plugin_ixrotix_gz_history_ae WHERE threatName = 'grid-test';" &
            "INSERT INTO plugin_ixrotix_gz_history_ae (computerId, threatName, exploitTechnique, `action`, `timestamp`) VALUES (4, 'grid-test', 'ROP', 'blocked', '2026-05-25 21:35:54')", Nothing)
        Using form As New Form, page As New SysaNex.ucHistoryAE(Host, "", "", 3) With {.ComputerID = 4, .Dock = DockStyle.Fill}
            form.Controls.Add(page) : form.Show()
            ' The history is loaded explicitly, and DoEvents lets the binding reach the table
            ' before it is read.
            page.loadAntiexploitHistory()
            Application.DoEvents()
            Dim t = Table(page.GC_History_Antiexploit)
            Dim r = Enumerable.Range(0, t.RowCount).Single(Function(i) CStr(t("GC_History_Antiexploit_Name", i).FormattedValue) = "grid-test")
            ' The stored action "blocked" must be shown as "Blocked".
            Assert.Equal("Blocked", t("GC_History_Antiexploit_Action", r).FormattedValue)
            ' On a page opened for a single computer, the computer column is absent, and Technique
            ' and Name lead the column order.
            Assert.False(t.Columns.Contains("GC_History_Antiexploit_Computer"))
            Assert.Equal({"GC_History_Antiexploit_Technique", "GC_History_Antiexploit_Name"}, t.Columns.Cast(Of DataGridViewColumn)().Take(2).Select(Function(c) c.Name))
        End Using
    End Sub

    <Fact>
    Public Sub TickingEdrInACell_SwitchesOnItsPrerequisites()
        Using form As New Form, page As New SysaNex.ucClientSubscriptions(Host, "", "", Nothing, New ArrayList()) With {.Dock = DockStyle.Fill}
            form.Controls.Add(page) : form.Show()
            Dim dt As New DataTable()
            ' One client row has all three flags at 0, so any 1 after the click comes from the
            ' page's handler.
            For Each c In {"ClientID", "manageHyperDetect", "manageSandboxAnalyzer", "manageEventCorrelator"} : dt.Columns.Add(c, GetType(Integer)) : Next
            dt.Rows.Add(7, 0, 0, 0)
            page.GC_ClientSubscriptions.DataSource = dt
            ' Editing is switched on so the cell click can change the value.
            page.GV_ClientSubscriptions.OptionsBehavior.Editable = True
            Click(page.GC_ClientSubscriptions, "GCO_CA_EventCorrelator", 0)
            ' Ticking Event Correlator must also set Hyper Detect and Sandbox Analyzer to 1.
            Assert.Equal({1, 1, 1}, {dt.Rows(0)("manageEventCorrelator"), dt.Rows(0)("manageHyperDetect"), dt.Rows(0)("manageSandboxAnalyzer")})
        End Using
    End Sub

    <Fact>
    Public Sub TickingAPendingQuarantineItem_IsUndoneByThePage()
        Using form As New Form, page As New SysaNex.ucQuarantinedItems(Host, "", "") With {.Dock = DockStyle.Fill}
            form.Controls.Add(page) : form.Show()
            Dim dt As New DataTable()
            ' Two rows, with status 0 and status 16.
            dt.Columns.Add("actionStatusID", GetType(Integer)) : dt.Rows.Add(0) : dt.Rows.Add(16)
            page.GC_QuarantinedItems.DataSource = dt
            Dim closer As New Timer With {.Interval = 200}
            ' Every 200 ms the timer closes any other visible form, such as a prompt from the
            ' page, so a modal prompt cannot block the clicks below.
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form AndAlso f.Visible).ToList().ForEach(Sub(f) f.Close())
            closer.Start()
            Click(page.GC_QuarantinedItems, "DX$CheckboxSelectorColumn", 0)
            Click(page.GC_QuarantinedItems, "DX$CheckboxSelectorColumn", 1)
            closer.Stop()
            ' After both rows are ticked, only row 0 stays selected, because the page undid the
            ' tick on the row with status 16.
            Assert.Equal({0}, page.GV_QuarantinedItems.GetSelectedRows())
        End Using
    End Sub

    <Fact>
    Public Sub ComputerTickedInTheSelectorColumn_IsTheOneIncluded()
        ' The upsert makes sure computer 4 exists and is excluded, whatever earlier runs left
        ' behind.
        SysaNex.Database.setSQLValue(Host, "INSERT INTO plugin_ixrotix_gz_computers (computerId, excludeInstall) VALUES (4, 1) ON DUPLICATE KEY UPDATE excludeInstall = 1", Nothing)
        Using form As New Form, page As New SysaNex.ucDeploymentExclusions(Host, True, 3) With {.ClientID = 2, .Dock = DockStyle.Fill}
            form.Controls.Add(page) : form.Show()
            page.LoadExcludeComputerList()
            Dim view = page.GV_DeploymentExclusions
            ' The row handle of computer 4 is found by its ComputerID, so the grid's row order
            ' does not matter.
            Click(page.GC_DeploymentExclusions, "DX$CheckboxSelectorColumn", Enumerable.Range(0, view.RowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "ComputerID")) = 4))
            page.ActionDisableExclude(Nothing, Nothing)
            ' The loop pumps messages for up to 20 seconds until the background load finishes and
            ' the selection is cleared, and then reads the database.
            Dim until = Date.Now.AddSeconds(20)
            While (page.BW_LoadData.IsBusy OrElse view.SelectedRowsCount > 0) AndAlso Date.Now < until
                Application.DoEvents()
            End While
            Assert.Equal(0, CInt(SysaNex.Database.GetSQLDataSet(Host, "SELECT excludeInstall FROM plugin_ixrotix_gz_computers WHERE computerId = 4").Tables(0).Rows(0)(0)))
        End Using
    End Sub
End Class
