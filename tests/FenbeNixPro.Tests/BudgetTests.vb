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
        Ctl(frm, "txtNomStart").Text = "4"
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

    <Theory>
    <InlineData(0)>
    <InlineData(301)>
    Public Sub CreatesOpensAndPostsABudgetWorkbook(intDreamVersion As Integer)
        Dim frm = OpenScreen(intDreamVersion)
        Dim strName = "Budget test " & intDreamVersion
        Dim strFile = GetPrivate(frm, "mstrDataLocation") & strName & ".xlsx"
        File.Delete(strFile)
        DialogHandler = Sub(f)
                            f.Controls.OfType(Of TextBox).First.Text = strName
                            f.DialogResult = DialogResult.OK
                        End Sub
        CallPrivate(frm, "frmBudgetMaintenance_TakeActionNow")
        Assert.True(File.Exists(strFile))

        CallPrivate(frm, "GetSpreadsheet", strFile)
        Dim cx = GetPrivate(frm, "cxlo")
        Assert.Equal({"FenbeNix", "9999", "2025", "01", "12", "4000", "Sales", "-10000.00", ""},
                     {cx.GetText(1, 1), cx.GetText(4, 1), cx.GetText(1, 9), cx.GetText(2, 9), cx.GetText(6, 20), cx.GetText(8, 1), cx.GetText(8, 6), cx.GetText(8, 9), cx.GetText(9, 5)})
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        CallPrivate(frm, "bltPost_Click", Nothing, EventArgs.Empty)
        Assert.Contains("Posting Complete", Messages)
        Assert.Equal({1D, -10000D}, Posted())

        ' Posting the cell again replaces its document rather than adding a second.
        cx.SelectCell(8, 9, True)
        CallPrivate(frm, "bltPost_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, Messages.Where(Function(m) m = "Posting Complete").Count)
        Assert.Equal({1D, -10000D}, Posted())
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
