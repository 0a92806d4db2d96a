Imports System.Windows.Forms

' The scan-task dialog opens on the UI library stand-in, takes a scan type in its look-up editor and
' builds the default task name from what the editors hold when Scan is clicked.
Public Class UiCoreTests
    <Fact>
    Public Sub CreateScanTask_DefaultNameComesFromTheChosenScanType()
        Using f As New SysaNex.frmCreateScanTask(Nothing, "", "", 0)
            f.Show()
            Assert.Equal("Quick Scan", f.LUE_scanType.Text)
            f.LUE_scanType.Controls.OfType(Of ComboBox)().Single().SelectedIndex = 1
            f.BBI_Scan.PerformClick()
            Assert.Equal("2", f.LUE_scanType.EditValue)
            Assert.Equal($"Full Scan from ConnectWise Automate {Date.Now:yyyy-MM-dd}", f.TE_scanTaskName.Controls.OfType(Of TextBox)().Single().Text)
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub
End Class
