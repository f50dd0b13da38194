' Excel and Outlook as the program drives them, through the Office stand-ins.
Public Class OfficeTests

    <Fact>
    Public Sub ExcelReportIsSavedAndReadsBack()
        ' A new Excel session that is quit before a second session opens the saved file, so the
        ' read-back at the end can only come from the file on disk and not from the first
        ' session's memory.
        Dim cxl As New clsExcelApp
        Assert.True(cxl.StartSession(False, True))
        Assert.Equal(2, cxl.CreateWorksheet(Logon(), "Report", True))
        cxl.WriteText(1, 1, "Account")
        cxl.WriteText(2, 1, "ACME01")
        Dim intLastRow As Integer = 40000
        ' The coloured range reaches row 40000, although only rows 1 and 2 hold text.
        cxl.SetRangeColour(2, intLastRow, 1, 2, False, clsExcelColours.xlColourYellow)
        ' SaveReport returns the path it actually used. A file from an earlier run may already
        ' hold this name, and the taken-name test shows that a different free name is then chosen,
        ' so the returned path is the one to open.
        Dim strFile As String = cxl.SaveReport(Path.Combine(Path.GetTempPath(), "FenbeNix report.xlsx"), 0, True)
        cxl.Quit()
        Dim cxlOpen As New clsExcelApp
        cxlOpen.StartSession(False, True)
        Assert.True(cxlOpen.OpenWorkbook(strFile, True))
        Assert.Equal("ACME01", cxlOpen.GetText(2, 1))
        cxlOpen.Quit()
    End Sub

    <Fact>
    Public Sub ReportSavedUnderATakenNameGetsAFreeName()
        ' The GUID makes the name unique to this run, so the only file in the way is the empty one
        ' created next.
        Dim strTaken As String = Path.Combine(Path.GetTempPath(), "FenbeNix taken " & Guid.NewGuid.ToString("N") & ".xlsx")
        File.WriteAllText(strTaken, "")
        Dim cxl As New clsExcelApp
        cxl.StartSession(False, True)
        cxl.CreateWorksheet(Logon(), "Report", True)
        Dim strSaved As String = cxl.SaveReport(strTaken, 0, True)
        cxl.Quit()
        Assert.NotEqual(strTaken, strSaved)
        Assert.True(File.Exists(strSaved))
    End Sub

    ' A batch of two: the first message opens the session, the last drops it.
    <Fact>
    Public Sub OutlookBatchReachesTheMailServer()
        ' The GUID subject keeps mails and log rows from earlier runs out of both counts below.
        Dim strSubject As String = "Outlook test " & Guid.NewGuid.ToString
        Dim dl = Logon()
        For Each blnFirst In {True, False}
            Assert.Equal("OK", clsAllAppsMessaging.SendAndLogMessage(blnFirst, Not blnFirst, dl.AppAndVersion(2), "127.0.0.1", dl.ConnectString, dl.LogonProgram, 0, "O",
                                                                      strSubject, "Body", dl.UserName, Now, dl.UserEmail, "customer@fenbenix.test"))
        Next
        ' The mail folder sits under FNX_RUN when that variable is set, and under a fixed
        ' temporary folder otherwise.
        Dim strMailFolder As String = Path.Combine(If(Environment.GetEnvironmentVariable("FNX_RUN"), "/tmp/fenbenix-pg"), "mail", "new")
        ' One mail file per pass of the loop, so two files carry this subject.
        Assert.Equal(2, Directory.GetFiles(strMailFolder).Count(Function(f) File.ReadAllText(f).Contains(strSubject)))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM PCSDBA.D_MESSAGING_LOG WHERE MESSAGE_SUBJECT = @P0", strSubject)))
    End Sub

    ' A send that fails leaves its attachment free for the next step, and is logged as failed.
    <Fact>
    Public Sub FailedSmtpSendReleasesItsAttachment()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "FenbeNix attachment " & Guid.NewGuid.ToString("N") & ".txt")
        File.WriteAllText(strFile, "Invoice")
        Dim dl = Logon()
        ' The .invalid domain never resolves, so the send fails and the returned text is an error
        ' rather than "OK".
        Assert.StartsWith("FenbeNix Common error", clsAllAppsMessaging.SendAndLogMessage(True, True, dl.AppAndVersion(2), "nosuchhost.invalid", dl.ConnectString, dl.LogonProgram, 0, "S",
                                                                                         "SMTP test", "Body", dl.UserName, Now, dl.UserEmail, "customer@fenbenix.test", strAttachmentOne:=strFile))
        ' An exclusive open throws if any handle to the attachment is still open, so this empty
        ' Using block fails the test unless the failed send released the file.
        Using New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
    End Sub

End Class
