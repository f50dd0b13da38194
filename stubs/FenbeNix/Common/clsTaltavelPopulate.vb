' Stand-in for the maker's FenbeNix.Common fillers of combo boxes and list views from the trading
' (DSDBA, PCSDBA) and ledger (SQSDBA) tables (not available here).
Namespace FenbeNix.Common

    Public Enum sseLedgerComboFillMethod
        LedgersOnly
    End Enum

    Public Class clsTaltavelPopulate

        ' The document type's print types with their format's extension (upper case), AUTH_STATUS
        ' (U, A or B for both), CURRENCY_REPORT and REQUIREMENT_PRINT (Y/N); PCSDBA when blnPX.
        Friend Shared Function GetPrintTypes(dl As clsDatabaseLogon, blnPX As Boolean, strDocumentType As String) As DataTable
            Dim strSchema As String = If(blnPX, "PCSDBA", "DSDBA")
            Return ssQuery(dl.ConnectString, "SELECT P.SEQNO, ISNULL(P.DESCRIPTION,'') AS DESCRIPTION," &
                           " UPPER(ISNULL(F.FORMAT_EXTENSION,'')) AS FORMAT_EXTENSION, ISNULL(P.AUTH_STATUS,'B') AS AUTH_STATUS," &
                           " ISNULL(P.CURRENCY_REPORT,'N') AS CURRENCY_REPORT, ISNULL(P.REQUIREMENT_PRINT,'N') AS REQUIREMENT_PRINT" &
                           " FROM " & strSchema & ".PRINT_TYPES P LEFT OUTER JOIN " & strSchema & If(blnPX, ".S_PRINT_TYPE_FORMATS", ".PRINT_TYPE_FORMATS") &
                           " F ON F.FORMAT_ID = P.PRINT_TYPE_FORMAT WHERE P.DOCUMENT_TYPE = @P0 ORDER BY P.SEQNO", strDocumentType)
        End Function

        ' Whether a print format's extension is of kind strFormat (XLS also takes XLSX), or with
        ' blnGeneralUDO of none of the text and Word kinds (XML, HTML).
        Friend Shared Function IsFormat(strExtension As String, strFormat As String, blnGeneralUDO As Boolean) As Boolean
            If blnGeneralUDO Then Return strExtension <> "" AndAlso Not strExtension.StartsWith("TXT") AndAlso Not strExtension.StartsWith("RTF")
            Return strExtension.StartsWith(strFormat)
        End Function

        ' Lists the print types of format strFormat (XLS, RDLC, TXT, RTF; with blnGeneralUDO the
        ' XML/HTML ones) that suit the document's authorisation status and currency; the combo
        ' shows DESCRIPTION and its SelectedValue is the SEQNO. Returns how many there are.
        Public Shared Function PopulatePrintTypesCombo(dl As clsDatabaseLogon, cbo As ComboBox, strDocumentType As String,
                                                       strAuthStatus As String, strCurrencyReport As String, strFormat As String,
                                                       blnGeneralUDO As Boolean, blnUnused1 As Boolean, blnRequirement As Boolean,
                                                       blnUnused2 As Boolean, blnUnused3 As Boolean) As Integer
            Dim dt As DataTable = GetPrintTypes(dl, strFormat = "XLS" OrElse strFormat = "RDLC", strDocumentType)
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = dt.Rows(i)
                If Not (IsFormat(dr("FORMAT_EXTENSION"), strFormat, blnGeneralUDO) AndAlso
                        dr("CURRENCY_REPORT") = If(strCurrencyReport = "Y", "Y", "N") AndAlso
                        (strAuthStatus = "" OrElse strAuthStatus = "B" OrElse dr("AUTH_STATUS") = "B" OrElse dr("AUTH_STATUS") = strAuthStatus) AndAlso
                        (dr("REQUIREMENT_PRINT") = "Y") = blnRequirement) Then dt.Rows.RemoveAt(i)
            Next
            cbo.DisplayMember = "DESCRIPTION"
            cbo.ValueMember = "SEQNO"
            cbo.DataSource = dt
            Return dt.Rows.Count
        End Function

        ' The print order is the first letter of the entry: L(ine), D(escription), I(tem) and, with
        ' settlement invoices, P (the item text field set in ItemRefForPreo).
        Public Shared Sub PopulateSortByCombo(cbo As ComboBox, blnSettlementInvoices As Boolean)
            cbo.Items.Clear()
            cbo.Items.AddRange({"<Select>", "Line Number", "Description", "Item Code"})
            If blnSettlementInvoices Then cbo.Items.Add("Preo Reference")
        End Sub

        ' Fills the combo with "CODE: title" entries; SelectedValue (column 1) is the ledger code,
        ' "" for the leading <Select Ledger> entry and ALL for <All Ledgers>. Ledgers are those
        ' of strLedgerType and, when given, of strLedgerList (codes between ",").
        Public Shared Sub PopulateLedgerCombo(dl As clsDatabaseLogon, cbo As ComboBox, eMethod As sseLedgerComboFillMethod,
                                              blnAddSelect As Boolean, blnAddAll As Boolean, strLedgerType As String,
                                              strLedgerList As String, blnUnused1 As Boolean, objUnused1 As Object, objUnused2 As Object,
                                              blnUnused2 As Boolean, strUnused As String, blnUnused3 As Boolean)
            Dim lstValues As New List(Of Object)
            Dim strSQL As String
            If dl.DreamVersion = 0 Then
                strSQL = "SELECT LEDGER, ISNULL(TITLE,'') AS TITLE FROM DSDBA.LEDGERS WHERE COMPANY = " & AddValue(lstValues, dl.CompanyCode)
                If strLedgerType <> "" Then strSQL &= " AND LEDGER_TYPE = " & AddValue(lstValues, strLedgerType)
            Else
                strSQL = "SELECT LEDGER, ISNULL(TITLE,'') AS TITLE FROM SQSDBA.M_LEDGER WHERE 1 = 1"
                If strLedgerType <> "" Then strSQL &= " AND TYPE = " & AddValue(lstValues, strLedgerType)
            End If
            If strLedgerList <> "" Then strSQL &= " AND LEDGER IN " & InList(lstValues, strLedgerList)
            Dim dt As New DataTable("Ledgers")
            dt.Columns.Add("DESCRIPTION")
            dt.Columns.Add("LEDGER")
            If blnAddSelect Then dt.Rows.Add("<Select Ledger>", "")
            If blnAddAll Then dt.Rows.Add("<All Ledgers>", "ALL")
            For Each dr As DataRow In ssQuery(dl.ConnectString, strSQL & " ORDER BY LEDGER", lstValues.ToArray()).Rows
                dt.Rows.Add(dr("LEDGER") & ": " & dr("TITLE"), dr("LEDGER"))
            Next
            cbo.DisplayMember = "DESCRIPTION"
            cbo.ValueMember = "LEDGER"
            cbo.DataSource = dt
        End Sub

        ' Lists (ledger, account, title) the accounts of strLedgers (ALL: every sales ledger) with
        ' unpaid items in the ledger, of transaction type strTranType when one is given.
        Public Shared Sub PopulateDebtorsList(dl As clsDatabaseLogon, strLedgers As String, strUnused1 As String, strTranType As String,
                                              blnUnused1 As Boolean, lvw As ListView, objUnused As Object, strUnused2 As String,
                                              blnUnused2 As Boolean, blnUnused3 As Boolean, strUnused3 As String, dtUnused As Date,
                                              intUnused As Integer, strUnused4 As String)
            Dim lstValues As New List(Of Object)
            Dim strSQL As String = "SELECT D.LEDGER, D.ACCOUNT, ISNULL(A.TITLE,'') AS TITLE FROM SQSDBA.D_DETAILS D" &
                " INNER JOIN SQSDBA.M_ACCOUNT A ON A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT" &
                " WHERE D.COMPANYCODE = " & AddValue(lstValues, dl.CompanyCode) & " AND D.LEDGER IN " &
                If(strLedgers = "ALL", "(SELECT LEDGER FROM SQSDBA.M_LEDGER WHERE TYPE = 'S')", InList(lstValues, strLedgers))
            If strTranType <> "" Then strSQL &= " AND D.TRANTYPE = " & AddValue(lstValues, strTranType)
            strSQL &= " GROUP BY D.LEDGER, D.ACCOUNT, A.TITLE HAVING SUM(ISNULL(D.UNALLOCATED,0)) <> 0 ORDER BY A.TITLE, D.ACCOUNT"
            lvw.Items.Clear()
            For Each dr As DataRow In ssQuery(dl.ConnectString, strSQL, lstValues.ToArray()).Rows
                lvw.Items.Add(CStr(dr("LEDGER"))).SubItems.AddRange({CStr(dr("ACCOUNT")), CStr(dr("TITLE"))})
            Next
        End Sub

        ' Lists per financial year (latest first) the home and account-currency value of the
        ' account's ledger lines that come from trading documents of module strModule.
        Public Shared Sub PopulateTurnoverList(dl As clsDatabaseLogon, lvw As ListView, strLedger As String, strAccount As String,
                                               strModule As String, dtUnused As Date)
            lvw.Items.Clear()
            For Each dr As DataRow In ssQuery(dl.ConnectString, "SELECT D.YEARCODE, SUM(ISNULL(D.VALUE,0)) AS HOME_VALUE," &
                    " SUM(ISNULL(D.ACCCURRENCY,0)) AS ACC_VALUE FROM SQSDBA.D_DETAILS D" &
                    " INNER JOIN DSDBA.DOCUMENTS PD ON PD.COMPANY = D.COMPANYCODE AND PD.DOCUMENT_NO = D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR)" &
                    " INNER JOIN DSDBA.DOC_TYPES T ON T.DOCUMENT_TYPE = PD.DOCUMENT_TYPE" &
                    " WHERE D.COMPANYCODE = @P0 AND D.LEDGER = @P1 AND D.ACCOUNT = @P2 AND T.MODULE = @P3" &
                    " GROUP BY D.YEARCODE ORDER BY D.YEARCODE DESC", dl.CompanyCode, strLedger, strAccount, strModule).Rows
                lvw.Items.Add(CStr(dr("YEARCODE"))).SubItems.AddRange({Format(dr("HOME_VALUE"), "#,##0.00"), Format(dr("ACC_VALUE"), "#,##0.00")})
            Next
        End Sub

        Private Shared Function AddValue(lstValues As List(Of Object), objValue As Object) As String
            lstValues.Add(objValue)
            Return "@P" & (lstValues.Count - 1)
        End Function

        ' "(@Pn, ...)" for the codes in strList, "," between them.
        Private Shared Function InList(lstValues As List(Of Object), strList As String) As String
            Dim lstNames As New List(Of String)
            For Each strCode As String In strList.Replace("'", "").Split(","c)
                If strCode.Trim() <> "" Then lstNames.Add(AddValue(lstValues, strCode.Trim()))
            Next
            Return "(" & String.Join(", ", lstNames) & ")"
        End Function

    End Class

End Namespace
