' The print dialog as the document list opens it ("Print document"): each print kind through
' CreatePrint, the copy counted, e-mailing the print and one of the dialog's checks.
Public Class PrintDialogTests
    Implements IDisposable

    Private ReadOnly frmList As Form

    ''' <summary>
    ''' CreateScreen fills frmList. Show and DoEvents let the list load before a test selects from
    ''' it, and AnswerDialogs clears Messages and starts the answering timer afresh for each test
    ''' instance.
    ''' </summary>
    Public Sub New()
        modMain.CreateScreen(Logon(), {"documents", "SL", "ACME01"}, frmList)
        frmList.Show()
        Application.DoEvents()
        AnswerDialogs()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer outlives this instance, so the handler is cleared to stop later ticks from
        ' driving this test's closures.
        DialogHandler = Nothing
        frmList.Close()
    End Sub

    ' Picks SINV1002 and "Print document"; in the dialog the format, the print type, "PDF", "Save" and
    ' the e-mail address ("" for Don't Email), then OK. A dialog left open by a check is cancelled.
    Private Function Print(strFormat As String, strPrintType As String, strEmail As String, Optional blnPdf As Boolean = False) As String
        DirectCast(frmList.Controls.Find("lvwDocuments", True)(0), ListView).FindItemWithText("SINV1002").Selected = True
        Dim ucOptions As ucProPrintOptions = Nothing, blnOK As Boolean
        ' The timer calls this for every modal form on each tick. The first call captures the
        ' options control and queues the settings with BeginInvoke, so they run after the handler
        ' returns and setting DialogResult to OK closes the dialog.
        DialogHandler = Sub(frm)
                            If ucOptions Is Nothing Then
                                Dim Find = Function(strName As String) frm.Controls.Find(strName, True)(0)
                                ucOptions = DirectCast(Find("UcPrintOptions1"), ucProPrintOptions)
                                frm.BeginInvoke(Sub()
                                                    DirectCast(Find(strFormat), RadioButton).Checked = True
                                                    DirectCast(Find("cboPrintType"), ComboBox).Text = strPrintType
                                                    DirectCast(Find("rbPrint"), RadioButton).Checked = True
                                                    DirectCast(Find("chkPDF"), CheckBox).Checked = blnPdf
                                                    If strEmail = "" Then DirectCast(Find("rbEmailNone"), RadioButton).Checked = True Else Find("txtEmailManual").Text = strEmail
                                                    frm.DialogResult = DialogResult.OK
                                                    blnOK = True
                                                End Sub)
                            ElseIf blnOK AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm") Then
                                frm.DialogResult = DialogResult.Cancel
                            End If
                        End Sub
        ' The click handler is called directly. It blocks in the dialog's modal loop while the
        ' timer's ticks drive it, and returns once the dialog closes.
        CallPrivate(frmList, "cmsDocumentsPrintDocument_Click", Nothing, EventArgs.Empty)
        Return ucOptions.OutputFile
    End Function

    Private Function Copies() As Integer
        Return CInt(Scalar("SELECT COPIES_PRINTED FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = 'SINV1002'"))
    End Function

    <Theory>
    <InlineData("rbText", "Invoice (text)")>
    <InlineData("rbWord", "Invoice (Word)")>
    <InlineData("rbOtherUDO", "Invoice (HTML)")>
    <InlineData("rbOtherUDO", "Invoice (XML, electronic)")>
    <InlineData("rbExcel", "Invoice (Excel)")>
    <InlineData("rbExcel", "Invoice (Excel)", True)>
    Public Sub EachKindPrintsTheDocumentOnce(strFormat As String, strPrintType As String, Optional blnPdf As Boolean = False)
        ' The count is read before printing, so the last assert checks that this print added
        ' exactly one copy.
        Dim intCopies As Integer = Copies()
        Dim strFile As String = Print(strFormat, strPrintType, "", blnPdf)
        Dim strText As String
        If blnPdf Then
            ' The PDF is written beside the output file with the .pdf extension and is read as
            ' text, so its uncompressed strings can be searched.
            strText = File.ReadAllText(Path.ChangeExtension(strFile, ".pdf"), Text.Encoding.GetEncoding(28591))
        ElseIf strFormat = "rbExcel" Then
            Dim cxl As New clsExcelApp
            cxl.StartSession(False, True)
            cxl.OpenWorkbook(strFile, True)
            ' Three cells are joined so that the checks below can run on one string.
            strText = cxl.GetText(1, 5) & cxl.GetText(5, 2) & cxl.GetText(8, 1)
            cxl.Quit()
        Else
            strText = File.ReadAllText(strFile)
        End If
        Assert.Contains("SINV1002", strText)
        Assert.Contains("Acme Depot", strText)
        Assert.Contains("WIDGET", strText)
        ' "<<" would mark a tag left unreplaced. PDF output is skipped because PDF syntax itself
        ' uses "<<".
        If Not blnPdf Then Assert.DoesNotContain("<<", strText)
        Assert.Equal(intCopies + 1, Copies())
    End Sub

    <Fact>
    Public Sub PrintIsMailedToEachRecipientAndLogged()
        ' Two addresses joined by "; ", each unique to this run, so only this test's mails match
        ' the filter below.
        Dim strTo As String = "a" & Guid.NewGuid.ToString("N") & "@acme.test; b" & Guid.NewGuid.ToString("N") & "@acme.test"
        Dim strFile As String = Print("rbText", "Invoice (text)", strTo)
        Assert.Contains(Messages, Function(s) s.StartsWith("Message sent successfully via your organisation's mail server"))
        ' Trim removes the space after each semicolon before a mail is matched against either
        ' address.
        Dim strMails() As String = Directory.GetFiles(Path.Combine(If(Environment.GetEnvironmentVariable("FNX_RUN"), "/tmp/fenbenix-pg"), "mail", "new")).
            Select(AddressOf File.ReadAllText).Where(Function(s) strTo.Split(";"c).Any(Function(a) s.Contains(a.Trim))).ToArray
        Assert.Equal(2, strMails.Length)
        ' Each mail must name the printed file, which shows the print went out with it.
        Assert.All(strMails, Sub(s) Assert.Contains(Path.GetFileName(strFile), s))
        ' The log row stores the whole recipient string, semicolon included, as RECIPIENT_TO.
        Assert.Equal("OK", Scalar("SELECT MESSAGE_RESULT FROM PCSDBA.D_MESSAGING_LOG WHERE RECIPIENT_TO = @P0", strTo))
    End Sub

    <Fact>
    Public Sub BadAddressKeepsTheDialogOpenAndPrintsNothing()
        Dim intCopies As Integer = Copies()
        ' An address without "@" fails the dialog's check. The handler then cancels the still-open
        ' dialog, and the returned path is not used.
        Print("rbText", "Invoice (text)", "accounts.acme.test")
        Assert.Equal({"The email address entered/selected (accounts.acme.test) is invalid!"}, Messages)
        Assert.Equal(intCopies, Copies())
    End Sub

End Class
