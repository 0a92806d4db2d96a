''' <summary>
''' Lists the issues of one PSA mapping row (the flags HasIssueHelper set), naming the old and new
''' companies where a company changed. Opened from the issues button of the PSA Mappings grid.
''' </summary>
Public Class frmSeeIssues

    ''' <summary>
    ''' The four company names are used only in the two company-changed messages; the other messages
    ''' are fixed text.
    ''' </summary>
    Public Sub New(gzCompanyOld As String, manageCompanyOld As String, gzCompanyNew As String, manageCompanyNew As String, issues As MappingIssueDisplayTypes)
        InitializeComponent()

        ' An empty or missing old name gives the replacement wording instead. For example, side
        ' "PSA", old "" and new "X" give: The PSA company was replaced; it is now "X".
        Dim changed = Function(side As String, oldName As String, newName As String) _
            If(String.IsNullOrEmpty(oldName), $"The {side} company was replaced; it is now ""{newName}"".", $"The {side} company changed from ""{oldName}"" to ""{newName}"".")
        ' Each key must have a distinct flag value, since the collection initializer adds entries
        ' one by one and a repeated key throws while the form is being built.
        Dim texts As New Dictionary(Of MappingIssueDisplayTypes, String) From {
            {MappingIssueDisplayTypes.GZCompanyChanged, changed("BridaTix", gzCompanyOld, gzCompanyNew)},
            {MappingIssueDisplayTypes.PSACompanyChanged, changed("PSA", manageCompanyOld, manageCompanyNew)},
            {MappingIssueDisplayTypes.GZCompanyNotFound, "The mapped BridaTix company no longer exists."},
            {MappingIssueDisplayTypes.PSACompanyNotFound, "The PSA company no longer exists."},
            {MappingIssueDisplayTypes.InvalidMapping, "There is a problem with the ConnectWise Automate client of this mapping."},
            {MappingIssueDisplayTypes.MappingConfirmRequired, "The mapping has not been confirmed yet: update it to save it."},
            {MappingIssueDisplayTypes.InvalidCompanyStatusForTicketsIssue, "The status of the PSA company does not allow tickets."},
            {MappingIssueDisplayTypes.AgreementTypeNotFound, "The default agreement type no longer exists in the PSA."},
            {MappingIssueDisplayTypes.ProductNotFound, "The default product no longer exists in the PSA."},
            {MappingIssueDisplayTypes.AgreementTypeMismatch, "The PSA company has no agreement of the default type in the selected statuses."},
            {MappingIssueDisplayTypes.BillStartDateInTheFuture, "The bill start date of the agreement is in the future."},
            {MappingIssueDisplayTypes.UnknownIssue, "The PSA relay reported an unknown issue."}
        }
        ' Each key is tested against the issues flags with a bitwise And, and each set flag
        ' becomes one bullet line. If issues holds two flags, two lines are joined by a newline;
        ' if it holds none, the text is empty.
        ME_Issues.EditValue = String.Join(Environment.NewLine, texts.Where(Function(t) (issues And t.Key) <> 0).Select(Function(t) "• " & t.Value))
    End Sub

    Private Sub frmSeeIssues_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.favicon
    End Sub

    Private Sub BBI_Close_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BBI_Close.ItemClick
        Me.Close()
    End Sub
End Class
