' The account enquiry as the start opens it, driven through its own handlers on the sample data.
Public Class EnquiryTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test and disposes it afterwards, so every
    ''' test starts on its own freshly opened enquiry screen.
    ''' </summary>
    Private ReadOnly frm As Form

    ''' <summary>
    ''' Opens the screen as the start does, answers its opening dialogs and turns debtors mode off,
    ''' so every test begins in the plain enquiry view.
    ''' </summary>
    Public Sub New()
        modMain.CreateScreen(Logon(), {"enquiry"}, frm)
        frm.Show()
        Application.DoEvents()
        AnswerDialogs()
        Ctl(Of CheckBox)("chkDebtorsMode").Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clearing the handler stops a dialog answer set by one test from answering dialogs in the
        ' next.
        DialogHandler = Nothing
        frm.Close()
    End Sub

    ''' <summary>
    ''' Finds a control by name anywhere among the nested containers; a name that is not found
    ''' throws at the (0) index, and a control of the wrong type fails the DirectCast.
    ''' </summary>
    Private Function Ctl(Of T As Control)(strName As String) As T
        Return DirectCast(frm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>
    ''' Column 0 is each item's own text, and higher numbers read subitems; for example, 1 gives the
    ''' account code in the account list.
    ''' </summary>
    Private Function Texts(strList As String, Optional intColumn As Integer = 0) As String()
        Return Ctl(Of ListView)(strList).Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(intColumn).Text).ToArray
    End Function

    ' Types the search and presses Enter, then picks the first account found.
    Private Function Search(strText As String) As String()
        Dim txt As TextBox = Ctl(Of TextBox)("txtAccountSearch")
        txt.Text = strText
        ' ChrW(13) is the Enter key, which the key handler treats as the signal to run the search.
        CallPrivate(frm, "txtAccountSearch_KeyPress", txt, New KeyPressEventArgs(ChrW(13)))
        ' The codes are read before the first item is selected, because selecting it loads that
        ' account into the tabs; an empty result throws at Items(0).
        Dim strFound() As String = Texts("lvwAccountList", 1)
        Ctl(Of ListView)("lvwAccountList").Items(0).Selected = True
        Return strFound
    End Function

    Private Sub DocsDays(strDays As String)
        Ctl(Of TextBox)("txtDocsDays").Text = strDays
        ' Calling the lost-focus handler directly applies the days as leaving the box would: it
        ' checks the entry and keeps it for the next time the screen opens.
        CallPrivate(frm, "txtDocsDays_LostFocus", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub FoundAccountFillsEveryTab()
        ' A span of 9999 days widens the documents tab, so the invoice shows whatever its age.
        DocsDays("9999")
        Assert.Equal({"ACME01"}, Search("AC*"))
        Assert.Equal("Acme Trading Ltd", Ctl(Of TextBox)("txtSummaryAccountName").Text)
        Assert.NotEmpty(Texts("lvwTurnover"))
        ' The invoice sits under the fifth age-band node (index 4), named by its document number
        ' and tagged "Doc:" followed by that number.
        Assert.Contains(Ctl(Of TreeView)("tvAgedDebt").Nodes(4).Nodes.Cast(Of TreeNode), Function(n) n.Name = "SINV1001" AndAlso CStr(n.Tag) = "Doc:SINV1001")
        Assert.Contains("SINV1001", Texts("lvwDocuments"))
        Assert.Contains("Statement sent by e-mail", Texts("lvwDiary"))
        Assert.Equal({"WIDGET"}, Texts("lvwItems"))
        Assert.Equal("Pays promptly", Ctl(Of TextBox)("txtAccountComments").Text)
        Assert.Equal("A1", Ctl(Of TextBox)("txtRef1").Text)
        ' In debtors mode the account has to be picked again before the unpaids list fills; column
        ' 1 of that list holds the document number.
        Ctl(Of CheckBox)("chkDebtorsMode").Checked = True
        Ctl(Of ListView)("lvwAccountList").Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "ACME01").Selected = True
        Assert.Contains("SINV1001", Texts("lvwUnpaids", 1))
        Ctl(Of CheckBox)("chkDebtorsMode").Checked = False
    End Sub

    ' The purchase ledger itself, and <All Ledgers>.
    <Theory>
    <InlineData("PL")>
    <InlineData("ALL")>
    Public Sub PurchaseModeFindsPurchaseAccounts(strLedger As String)
        Ctl(Of RadioButton)("rbPurchase").Checked = True
        ' The ledger combo is set by the value in its column 1, here either the purchase ledger or
        ' the all-ledgers entry.
        FenbeNix.Net.ssControls.SetComboValueFromColumn(Ctl(Of ComboBox)("cboLedger"), 1, strLedger, False)
        Assert.Equal({"SUPP01"}, Search("SUPP01"))
        Assert.Equal("Supply Co Ltd", Ctl(Of TextBox)("txtSummaryAccountName").Text)
        Ctl(Of RadioButton)("rbSales").Checked = True
    End Sub

    <Fact>
    Public Sub CommentsWithNoDocumentSelectedLeaveTheFormOpen()
        ' With no document selected, the comments handler must leave the form open and visible.
        CallPrivate(frm, "cmsDocumentsViewComments_Click", Nothing, EventArgs.Empty)
        Assert.True(frm.Visible)
    End Sub

    <Fact>
    Public Sub DaysBoxRefusesANonNumber()
        ' A non-number is refused with exactly one message, and the refresh button stays disabled.
        DocsDays("abc")
        Assert.Equal({"You must enter a valid number of days"}, Messages)
        Assert.False(Ctl(Of Button)("btnDocsRefresh").Enabled)
    End Sub

    <Fact>
    Public Sub AcceptedDaysAreRestoredNextTime()
        ' The accepted days are kept when the box loses focus, so a second screen opened
        ' afterwards starts with them.
        DocsDays("45")
        Dim frmNext As Form = Nothing
        modMain.CreateScreen(Logon(), {"enquiry"}, frmNext)
        frmNext.Show()
        Application.DoEvents()
        Assert.Equal("45", frmNext.Controls.Find("txtDocsDays", True)(0).Text)
        frmNext.Close()
    End Sub

    <Fact>
    Public Sub StatementIsSavedAsPdf()
        Search("ACME01")
        ' The expected path puts the statement picker's date, formatted year-month-day, and the
        ' account code into a file name in the general folder's Statements subfolder. The old file
        ' is deleted first, so a stale copy cannot pass the test.
        Dim strFile As String = Path.Combine(FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXNL.GeneralUDO, "Statements",
                                             "Statement " & Format(Ctl(Of DateTimePicker)("dtpStatement").Value, "yyyy-MM-dd") & " ACME01.pdf")
        File.Delete(strFile)
        Ctl(Of RadioButton)("rbPDF").Checked = True
        CallPrivate(frm, "btnStatement_Click", Nothing, EventArgs.Empty)
        ' Code page 28591 is Latin-1, one byte to a character, so the PDF's text reads back byte
        ' for byte.
        Dim strPdf As String = File.ReadAllText(strFile, Text.Encoding.GetEncoding(28591))
        Assert.StartsWith("%PDF", strPdf)
        Assert.Contains("Invoice SINV1001", strPdf)
    End Sub

    <Fact>
    Public Sub DiaryCommentIsAddedAndDeleted()
        ' A GUID makes the comment unique, so Single can find it in the list and the database
        ' count cannot match another run's comment.
        Dim strComment As String = "Diary test " & Guid.NewGuid.ToString("N")
        Search("ACME01")
        ' The comment dialog's only text box takes the comment, and OK accepts it.
        DialogHandler = Sub(dlg)
                            dlg.Controls.OfType(Of TextBox).Single.Text = strComment
                            dlg.DialogResult = DialogResult.OK
                        End Sub
        CallPrivate(frm, "cmsDiaryNewComment_Click", Nothing, EventArgs.Empty)
        Ctl(Of TabControl)("tabMain").SelectedTab = Ctl(Of TabPage)("tpDiary")
        Ctl(Of ListView)("lvwDiary").Items.Cast(Of ListViewItem).Single(Function(i) i.Text = strComment).Selected = True
        CallPrivate(frm, "cmsDiaryDeleteComment_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"Comment added.", "Comment deleted."}, Messages)
        Assert.DoesNotContain(strComment, Texts("lvwDiary"))
        ' LIKE with no wildcards matches the whole comment; a count of zero shows the delete
        ' reached the table and not just the list.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DSDBA.ACCOUNT_COMMENTS WHERE COMMENTS LIKE @P0", strComment)))
    End Sub

    <Fact>
    Public Sub DiaryIsSavedToExcel()
        ' The Diary Log workbooks already in the documents folder are listed first, so Except and
        ' Single can pick out the one new file.
        Dim strFolder As String = FenbeNix.Net.ssOpSysServices.ssFolderMyDocuments(False)
        Dim strBefore() As String = Directory.GetFiles(strFolder, "Diary Log*.xlsx")
        Search("ACME01")
        CallPrivate(frm, "cmsDiarySaveToExcel_Click", Nothing, EventArgs.Empty)
        ' A separate Excel session reads the saved workbook back: row 2, column 1 holds the title,
        ' and row 6, column 3 holds the first diary entry's fifth column.
        Dim cxl As New clsExcelApp
        cxl.StartSession(False, True)
        Dim strFile As String = Directory.GetFiles(strFolder, "Diary Log*.xlsx").Except(strBefore).Single
        Assert.True(cxl.OpenWorkbook(strFile, True))
        Assert.Equal("Screen Grid Print : Diary entries for account ACME01 on ledger SL", cxl.GetText(2, 1))
        Assert.Equal(Ctl(Of ListView)("lvwDiary").Items(0).SubItems(4).Text, cxl.GetText(6, 3))
        cxl.Quit()
        ' The workbook is deleted, so later runs start with the same set of diary logs.
        File.Delete(strFile)
    End Sub

End Class
