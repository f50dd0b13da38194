Imports System.Data.SqlClient
Imports FenbeNix.Common
Imports FenbeNix.Common.clsFenbeNixCommonGlobals

' The program's start: builds the logon and the settings objects from the program's settings
' and opens the screen named by its first argument.
Public Module modMain

    ''' <summary>
    ''' The usage lines that Main prints when CreateScreen returns False; each name and argument
    ''' list mirrors one Case key in CreateScreen, so adding a screen means changing both places.
    ''' </summary>
    Private ReadOnly mstrScreens As String() = {
        "documents <ledger> <account>      the account's documents, to print or e-mail",
        "enquiry                           account enquiry",
        "budgets                           budget maintenance",
        "viewer <document no>              a document in the report viewer",
        "quote <quotation no> <revision>   a quotation in the report viewer",
        "statement <ledger> <account> [as-at date]",
        "remittance <ledger> <account> <pay list>"}

    ''' <summary>
    ''' Returns 1 after printing the usage text, otherwise 0; the message loop runs only when
    ''' CreateScreen yields a form, so a viewer that has already closed itself ends the program at
    ''' once with 0.
    ''' </summary>
    Public Function Main(args As String()) As Integer
        ' CreateLogon must run before CreateScreen because it fills the gcPXNL, gcPXSS and
        ' gstrOutputFolderPrints globals that the screens and their handlers read.
        Dim dl As clsDatabaseLogon = CreateLogon()
        Dim frm As Form = Nothing
        If Not CreateScreen(dl, args, frm) Then
            Console.WriteLine("Usage: FenbeNixPro <screen> [arguments]" & vbLf & "Screens:" & vbLf & "  " & String.Join(vbLf & "  ", mstrScreens))
            Return 1
        End If
        If frm IsNot Nothing Then Application.Run(frm)
        Return 0
    End Function

    Public Function CreateLogon() As clsDatabaseLogon
        Dim s As My.MySettings = My.Settings
        ' A separator is appended because the log paths below are built by plain concatenation;
        ' with a temp path of C:\Temp\ and OutputFolder "Out" this gives C:\Temp\Out\ and
        ' C:\Temp\Out\debug.log. If OutputFolder is rooted, Path.Combine ignores the temp path.
        Dim strOutput As String = IO.Path.Combine(IO.Path.GetTempPath(), s.OutputFolder) & IO.Path.DirectorySeparatorChar
        ' CreateDirectory also creates missing parent folders and does nothing when the folder
        ' already exists.
        IO.Directory.CreateDirectory(strOutput)
        gcPXNL.GeneralUDO = strOutput
        gcPXNL.XmlHtml = strOutput
        gcPXNL.DebugLog = strOutput & "debug.log"
        gcPXNL.ErrorLog = strOutput & "error.log"
        gcPXSS.SmtpServer = s.SmtpServer
        gstrOutputFolderPrints = strOutput
        ' ErrorLogFile copies gcPXNL.ErrorLog, so it must be assigned after that global is set
        ' above.
        Return New clsDatabaseLogon With {.Server = s.DatabaseServer, .Port = s.DatabasePort, .Database = s.DatabaseName,
            .UserName = s.DatabaseUser, .Password = s.DatabasePassword, .CompanyCode = s.CompanyCode, .UserTitle = s.UserTitle,
            .UserEmail = s.UserEmail, .LogonProgram = s.LogonProgram, .HomeCurrency = s.HomeCurrency, .DefaultTranType = s.DefaultTranType,
            .DreamVersion = s.DreamVersion, .TestMode = s.TestMode, .ErrorLogFile = gcPXNL.ErrorLog, .ApplicationVersion = My.Application.Info.Version}
    End Function

    ' Sets up the screen named by args(0) with what it needs; False for an unknown name or missing arguments.
    Public Function CreateScreen(dl As clsDatabaseLogon, args As String(), ByRef frm As Form) As Boolean
        ' An index past the end of args gives "" rather than throwing, which is how the optional
        ' as-at date and any absent argument read as empty.
        Dim strArg As Func(Of Integer, String) = Function(i) If(args.Length > i, args(i), "")
        ' The key is the lower-cased screen name plus the argument count capped at 4: "Statement
        ' SL A1" gives "statement/3", and five or more arguments still give /4, so extra arguments
        ' after a statement or remittance are ignored. "documents" with a fourth argument gives
        ' "documents/4", which matches nothing, and no arguments give "/0".
        Select Case strArg(0).ToLower & "/" & Math.Min(args.Length, 4)
            Case "documents/3"
                ' The adapter is only built here, not filled, and is handed to the form. The LEFT
                ' JOINs keep documents whose status codes have no DOC_STATUS row, with NULL names,
                ' and the subquery takes the tag of the latest history event, NULL when there is
                ' none.
                Dim daDocuments As New SqlDataAdapter("SELECT D.DOCUMENT_NO, ISNULL(D.REFERENCE, '') AS REFERENCE, ISNULL(D.DOCUMENT_TITLE, '') AS DOCUMENT_TITLE," &
                    " S.DESCRIPTION AS STATUS_NAME, I.DESCRIPTION AS INV_STATUS_NAME, D.DOCUMENT_DATE, D.DELIVERY_DATE, D.ACCOUNT_TITLE," &
                    " (SELECT TOP 1 H.ELECTRONIC_DOC_TAG FROM PCSDBA.D_DOCUMENT_EHISTORY H WHERE H.COMPANY = D.COMPANY AND H.DOCUMENT_NO = D.DOCUMENT_NO" &
                    " ORDER BY H.EVENT_DATE DESC) AS ELECTRONIC_DOC_TAG" &
                    " FROM DSDBA.DOCUMENTS D LEFT JOIN DSDBA.DOC_STATUS S ON S.STATUS = D.STATUS LEFT JOIN DSDBA.DOC_STATUS I ON I.STATUS = D.INVOICE_STATUS" &
                    " WHERE D.COMPANY = @Company AND D.LEDGER = @Ledger AND D.ACCOUNT = @Account ORDER BY D.DOCUMENT_NO", dl.ConnectString)
                daDocuments.SelectCommand.Parameters.AddWithValue("@Company", dl.CompanyCode)
                daDocuments.SelectCommand.Parameters.AddWithValue("@Ledger", strArg(1))
                daDocuments.SelectCommand.Parameters.AddWithValue("@Account", strArg(2))
                frm = New frmDocumentMiniView With {.DatabaseLogon = dl, .PXSS = gcPXSS, .PXNL = gcPXNL, .PXWF = gcPXWF, .DocumentListAsDA = daDocuments,
                    .MyEmailAddress = dl.UserEmail, .SendOutlookMailVia = My.Settings.SendOutlookMailVia}
            Case "enquiry/1"
                Dim frmEnquiry As New frmDebtorsEnquiry With {.DatabaseLogon = dl}
                AddHandler frmEnquiry.SendDocumentToPrint, Sub(strDocumentNo) clsProForms.ShowCommonPrintForm(dl, gcPXSS, gcPXNL, gcPXWF, strDocumentNo, "", dl.UserEmail, My.Settings.SendOutlookMailVia, False, False, 0, 0, Nothing)
                ' The viewer event and the Dream viewer event both open the same document
                ' template.
                AddHandler frmEnquiry.SendDocumentToViewer, Sub(strDocumentNo) ShowReportViewer(dl, TemplatePath(My.Settings.DocumentTemplate), strDocumentNo)
                AddHandler frmEnquiry.SendDocumentToDreamViewer, Sub(strDocumentNo) ShowReportViewer(dl, TemplatePath(My.Settings.DocumentTemplate), strDocumentNo)
                frm = frmEnquiry
            Case "budgets/1"
                frm = New frmBudgetMaintenance With {.DatabaseLogon = dl, .UserCanPost = True, .StartOnCreateTab = True, .MyRegistryKey = My.Settings.RegistryKey,
                    .DataLocation = gcPXNL.GeneralUDO}
            Case "viewer/2"
                ShowReportViewer(dl, TemplatePath(My.Settings.DocumentTemplate), strArg(1))
            Case "quote/3"
                ' The revision is checked before CInt, so a non-numeric revision gives the usage
                ' text instead of a conversion exception.
                If Not IsNumeric(strArg(2)) Then Return False
                ShowReportViewer(dl, TemplatePath(My.Settings.QuoteTemplate), strArg(1), intRevisionNo:=CInt(strArg(2)))
            Case "statement/3", "statement/4"
                ' A missing as-at date is allowed, but a present one that does not parse as a date
                ' is rejected.
                If strArg(3) <> "" AndAlso Not IsDate(strArg(3)) Then Return False
                ' As the enquiry does: an as-at statement is also dated and aged at its as-at date.
                Dim dtAsAt As Date = If(strArg(3) = "", Nothing, CDate(strArg(3)))
                ShowReportViewer(dl, TemplatePath(If(strArg(3) = "", My.Settings.StatementTemplate, My.Settings.StatementAsAtTemplate)), "",
                                 If(strArg(3) = "", Date.Today, dtAsAt), strArg(1), strArg(2), dl.DefaultTranType, dl.HomeCurrency,
                                 AccountCurrency(dl, strArg(1), strArg(2)), "P", dtAsAt)
            Case "remittance/4"
                ' The fourth argument is passed as the pay list; the as-at date is Nothing,
                ' because a remittance always uses today's date.
                ShowReportViewer(dl, TemplatePath(My.Settings.RemittanceTemplate), "", Date.Today, strArg(1), strArg(2), dl.DefaultTranType, dl.HomeCurrency,
                                 AccountCurrency(dl, strArg(1), strArg(2)), "P", Nothing, 0, strArg(3), True)
            Case Else
                Return False
        End Select
        ' The report viewer shows itself, and closes again when it has no data to show.
        If frm Is Nothing Then frm = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not f.IsDisposed)
        Return True
    End Function

    ' The account's own currency (SQSDBA.M_ACCOUNT), the home currency when it has none.
    Private Function AccountCurrency(dl As clsDatabaseLogon, strLedger As String, strAccount As String) As String
        ' ExecuteScalar gives Nothing when no row matches and DBNull for a NULL column; TryCast
        ' turns both into Nothing, which If then makes "". As a result, a missing account, a NULL
        ' currency and an empty currency all fall back to the home currency.
        Using cn As New SqlConnection(dl.ConnectString), cmd As New SqlCommand("SELECT CURRENCY FROM SQSDBA.M_ACCOUNT WHERE LEDGER = @Ledger AND ACCOUNT = @Account", cn)
            cmd.Parameters.AddWithValue("@Ledger", strLedger)
            cmd.Parameters.AddWithValue("@Account", strAccount)
            cn.Open()
            Dim strCurrency As String = If(TryCast(cmd.ExecuteScalar(), String), "")
            Return If(strCurrency = "", dl.HomeCurrency, strCurrency)
        End Using
    End Function

    ' A template named in the settings, in the program's template folder.
    Public Function TemplatePath(strName As String) As String
        ' When the setting holds a rooted path, Path.Combine returns that path unchanged and
        ' ignores the base and template folders.
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, My.Settings.TemplateFolder, strName)
    End Function

End Module
