Imports System.Reflection
Imports System.Windows.Forms

' Bars, nav bar, tab and layout containers (issue ui-containers) through the dashboard and the EDR rule dialog, under Xvfb on the host stand-in's database.
<Collection("Own UI")>
Public Class UiContainersTests
    ''' <summary>
    ''' One Host from the config file serves every test. The shared constructor builds the plug-in
    ''' tables once, before the first test runs.
    ''' </summary>
    Private Shared ReadOnly Host As ControlCenter.Host = ControlCenter.Host.FromConfig()

    Shared Sub New()
        SysaNex.Database.BuildDatabaseTables(Host)
    End Sub

    Private Shared Sub Click(d As SysaNex.frmDashboard, link As String)
        ' Nav bar links are buttons found by their text. Single throws if no button, or more than
        ' one, carries that text.
        d.NBC.Controls.OfType(Of Button).Single(Function(b) b.Text = link).PerformClick()
    End Sub

    Private Shared Function Shown(item As DevExpress.XtraBars.BarItem, d As SysaNex.frmDashboard) As Boolean
        ' Each bar item is matched to the ToolStrip item whose Tag is that BarItem, in the one
        ' ToolStrip docked at the top, and that item's visibility is returned.
        Return d.SBDC_TOP.Controls.OfType(Of ToolStrip).Single().Items.Cast(Of ToolStripItem).Single(Function(i) i.Tag Is item).Visible
    End Function

    <Fact>
    Public Sub DashboardNavBar_SwitchesThePageAndItsBarButtons()
        Using d As New SysaNex.frmDashboard(Host)
            d.Show() : Application.DoEvents()
            Click(d, "Plugin Status")
            Assert.Equal("XTP_PluginStatus", d.XTC.SelectedTabPage.Name)
            Assert.True(Shown(d.BBI_Refresh, d))
            Click(d, "Plugin Settings")
            Assert.Equal("XTP_Configuration", d.XTC.SelectedTabPage.Name)
            Assert.True(Shown(d.BBI_SaveSettings, d))
            Assert.False(Shown(d.BBI_RuleAdd, d))
        End Using
    End Sub

    <Fact>
    Public Sub ReconfigureWithNoCompanySelected_ShowsTheWholeMessage()
        Using d As New SysaNex.frmDashboard(Host)
            d.Show() : Application.DoEvents()
            ' The message box is modal, so PerformClick blocks until it closes. The timer polls
            ' every 300 ms for a modal form, records its client width and closes it, which lets
            ' PerformClick return.
            Dim width = 0, t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If box IsNot Nothing Then t.Stop() : width = box.ClientSize.Width : box.Close()
                               End Sub
            t.Start()
            d.BBI_ChangeProduct.PerformClick()
            Assert.True(width > TextRenderer.MeasureText("You have not selected a company to modify", d.Font).Width)
        End Using
    End Sub

    <Fact>
    Public Sub EdrRuleDialog_ReadsBackTheCriteriaRowsInOrder()
        Using f As New SysaNex.FrmRuleEDR(Host, "", "", SysaNex.CustomRules.Enumerators.RuleTypes.DETECTION, SysaNex.FrmRuleEDR.WizardTypes.CreateRule)
            f.Show() : Application.DoEvents()
            Dim step1 = f.Controls.OfType(Of SysaNex.ucRule_EDR_Details).Single()
            ' A fresh Guid keeps the rule name unique across runs.
            step1.teName.EditValue = "UI containers " & Guid.NewGuid().ToString("N")
            step1.sbAddCriteria.PerformClick()
            ' Each criteria group becomes a map from an item's Tag to its control, with the
            ' untagged item keyed "delete". A repeated tag within one group would make
            ' ToDictionary throw.
            Dim rows = step1.criteriaGroups.Select(Function(g) g.Items.Cast(Of DevExpress.XtraLayout.LayoutControlItem).ToDictionary(Function(i) If(CStr(i.Tag), "delete"), Function(i) i.Control)).ToList()
            ' This reads the map captured above, so it still returns the old control for a row
            ' whose value editor has since been replaced.
            Dim value = Function(r As Integer) rows(r)("value")
            For r = 0 To 1
                CType(rows(r)("field"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = r
                ' Row 0 gets field 0 with relation 2, and row 1 gets field 1 with relation 0.
                CType(rows(r)("relation"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 2 - r * 2
            Next
            ' Relation 2 puts a TokenEdit in row 0's value slot.
            Assert.IsType(Of DevExpress.XtraEditors.TokenEdit)(step1.lcCriteria.GetItemByControl(rows(0)("relation")).Parent.Items.Cast(Of DevExpress.XtraLayout.LayoutControlItem).Single(Function(i) CStr(i.Tag) = "value").Control)
            CType(rows(0)("relation"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1
            ' Changing the relation swaps the value control, so it is looked up again through the
            ' layout rather than taken from rows.
            Dim newValue = step1.lcCriteria.GetItemByControl(rows(0)("relation")).Parent.Items.Cast(Of DevExpress.XtraLayout.LayoutControlItem).Single(Function(i) CStr(i.Tag) = "value").Control
            CType(newValue, DevExpress.XtraEditors.TextEdit).EditValue = "calc" : CType(value(1), DevExpress.XtraEditors.TextEdit).EditValue = "C:\Windows"
            ' The rows must stack top to bottom, with each field left of its relation.
            Assert.True(rows(0)("field").Top < rows(1)("field").Top AndAlso rows(1)("field").Right <= rows(1)("relation").Left)
            f.bbiContinue.PerformClick()
            ' customRule is a private field, read by reflection. The late-bound member access on
            ' the result that follows needs Option Strict Off.
            Dim rule = GetType(SysaNex.FrmRuleEDR).GetField("customRule", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            Dim criteria = CType(rule.settings.criteriaList, List(Of SysaNex.CustomRules.Models.CriteriaList))
            ' Relation 1 is expected to read "contains" and relation 0 "is", with list values
            ' joined by commas.
            Assert.Equal({"Process.Name contains calc", "Process.Path is C:\Windows"},
                         criteria.Select(Function(c) $"{c.field} {c.relation} {String.Join(",", CType(c.value, List(Of String)))}"))
        End Using
    End Sub
End Class
