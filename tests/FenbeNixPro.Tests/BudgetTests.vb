' Budget maintenance: a workbook created, opened, selected and posted through the form's own members.
Public Class BudgetTests

    Private Function OpenScreen(intDreamVersion As Integer) As Form
        Dim dl = Logon()
        dl.DreamVersion = intDreamVersion
        Dim frm As Form = Nothing
        modMain.CreateScreen(dl, {"budgets"}, frm)
        frm.Show()
        Application.DoEvents()
        AnswerDialogs()
        ' The options are kept in the registry between runs: start from the same ones each time.
        Ctl(frm, "rbNomsNoAcc").Checked = True
        Ctl(frm, "rbTrad").Checked = True
        Ctl(frm, "txtNomStart").Text = ""
        Ctl(frm, "chkExcZeros").Checked = True
        Ctl(frm, "txtNomEnd").Text = ""
        Ctl(frm, "chkRowWithNumbers").Checked = False
        Ctl(frm, "cboDP").Text = "2"
        Ctl(frm, "cboBudget").SelectedValue = "BUD"
        Ctl(frm, "cboYear").SelectedValue = "2025"
        Return frm
    End Function

    Private Function Ctl(frm As Form, strName As String) As Object
        Return GetPrivate(frm, "_" & strName)
    End Function

    ' The count and total of the lines posted to nominal 4000 in period 01 of 2025.
    Private Function Posted() As Decimal()
        Return {"COUNT(*)", "SUM(VALUE)"}.Select(Function(s) CDec(Scalar("SELECT " & s & " FROM SQSDBA.D_DETAILS" &
            " WHERE DOCTYPE = 'BUDG' AND NOMINAL = '4000' AND YEARCODE = '2025' AND PERIOD = '01' AND TRANTYPE = 'BUD'"))).ToArray
    End Function

    ' Creates the workbook strName and opens it.
    Private Function CreateAndOpen(frm As Form, strName As String) As Object
        Dim strFile = GetPrivate(frm, "mstrDataLocation") & strName & ".xlsx"
        File.Delete(strFile)
        DialogHandler = Sub(f)
                            f.Controls.OfType(Of TextBox).First.Text = strName
                            f.DialogResult = DialogResult.OK
                        End Sub
        CallPrivate(frm, "frmBudgetMaintenance_TakeActionNow")
        Assert.True(File.Exists(strFile))
        CallPrivate(frm, "GetSpreadsheet", strFile)
        Return GetPrivate(frm, "cxlo")
    End Function

    ' Nominal 5000 has no figures in 2025: skipped with zero values left out (301), listed on
    ' version 0, which has no such option. The row with column numbers is not posted.
    <Theory>
    <InlineData(0, False)>
    <InlineData(301, False)>
    <InlineData(301, True)>
    Public Sub CreatesOpensAndPostsABudgetWorkbook(intDreamVersion As Integer, blnRowWithNumbers As Boolean)
        Dim frm = OpenScreen(intDreamVersion)
        Ctl(frm, "chkRowWithNumbers").Checked = blnRowWithNumbers
        Dim strName = "Budget test " & intDreamVersion & blnRowWithNumbers
        Dim cx = CreateAndOpen(frm, strName)
        Dim r As Integer = If(blnRowWithNumbers, 9, 8)
        Assert.Equal({"FenbeNix", "9999", "2025", "01", "12", "4000", "Sales", "-10000.00", If(intDreamVersion = 0, "5000", "7000")},
                     {cx.GetText(1, 1), cx.GetText(4, 1), cx.GetText(1, 9), cx.GetText(2, 9), cx.GetText(6, 20), cx.GetText(r, 1), cx.GetText(r, 6), cx.GetText(r, 9), cx.GetText(r + 1, 5)})
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        CallPrivate(frm, "bltPost_Click", Nothing, EventArgs.Empty)
        Assert.Contains("Posting Complete", Messages)
        Assert.Equal({1D, -10000D}, Posted())

        ' Posting the cell again replaces its document rather than adding a second, and a workbook
        ' created afterwards shows the ledger's new figure.
        cx.WriteText(r, 9, "1250")
        cx.SelectCell(r, 9, True)
        CallPrivate(frm, "bltPost_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, Messages.Where(Function(m) m = "Posting Complete").Count)
        Assert.Equal({1D, 1250D}, Posted())
        cx = CreateAndOpen(frm, strName & " again")
        Assert.Equal(If(intDreamVersion = 0, "-10000.00", "1250.00"), cx.GetText(r, 9))

        ' The ledger's figure is put back for the other cases.
        cx.WriteText(r, 9, "-10000")
        cx.SelectCell(r, 9, True)
        CallPrivate(frm, "bltPost_Click", Nothing, EventArgs.Empty)
        frm.Close()
    End Sub

    <Fact>
    Public Sub NoYearGivesItsMessageAndNoWorkbook()
        Dim frm = OpenScreen(301)
        Ctl(frm, "cboYear").SelectedIndex = 0
        DialogHandler = Sub(f) f.DialogResult = DialogResult.Cancel
        CallPrivate(frm, "frmBudgetMaintenance_TakeActionNow")
        Assert.Equal({"You must select a year to process."}, Messages)
        Assert.Null(GetPrivate(frm, "cxln"))
        frm.Close()
    End Sub

End Class
