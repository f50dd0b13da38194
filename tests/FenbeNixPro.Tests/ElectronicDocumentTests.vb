Imports System.Configuration
Imports System.Xml.Linq
Imports FenbeNix.Common

' Sending a document electronically as a calling program does: the document's XML print type, the
' trading partner's SFTP site from the settings.
Public Class ElectronicDocumentTests

    ''' <summary>
    ''' Every SFTP detail comes from the app settings, so the upload and the read-back check below
    ''' go to the same site with the same credentials.
    ''' </summary>
    Private ReadOnly s As Specialized.NameValueCollection = ConfigurationManager.AppSettings

    ''' <summary>
    ''' Sends SINV1001 as a calling program would. The print type is found from the document's own
    ''' type and format 3, and output goes to a new temporary folder. On return, strFile holds the
    ''' full path, with that folder put in front of the name the send gave back.
    ''' </summary>
    Private Function Send(strTemplate As String, blnCancelling As Boolean, blnTesting As Boolean, ByRef strFile As String) As Boolean
        Dim dl = Logon()
        Dim cETD As New clsElectronicTradingDetails With {.FTPSiteURL = s("FtpSiteURL"), .FTPPort = CInt(s("FtpPort")), .FTPUsername = s("FtpUsername"),
            .FTPPassword = s("FtpPassword"), .FTPPutFolder = s("FtpPutFolder"), .FtpUsePath = True}
        Dim strType As String = CStr(Scalar("SELECT DOCUMENT_TYPE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = 'SINV1001'"))
        ' Format 3 picks the XML print type for the document's type, with strType passed as the
        ' @P0 parameter.
        Dim intSeq As Integer = CInt(Scalar("SELECT SEQNO FROM DSDBA.PRINT_TYPES WHERE DOCUMENT_TYPE = @P0 AND PRINT_TYPE_FORMAT = 3", strType))
        ' A new GUID-named folder for each call keeps files from earlier runs from being taken for
        ' this run's output; the trailing separator lets file names be added straight on.
        Dim strFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "eTrading " & Guid.NewGuid.ToString("N"))).FullName & Path.DirectorySeparatorChar
        Dim strURL As String = "", strMessage As String = "", strResult As String = ""
        ' The send's Boolean result becomes the function's result; strFile comes back as a name
        ' inside strFolder, which the next line turns into a path.
        Send = clseTradingMessaging.SendDocumentElectronically(dl, cETD, clsFenbeNixCommonGlobals.gcPXSS, strType, intSeq, strTemplate, "SINV1001", blnCancelling,
            strFolder, dl.UserEmail, strURL, strFile, strMessage, strResult, False, blnTesting, strFolder & "debug.log")
        strFile = strFolder & strFile
    End Function

    Private Function CopiesPrinted() As Integer
        Return CInt(Scalar("SELECT COPIES_PRINTED FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = 'SINV1001'"))
    End Function

    <Fact>
    Public Sub DocumentIsSentAndMarkedPrinted()
        ' The count before sending is the baseline, because earlier runs have already raised it.
        Dim intCopies As Integer = CopiesPrinted(), strFile As String = ""
        Assert.True(Send(modMain.TemplatePath("Invoice.xml"), False, False, strFile))
        Assert.Equal(intCopies + 1, CopiesPrinted())
        ' The written file is parsed and checked for the document number, the buyer account, the
        ' item on the second line (index 1 counts from zero) and the gross total.
        Dim xInvoice As XElement = XElement.Load(strFile)
        Assert.Equal({"SINV1001", "ACME01", "GADGET", "1200.00"}, {xInvoice.<DocumentNo>.Value, xInvoice.<Buyer>.<Account>.Value,
            xInvoice.<Lines>.<Line>(1).<ItemId>.Value, xInvoice.<Totals>.<Gross>.Value})
        ' The put folder on the site must hold the same text as the local file, which shows the
        ' upload happened and not just the local write.
        Using sftp As New Renci.SshNet.SftpClient(s("FtpSiteURL"), CInt(s("FtpPort")), s("FtpUsername"), s("FtpPassword"))
            sftp.Connect()
            Assert.Equal(File.ReadAllText(strFile), sftp.ReadAllText(s("FtpPutFolder") & "/SINV1001.xml"))
        End Using
    End Sub

    <Fact>
    Public Sub CancellationInTestModeIsOnlyWritten()
        Dim intCopies As Integer = CopiesPrinted(), strFile As String = ""
        ' A cancellation sent in testing mode writes a file ending _Canx, but the printed count
        ' stays the same.
        Assert.True(Send(modMain.TemplatePath("Invoice.xml"), True, True, strFile))
        Assert.EndsWith("SINV1001_Canx.xml", strFile)
        Assert.Equal("SINV1001", XElement.Load(strFile).<DocumentNo>.Value)
        Assert.Equal(intCopies, CopiesPrinted())
    End Sub

    <Fact>
    Public Sub UnreadableTemplateIsReported()
        AnswerDialogs()
        ' A literal passed ByRef gives the call a temporary copy, so the file name it returns is
        ' discarded; exactly one message is expected, and it must say the template is not
        ' accessible.
        Assert.False(Send(modMain.TemplatePath("Missing.xml"), False, False, ""))
        Assert.Contains("is not accessible", Messages.Single())
    End Sub

End Class
