' Reads and updates ledger document data for printed customer documents. It bumps a document's
' printed-copy count, fetches statement detail lines, and fetches aged-balance totals from the SQL
' Server ledger tables. Each shared function opens its own SqlConnection from the clsDatabaseLogon
' connect string, binds the caller's values as parameters and closes the connection before
' returning. The functions therefore share no state and need no call order. Both statement queries
' build the same WHERE conditions from the same arguments, so a statement's lines and its ageing
' totals are filtered alike.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports FenbeNix.Common
Imports Microsoft.Reporting.WinForms
Imports FenbeNix.Common.InvTaxTemplateMaster
Imports FenbeNix.Common.LedgerEnum
Imports FenbeNix.Common.clsPrintShared
Imports FenbeNix.DotNet

Partial Public Class clsUDO
    '========================================================================
    Private mcOpts As FenbeNix.Pro.clsUDOOptions
    '========================================================================
    Private mdl As clsDatabaseLogon
    Private mblnJanicePrint As Boolean
    Private cc As String
    Private mstrPDFName As String
    Private mstrDocumentSentTo As String
    ''' <summary>
    ''' Starts as True, unlike the other Boolean fields, which start False.
    ''' </summary>
    Private ib_shuffleblanks As Boolean = True
    Private is_FileNames() As String        'String to hold the D41 file names
    '========================================================================
    Private ids_Document As DataSet
    '========================================================================
    Private iu_format As clsUDOFormat       'This handles the print layout, layout changes here as well
    Private blnFirstDateHadData As Boolean
    Private mstrExtension As String
    '========================================================================================================
    Public is_TagPrefix As String
    Public is_TagSuffix As String
    Public is_NewLine As String
    ''' <summary>
    ''' An RTF control word that switches bold on; the trailing space ends the control word in RTF
    ''' text.
    ''' </summary>
    Public Const IS_BOLD As String = "\b "
    '^^^^^^^^^less tags than RTF^^^^^^^^^
    Public Const is_NewLine_HTML_Replacement As String = "<br>"
    ''' <summary>
    ''' The HTML and RTF forms of a line break, paired so one newline can be rendered in either
    ''' output format.
    ''' </summary>
    Public Const is_NewLine_RTF_Replacement As String = "\par"
    Public Const BOLD As String = "bold"
    Public Const PLAIN As String = ""
    '========================================================================================================
    Private mxl As Microsoft.Office.Interop.Excel.Application
    Private mdblTotalGross As Double
    Private mstrPropsTitle As String
    Private mstrPropsCompany As String
    Private mintSeatsPerInvoice As Integer
    '============================================================================================================================================================
    Private wd As Microsoft.Office.Interop.Word.Application
    Private mst_print As clsPrintShared.stPrint
    Private mblnWidePrint As Boolean

#Region "Declarations"
    '____________________________________________________________________________________
    'Declares
    '____________________________________________________________________________________
    Public Declare Function GetTempPathA Lib "kernel32.dll" (ByRef dwBuffer As System.UInt64, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef lpszTempPath As String) As UInt64
    ''' <summary>
    ''' ANSI kernel32 entry points; AnsiBStr marshalling passes the VB String across as an ANSI
    ''' BSTR. For GetTempFileNameA, a uUnique of zero makes Windows pick a unique name and create
    ''' the file.
    ''' </summary>
    Public Declare Function GetTempFileNameA Lib "kernel32.dll" (ByVal lpszPath As String, ByVal lpszPrefix As String, ByVal uUnique As UInt32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef lpszTempFile As String) As UInt32
    ''' <summary>
    ''' uWinPathCount tells Windows how many characters the receiving string can hold.
    ''' </summary>
    Public Declare Function GetWindowsDirectoryA Lib "kernel32.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef lpszWinPath As String, ByVal uWinPathCount As UInt32) As UInt32

#End Region
    '____________________________________________________________________________________
    'Class level methods
    '____________________________________________________________________________________
    Public Sub New(ByVal cOpts As clsUDOOptions)
        '----------------------------------------------
        'Code to initialise the object from the stored
        'Options file.
        '----------------------------------------------
        '================================================================================
        mcOpts = cOpts
        '================================================================================
        mcOpts.MyEmailAddress = cOpts.MyEmailAddress
        mcOpts.DPsOnMass = cOpts.DPsOnMass
        mcOpts.LicenceDK = cOpts.LicenceDK
        mcOpts.UseQuantityAndPriceAsEntered = cOpts.UseQuantityAndPriceAsEntered
    End Sub
    '===================================================================================================================
    Public Shared Function SetDocumentAsPrinted(ByVal dl As clsDatabaseLogon, ByVal strCompany As String, ByVal strDocument As String) As Boolean
        '------------------------------------------------------------
        'Moved into the UDO from OS Invoicing 30 08 2011
        'Increment the number of times printed against this document
        '------------------------------------------------------------
        Dim b As Boolean
        Dim sSQL As String
        Dim sqlUpdate As SqlClient.SqlDataAdapter
        Dim dsUpdate As DataSet
        Dim sqlConn As SqlConnection = New SqlConnection
        '-------------------------------------------------------------------------------------------------------------------
        b = False
        '-----------------------------------
        'Update the number of copies printed
        '-----------------------------------
        sSQL = "SELECT DOCUMENT_NO,"
        ' Only these two columns are selected. SqlCommandBuilder can then generate an UPDATE that
        ' touches COPIES_PRINTED alone. The builder needs a key or unique column among the
        ' selected ones, here expected to be DOCUMENT_NO, to build that UPDATE's WHERE clause.
        sSQL += " COPIES_PRINTED"
        sSQL += " FROM DSDBA.DOCUMENTS"
        sSQL += " WHERE COMPANY = @COMPANY"
        sSQL += " AND DOCUMENT_NO = @DOCUMENT_NO"

        ' The connection is opened before Fill. A DataAdapter leaves an already-open connection
        ' open, so the later Update reuses the same connection.
        sqlConn.ConnectionString = dl.ConnectString
        sqlConn.Open()
        Dim iRowsUpdated As Integer
        Dim iCount As Integer
        Dim sqlCmd As SqlCommand = New SqlCommand(sSQL, sqlConn)
        ' If(x, "") turns Nothing into an empty string, so a missing company or document number
        ' matches only rows holding an empty value.
        sqlCmd.Parameters.AddWithValue("@COMPANY", If(strCompany, ""))
        sqlCmd.Parameters.AddWithValue("@DOCUMENT_NO", If(strDocument, ""))
        sqlUpdate = New SqlClient.SqlDataAdapter
        dsUpdate = New DataSet("dsUpdate")
        sqlUpdate.SelectCommand = sqlCmd
        sqlUpdate.Fill(dsUpdate, "Documents")

        Dim drUpdate As DataRow
        ' The builder attaches to the adapter and supplies the UPDATE command when Update runs. No
        ' UpdateCommand is set by hand.
        Dim sqlCB As New SqlCommandBuilder(sqlUpdate)

        ' Using takes ownership of sqlConn, so the connection is disposed, and so closed, when End
        ' Using is reached.
        Using sqlc As SqlConnection = sqlConn
            ' When no document matches, Rows(0) raises an exception that this method does not
            ' catch, so it reaches the caller. When several rows match, only the first is
            ' incremented.
            drUpdate = dsUpdate.Tables(0).Rows(0)
            ' Column 1 is COPIES_PRINTED. A NULL count is treated as zero, so a first print stores
            ' 1, and a stored 3 becomes 4.
            If drUpdate.IsNull(1) Then
                iCount = 0
            Else
                iCount = CInt(drUpdate.Item(1))
            End If
            iCount = iCount + 1
            drUpdate.Item(1) = iCount
            ' Update writes only rows whose values changed and returns how many rows the database
            ' reported as written.
            iRowsUpdated = sqlUpdate.Update(dsUpdate, "Documents")
        End Using

        ' The result is True only when exactly one row was written; zero or several give False.
        If iRowsUpdated = 1 Then
            b = True
        End If

        sqlUpdate = Nothing
        dsUpdate = Nothing

        sqlConn.Close()

        Return b

    End Function
    '=================================================================================================================================================================================================================================================================================================================================================================================================================================================================================================
    Public Shared Function GetStatementPrintDataTable(ByVal dl As clsDatabaseLogon, ByVal strLedger As String, ByVal strAccount As String, ByVal strTranType As String, ByVal strHomeCurrency As String, ByVal strCurrency As String, ByVal strExcludeStatus As String, Optional ByVal dtAsAtDate As Date = #12:00:00 AM#, Optional ByVal strNominal As String = "", Optional blnShowAll As Boolean = False) As DataTable
        '-----------------------------------------------------------------------------------------------------------
        'Add allow receipts in payments to the criteria
        'thus for statement purposes the payment can include the receipt value with the receipt detail allocation
        'status being set by the payment to Z = Reconciled. For these purposes the homevalue of the receipt line
        'and the accvalue of the receipt line will be negative and will be netted off against the detail values.
        'thus for S/press the result of the query will be as follows:
        'P/ment value = -1746.84 (Gross of all n/c's)
        'R/ment value = 1000
        'Result       = -746.84
        '-----------------------------------------------------------------------------------------------------------
        Dim dtReturnData As DataTable = Nothing
        ' Returns one row per matching ledger detail line, with account, contact, address and
        ' currency columns for the statement layout. It returns Nothing when no row matches or the
        ' query fails, so callers must test for Nothing before using the result.
        Dim sqlConn As SqlConnection
        Dim sqlCmd As SqlCommand
        Dim sSQL As String
        Dim sqlAdapt As SqlDataAdapter
        Dim dsLookup As DataSet
        Dim strNominalParam As String = ""
        sqlConn = New SqlConnection
        sqlConn.ConnectionString = dl.ConnectString
        ' Open sits outside the Try, so a failed connection raises to the caller instead of
        ' showing the message box below.
        sqlConn.Open()
        Try
            '-------------------------------------------
            'Note the asat field is a default date of 0
            'sending asat = date 0 means theres no
            'reliance on the alloc date of details
            '-------------------------------------------
            sSQL = "SELECT A.ACCOUNT AS ACCOUNT," & vbCrLf
            sSQL += " A.TITLE AS ACCOUNT_TITLE," & vbCrLf
            ' The ISNULL defaults keep an account on the statement with placeholder text when its
            ' name record lacks email, fax or salutation.
            sSQL += " ISNULL(N.EMAILADDRESS, 'NO EMAIL IN DREAM') AS DREAM_EMAIL," & vbCrLf
            sSQL += " '' AS SUDDEN_EMAIL," & vbCrLf
            sSQL += " ISNULL(N.FAXNO,'NO FAX NO ON FILE') AS FAXNO," & vbCrLf
            ' When CONTACT is NULL, the address name is used as the contact.
            sSQL += " ISNULL(N.CONTACT, N.ADDRESSNAME) AS CONTACT," & vbCrLf
            sSQL += " ISNULL(N.SALUTATION, 'SIRS') AS SALUTATION," & vbCrLf
            ' Z lines keep their description but show the original full value in brackets, because
            ' the value columns below show only the unallocated share.
            sSQL += " CASE D.DETAILSTATUS WHEN 'Z' THEN D.DESCRIPTION + ' (ORIG VALUE: ' + CAST(D.VALUE AS VARCHAR) + ')' ELSE D.DESCRIPTION END AS LINE_DESCRIPTION," & vbCrLf
            ' For Z lines the home value is scaled by the unallocated fraction. With VALUE 200,
            ' ACCCURRENCY 180 and UNALLOCATED 45, the ratio is 0.25, giving a HOME_VALUE of 50. A
            ' Z line with ACCCURRENCY of zero makes SQL Server raise a divide-by-zero error, which
            ' lands in the Catch below.
            sSQL += " CASE D.DETAILSTATUS WHEN 'Z' THEN D.VALUE * (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.VALUE END AS HOME_VALUE," & vbCrLf
            ' ACCCURRENCY times UNALLOCATED/ACCCURRENCY reduces to UNALLOCATED. In the example
            ' above, ACC_VALUE is therefore 45. Other statuses keep the full ACCCURRENCY.
            sSQL += " CASE D.DETAILSTATUS WHEN 'Z' THEN D.ACCCURRENCY * (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.ACCCURRENCY END AS ACC_VALUE," & vbCrLf
            sSQL += " D.DOCDATE," & vbCrLf
            sSQL += " D.DUEDATE," & vbCrLf
            ' An account currency that is NULL or empty falls back to @HomeCurrency, so every row
            ' carries a currency code.
            sSQL += " CASE ISNULL(A.CURRENCY,@HomeCurrency) WHEN '' THEN @HomeCurrency ELSE ISNULL(A.CURRENCY,@HomeCurrency) END AS CURRENCY," & vbCrLf  'We need one to appear
            ' The currency table is left-joined. An account whose currency has no M_CURRENCY row
            ' gets the STERLING title and the default symbol.
            sSQL += " ISNULL(C.TITLE,'STERLING') AS CURRENCYTITLE," & vbCrLf
            sSQL += " ISNULL(C.SYMBOL,'" & ChrW(&HA3) & "') AS SYMBOL," & vbCrLf
            sSQL += " N.ADDRESSNAME AS ADDRESS_NAME," & vbCrLf
            sSQL += " N.ADDRESS1," & vbCrLf
            sSQL += " N.ADDRESS2," & vbCrLf
            sSQL += " N.ADDRESS3," & vbCrLf
            sSQL += " N.POSTTOWN AS POST_TOWN," & vbCrLf
            sSQL += " N.COUNTY," & vbCrLf
            sSQL += " N.COUNTRY," & vbCrLf
            ' Under SQL Server's default null handling, a NULL in either postcode part makes the
            ' whole POST_CODE NULL.
            sSQL += " N.POSTCODE1 + ' ' + N.POSTCODE2 AS POST_CODE," & vbCrLf
            sSQL += " D.DOCTYPE," & vbCrLf
            sSQL += " D.DOCNUM," & vbCrLf
            sSQL += " ISNULL(PD.REFERENCE_6,'') AS 'REFERENCE_6'" & vbCrLf
            sSQL += " FROM SQSDBA.M_DOCUMENT M" & vbCrLf
            sSQL += " INNER JOIN SQSDBA.D_DETAILS D" & vbCrLf
            sSQL += " ON M.COMPANYCODE = D.COMPANYCODE" & vbCrLf
            sSQL += " AND M.DOCTYPE = D.DOCTYPE" & vbCrLf
            sSQL += " AND M.DOCNUM = D.DOCNUM" & vbCrLf
            sSQL += " INNER JOIN SQSDBA.M_ACCOUNT A" & vbCrLf
            sSQL += " ON A.LEDGER = D.LEDGER" & vbCrLf
            sSQL += " AND A.ACCOUNT = D.ACCOUNT" & vbCrLf
            ' This is an inner join, so detail lines for an account with no M_NAMEACCOUNT row are
            ' dropped. The ageing query below has no such join.
            sSQL += " INNER JOIN SQSDBA.M_NAMEACCOUNT N" & vbCrLf
            sSQL += " ON A.LEDGER = N.LEDGER" & vbCrLf
            sSQL += " AND A.ACCOUNT = N.ACCOUNT" & vbCrLf
            ' Detail lines whose year and period have no M_PERIOD row for the same company are
            ' excluded from both statement queries.
            sSQL += " INNER JOIN SQSDBA.M_PERIOD P" & vbCrLf
            sSQL += " ON D.YEARCODE = P.YEARCODE" & vbCrLf
            sSQL += " AND D.PERIOD = P.PERIOD" & vbCrLf
            sSQL += " AND D.COMPANYCODE = P.COMPANYCODE" & vbCrLf
            sSQL += " LEFT OUTER JOIN SQSDBA.M_CURRENCY C" & vbCrLf
            'For the statement currency to know if there is one or not we need to use
            'the currency on the account
            sSQL += " ON A.CURRENCY = C.CURRENCY" & vbCrLf
            '--------------------------------------------------------------
            'Left outer join so the actual customer record is still there
            '--------------------------------------------------------------
            sSQL += " LEFT OUTER JOIN DSDBA.ACCOUNTS DA" & vbCrLf       'This fetches the html email tick box field.
            sSQL += " ON A.LEDGER = DA.LEDGER" & vbCrLf
            sSQL += " AND A.ACCOUNT = DA.ACCOUNT" & vbCrLf
            ' The document number is rebuilt from type and number. A DOCTYPE of 'INV' with DOCNUM
            ' 1045 matches DOCUMENT_NO 'INV1045'. Lines with no matching row keep NULL PD columns,
            ' so REFERENCE_6 becomes empty and the ZZ test below passes.
            sSQL += " LEFT JOIN DSDBA.DOCUMENTS PD" & vbCrLf
            sSQL += " ON PD.COMPANY = D.COMPANYCODE" & vbCrLf
            sSQL += " AND PD.DOCUMENT_NO = D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR)" & vbCrLf
            sSQL += " WHERE D.LEDGER = @Ledger" & vbCrLf
            sSQL += " AND D.ACCOUNT = @Account" & vbCrLf
            sSQL += " AND D.COMPANYCODE = @CompanyCode" & vbCrLf
            sSQL += " AND D.TRANTYPE = @TranType" & vbCrLf
            ' A document with no currency is treated as home currency. Such a document appears
            ' only when @Currency equals @HomeCurrency.
            sSQL += " AND ISNULL(M.CURRENCY,@HomeCurrency) = @Currency" & vbCrLf
            'We must now not report transactions which have been zzed
            sSQL += " AND ISNULL(PD.STATUS,'') <> 'ZZ'" & vbCrLf
            'We always want to show unallocated invoices
            If blnShowAll Then

            Else
                ' The default Date argument means no as-at date was given. When blnShowAll is
                ' True, neither the date nor the status filter is added and every status is
                ' listed.
                If dtAsAtDate <> #12:00:00 AM# Then
                    ' Format uses the current culture for the month name, and SQL Server must be
                    ' able to parse that text as a date.
                    sSQL += " AND D.DOCDATE <= '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'" & vbCrLf
                    'See notes below
                    sSQL += " AND (D.DETAILSTATUS <> 'P'" & vbCrLf
                    ' A Z line already passes the first test, so only P lines depend on HIGHDATE.
                    ' A P line allocated after the as-at date stays on the statement, and one
                    ' allocated on or before it is dropped.
                    sSQL += " OR (D.DETAILSTATUS IN ('P','Z')" & vbCrLf
                    sSQL += " AND D.HIGHDATE > '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'))" & vbCrLf       'Note what I mean by this is it needs to have been allocated later than the statement date
                Else
                    ' A line whose DETAILSTATUS is NULL fails the <> comparison and is excluded. A
                    ' Nothing exclude status becomes an empty string and excludes only lines with
                    ' an empty status.
                    sSQL += " AND D.DETAILSTATUS <> @ExcludeStatus" & vbCrLf
                End If
            End If
            ' An empty nominal adds no nominal filter at all.
            If strNominal <> "" Then
                Select Case Left(strNominal, 1)
                    ' A leading "v" switches to a suffix match. "v123" binds "123" and matches any
                    ' nominal ending in 123. Any other value must equal the nominal exactly.
                    Case "v"
                        strNominalParam = Mid(strNominal, 2)
                        sSQL += " AND D.NOMINAL LIKE '%' + @Nominal" & vbCrLf
                    Case Else
                        strNominalParam = strNominal
                        sSQL += " AND D.NOMINAL = @Nominal" & vbCrLf
                End Select
            End If
            '----------------------------------------------------------------------------------------------------------
            'Later the document number is used to identify what type of document this is. The caption formatted name
            'is imposed through the use of a NVP held at the sstem parameters in name value structure
            'LEDGER,DNOTE,STATDOCTYPE
            'thus the letter if found will cause the code that manipulates the caption on the layout to change the 
            'caption to that specified in the next NVP - LEDGER,DNOTE,CREDIT NOTE.
            '----------------------------------------------------------------------------------------------------------
            sSQL += " ORDER BY A.ACCOUNT, D.DOCDATE"
            ' The copied text still holds the @ placeholders, since parameter values are bound
            ' afterwards.
            If dl.TestMode Then
                Clipboard.SetText(sSQL)
            End If
            sqlCmd = New SqlCommand(sSQL, sqlConn)
            sqlCmd.Parameters.AddWithValue("@Ledger", If(strLedger, ""))
            sqlCmd.Parameters.AddWithValue("@Account", If(strAccount, ""))
            sqlCmd.Parameters.AddWithValue("@CompanyCode", If(dl.CompanyCode, ""))
            sqlCmd.Parameters.AddWithValue("@TranType", If(strTranType, ""))
            sqlCmd.Parameters.AddWithValue("@HomeCurrency", If(strHomeCurrency, ""))
            sqlCmd.Parameters.AddWithValue("@Currency", If(strCurrency, ""))
            sqlCmd.Parameters.AddWithValue("@ExcludeStatus", If(strExcludeStatus, ""))
            ' @Nominal is bound even when the SQL never references it. SQL Server ignores a
            ' parameter the text does not use.
            sqlCmd.Parameters.AddWithValue("@Nominal", If(strNominalParam, ""))
            sqlAdapt = New SqlClient.SqlDataAdapter
            dsLookup = New DataSet("dsLookup")
            sqlAdapt.SelectCommand = sqlCmd
            sqlAdapt.Fill(dsLookup, "Lookup")
            ' A query with no rows leaves dtReturnData as Nothing instead of returning an empty
            ' table.
            If dsLookup.Tables(0).Rows.Count > 0 Then
                dtReturnData = dsLookup.Tables(0)
            End If
            sqlAdapt = Nothing
            dsLookup = Nothing
        Catch ex As Exception
            ' After an error the message box is shown and Nothing is returned, since dtReturnData
            ' is set only after a successful Fill.
            MessageBox.Show("Error getting statement data: " & vbCrLf & ex.Message, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The close runs after both the normal path and the Catch path.
        sqlConn.Close()
        Return dtReturnData
    End Function
    '===================================================================================================================
    Public Shared Function GetStatementPrintAgeingDataTable(ByVal dl As clsDatabaseLogon, ByVal dtStatementDate As Date, ByVal strLedger As String, ByVal strAccount As String, ByVal strTranType As String, ByVal strHomeCurrency As String, ByVal strCurrency As String, ByVal strExcludeStatus As String, Optional ByVal dtAsAtDate As Date = #12:00:00 AM#, Optional ByVal strNominal As String = "", Optional blnShowAll As Boolean = False) As DataTable
        '------------------------------------------------------------------------------
        'Add ability to summarise the ageing debt
        '------------------------------------------------------------------------------
        Dim dtReturnData As DataTable = Nothing
        ' Returns one row per debt category, each with summed home and account balances and the
        ' statement date. When nothing matches, it returns a single zero row instead. On a query
        ' failure it returns Nothing.
        Dim sqlConn As SqlConnection
        Dim sqlCmd As SqlCommand
        Dim sSQL As String
        Dim sqlAdapt As SqlDataAdapter
        Dim dsLookup As DataSet
        Dim strNominalParam As String = ""
        sqlConn = New SqlConnection
        sqlConn.ConnectionString = dl.ConnectString
        sqlConn.Open()
        Try
            '-------------------------------------------
            'Note the asat field is a default date of 0
            'sending asat = date 0 means theres no
            'reliance on the alloc date of details
            '-------------------------------------------
            sSQL = "SELECT SUM(CASE D.DETAILSTATUS WHEN 'Z' THEN D.VALUE *" & vbCrLf
            ' Each line is summed with the same unallocated scaling as HOME_VALUE and ACC_VALUE in
            ' the detail query, so the totals match the statement lines that share these filters.
            sSQL += " (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.VALUE END) AS HOME_BALANCE," & vbCrLf
            sSQL += " SUM(CASE D.DETAILSTATUS WHEN 'Z' THEN D.ACCCURRENCY *" & vbCrLf
            sSQL += " (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.ACCCURRENCY END) AS ACC_BALANCE," & vbCrLf
            ' The statement date is a constant in every group, so it can be selected without being
            ' grouped.
            sSQL += " CONVERT(DATETIME,'" & Format(dtStatementDate, "dd MMMM yyyy") & "', 103) AS STATEMENT_DATE," & vbCrLf
            'The ageing numbers passed to the statement function are inclusive of the month in question
            Select Case FenbeNix.Common.clsFenbeNixCommonGlobals.gcUO.AgeingSummary
                ' Setting 2 yields two buckets: A for documents dated in a month after the
                ' statement date, C for everything else.
                Case 2
                    sSQL += " CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " ELSE 'C' END AS DEBT_CATEGORY" & vbCrLf
                ' Setting 3 splits off B for documents dated in the statement's own month. Older
                ' documents go to C.
                Case 3
                    sSQL += " CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
                    sSQL += " ELSE 'C' END AS DEBT_CATEGORY" & vbCrLf
                ' DATEDIFF(MONTH) counts month boundaries crossed, not days. A document dated on
                ' the last day of the month before the statement month gets 1 and lands in C.
                ' Three boundaries give E, and five or more give H.
                Case Else
                    sSQL += " CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 1 THEN 'C'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 2 THEN 'D'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 3 THEN 'E'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 4 THEN 'F'" & vbCrLf
                    ' DATEDIFF returns NULL only when DOCDATE is NULL, so G holds undated lines.
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') IS NULL THEN 'G'" & vbCrLf
                    sSQL += " ELSE 'H' END AS DEBT_CATEGORY" & vbCrLf
            End Select
            ' There is no name-account or currency join here, so lines the detail query drops for
            ' a missing M_NAMEACCOUNT row are still counted in these totals.
            sSQL += " FROM SQSDBA.M_DOCUMENT M" & vbCrLf
            sSQL += " INNER JOIN SQSDBA.D_DETAILS D" & vbCrLf
            sSQL += " ON M.COMPANYCODE = D.COMPANYCODE" & vbCrLf
            sSQL += " AND M.DOCTYPE = D.DOCTYPE" & vbCrLf
            sSQL += " AND M.DOCNUM = D.DOCNUM" & vbCrLf
            sSQL += " INNER JOIN SQSDBA.M_ACCOUNT A" & vbCrLf
            sSQL += " ON A.LEDGER = D.LEDGER" & vbCrLf
            sSQL += " AND A.ACCOUNT = D.ACCOUNT" & vbCrLf
            sSQL += " INNER JOIN SQSDBA.M_PERIOD P" & vbCrLf
            sSQL += " ON D.YEARCODE = P.YEARCODE" & vbCrLf
            sSQL += " AND D.PERIOD = P.PERIOD" & vbCrLf
            sSQL += " AND D.COMPANYCODE = P.COMPANYCODE" & vbCrLf
            sSQL += " LEFT JOIN DSDBA.DOCUMENTS PD" & vbCrLf
            sSQL += " ON PD.COMPANY = D.COMPANYCODE" & vbCrLf
            sSQL += " AND PD.DOCUMENT_NO = D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR)" & vbCrLf
            sSQL += " WHERE D.LEDGER = @Ledger" & vbCrLf
            sSQL += " AND D.ACCOUNT = @Account" & vbCrLf
            sSQL += " AND D.COMPANYCODE = @CompanyCode" & vbCrLf
            sSQL += " AND D.TRANTYPE = @TranType" & vbCrLf
            sSQL += " AND ISNULL(M.CURRENCY,@HomeCurrency) = @Currency" & vbCrLf
            'We must now not report transactions which have been zzed
            sSQL += " AND ISNULL(PD.STATUS,'') <> 'ZZ'" & vbCrLf
            If blnShowAll Then

            Else
                ' These are the same as-at, exclude-status and nominal rules as in
                ' GetStatementPrintDataTable. Keep the two methods in step, or the totals will
                ' stop matching the listed lines.
                If dtAsAtDate <> #12:00:00 AM# Then
                    sSQL += " AND D.DOCDATE <= '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'" & vbCrLf
                    'See notes below
                    sSQL += " AND (D.DETAILSTATUS <> 'P'" & vbCrLf
                    sSQL += " OR (D.DETAILSTATUS IN ('P','Z')" & vbCrLf
                    sSQL += " AND D.HIGHDATE > '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'))" & vbCrLf       'Note what I mean by this is it needs to have been allocated later than the statement date
                Else
                    sSQL += " AND D.DETAILSTATUS <> @ExcludeStatus" & vbCrLf
                End If
            End If
            If strNominal <> "" Then
                Select Case Left(strNominal, 1)
                    Case "v"
                        strNominalParam = Mid(strNominal, 2)
                        sSQL += " AND D.NOMINAL LIKE '%' + @Nominal" & vbCrLf
                    Case Else
                        strNominalParam = strNominal
                        sSQL += " AND D.NOMINAL = @Nominal" & vbCrLf
                End Select
            End If
            ' SQL Server cannot group by the DEBT_CATEGORY alias, so each branch repeats its CASE
            ' expression. Each branch must match the SELECT branch chosen above for the same
            ' AgeingSummary value.
            Select Case FenbeNix.Common.clsFenbeNixCommonGlobals.gcUO.AgeingSummary
                Case 2
                    sSQL += " GROUP BY CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " ELSE 'C' END"
                Case 3
                    sSQL += " GROUP BY CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
                    sSQL += " ELSE 'C' END"
                Case Else
                    sSQL += " GROUP BY CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 1 THEN 'C'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 2 THEN 'D'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 3 THEN 'E'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 4 THEN 'F'" & vbCrLf
                    sSQL += " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') IS NULL THEN 'G'" & vbCrLf
                    sSQL += " ELSE 'H' END"
            End Select
            sqlCmd = New SqlCommand(sSQL, sqlConn)
            sqlCmd.Parameters.AddWithValue("@Ledger", If(strLedger, ""))
            sqlCmd.Parameters.AddWithValue("@Account", If(strAccount, ""))
            sqlCmd.Parameters.AddWithValue("@CompanyCode", If(dl.CompanyCode, ""))
            sqlCmd.Parameters.AddWithValue("@TranType", If(strTranType, ""))
            sqlCmd.Parameters.AddWithValue("@HomeCurrency", If(strHomeCurrency, ""))
            sqlCmd.Parameters.AddWithValue("@Currency", If(strCurrency, ""))
            sqlCmd.Parameters.AddWithValue("@ExcludeStatus", If(strExcludeStatus, ""))
            sqlCmd.Parameters.AddWithValue("@Nominal", If(strNominalParam, ""))
            sqlAdapt = New SqlClient.SqlDataAdapter
            dsLookup = New DataSet("dsLookup")
            sqlAdapt.SelectCommand = sqlCmd
            sqlAdapt.Fill(dsLookup, "Lookup")
            ' The report needs at least one row to compute from, so a second query without a table
            ' returns a single zero-balance row.
            If dsLookup.Tables(0).Rows.Count = 0 Then
                'This bit handles the issue with no data. Pass in a dummy line that will be used to calc the report.

                sSQL = "SELECT 0 AS HOME_BALANCE," & vbCrLf
                sSQL += " 0 AS ACC_BALANCE," & vbCrLf
                sSQL += " CONVERT(DATETIME,'" & Format(dtStatementDate, "dd MMMM yyyy") & "', 103) AS STATEMENT_DATE," & vbCrLf
                ' The zero row is always category C, whatever the AgeingSummary setting.
                sSQL += " 'C' AS DEBT_CATEGORY" & vbCrLf
                sqlCmd = New SqlCommand(sSQL, sqlConn)
                sqlAdapt = New SqlClient.SqlDataAdapter
                dsLookup = New DataSet("dsLookup")
                sqlAdapt.SelectCommand = sqlCmd
                sqlAdapt.Fill(dsLookup, "Lookup")
            End If
            ' The returned table holds either the grouped rows or the single zero row.
            dtReturnData = dsLookup.Tables(0)
            sqlAdapt = Nothing
            dsLookup = Nothing
        Catch ex As Exception
            ' After an error the message box is shown and Nothing is returned, because
            ' dtReturnData is set only after the fills succeed.
            MessageBox.Show("Error getting aged statement data: " & vbCrLf & ex.Message, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        sqlConn.Close()
        Return dtReturnData
    End Function
    '===================================================================================================================

End Class
