' Builds the SQL Server SELECT text used for document printing, giving one row per document item
' line with the document header, account, address, currency, VAT, item, unit, instruction,
' consignment and event details. GetDocumentPrintQuery appends column expressions to one running
' string, then the FROM joins and the WHERE filter, and finally an ORDER BY chosen by output mode.
' For Excel output with a positive item text-field number, the builder loop runs twice. The two
' passes produce a per-line SELECT and a grouped, summarised SELECT joined by UNION, so both
' halves must keep their columns in the same order and count. The caller runs the returned string.
Imports FenbeNix.Common
Imports FenbeNix.Net

Partial Public Class clsUDO

#Region "Document Printing"

    ''' <summary>
    ''' Returns the finished statement as a string; apart from the ssFieldExists call, it only
    ''' assembles text. stpPrintStructure supplies the document number, the output mode (Excel, text
    ''' or other), the sort code and the summarising text-field number. blnWithTerms adds
    ''' payment-term columns, and blnMatrixPrint adds parent-document and matrix attribute columns
    ''' and joins. cPXWF switches the worksheet, finishing, settlement and corporate package
    ''' features. blnUseQuantityAndPriceAsEntered swaps which quantity column is converted by the
    ''' unit factor, and the licence name and DreamVersion on dl select site and schema variants.
    ''' </summary>
    Public Shared Function GetDocumentPrintQuery(ByVal dl As clsDatabaseLogon, _
                                                ByVal stpPrintStructure As clsPrintShared.stPrint, _
                                                ByVal blnWithTerms As Boolean, _
                                                ByVal blnMatrixPrint As Boolean, _
                                                ByVal cPXWF As clsPXWorkflowSettings, _
                                                ByVal cPXSS As clsPXSystemSettings, _
                                                ByVal blnUseQuantityAndPriceAsEntered As Boolean) As String
        GetDocumentPrintQuery = ""
        Dim strSummaryStart As String = ""
        Dim intQuery As Short
        Dim intFromQuery As Short
        Dim blnSummariseItem As Boolean = False
        Dim intRefNo As Short
        Dim blnOverrideVATCodeExists As Boolean

        ' The override column is tested once, before the loop, so both UNION halves and the GROUP
        ' BY agree on whether DI.OVERRIDE_VAT_CODE is referenced. A statement naming a column the
        ' table lacks fails when executed, so schemas without it get the plain TAX_CODE expression
        ' instead.
        blnOverrideVATCodeExists = ssDatabaseServices.ssFieldExists(dl, "dsdba.document_items", "override_vat_code")

        ' intFromQuery is the index of the last pass: 0 gives a single detail SELECT and 1 adds
        ' the summarised SELECT. Only Excel output with a numeric text-field number above zero
        ' reaches 1. For example "3" gives 1, while "0", "-2", "" or "abc" leave 0. A numeric
        ' string that is not a whole Int16, such as "1.5" or "70000", passes IsNumeric but makes
        ' Convert.ToInt16 throw, so the method fails before building anything.
        intFromQuery = 0
        If stpPrintStructure.blnUseExcel Then
            If IsNumeric(stpPrintStructure.strItemTFforSummariseItem) Then
                If Convert.ToInt16(stpPrintStructure.strItemTFforSummariseItem) > 0 Then
                    intFromQuery = 1
                End If
            End If
        End If

        ' Both passes append to the same string, so the second pass continues the first pass's
        ' text, and that is what places the UNION between them. blnSummariseItem becomes True only
        ' on the second pass and drives the item column choices below, so the first half holds
        ' per-line detail and the second the grouped summary. Column names of the combined result
        ' come from the first SELECT, which is why the summarised half can leave a placeholder
        ' unnamed.
        For intQuery = 0 To intFromQuery
            If intQuery = 0 Then
                ' Plain assignment starts the statement afresh. SUMMARYSEQ tags detail rows 0 and
                ' summary rows 1, and the Excel ORDER BY sorts on it first so detail lines come
                ' before summary lines. UNION drops duplicate rows, so two identical detail rows
                ' would collapse into one, while the differing SUMMARYSEQ keeps a summary row from
                ' merging with a detail row.
                strSummaryStart = "SELECT 0 as SUMMARYSEQ," & vbCrLf
            Else
                blnSummariseItem = True
                ' The UNION keyword lands directly after the first pass's WHERE conditions, so
                ' anything appended to the first pass after its WHERE must itself be a condition
                ' or it would sit between the two SELECTs.
                strSummaryStart += " UNION" & vbCrLf
                strSummaryStart += " SELECT 1 as SUMMARYSEQ," & vbCrLf
            End If

            'Common document and terms fields

            strSummaryStart += " D.COMPANY," & vbCrLf
            strSummaryStart += " D.DOCUMENT_NO," & vbCrLf
            strSummaryStart += " D.DOCUMENT_TYPE," & vbCrLf
            strSummaryStart += " D.DOCUMENT_TITLE," & vbCrLf
            strSummaryStart += " D.DOCUMENT_DATE," & vbCrLf
            strSummaryStart += " D.DELIVERY_DATE as DOCUMENTS_DELIVERY_DATE," & vbCrLf
            ' Missing department and division codes become '' through ISNULL. The name subqueries
            ' return NULL when no row matches and fail the whole statement if more than one row
            ' matches, as with any scalar subquery.
            strSummaryStart += " ISNULL(D.DEPARTMENT,'') AS DEPARTMENT," & vbCrLf
            strSummaryStart += " (SELECT DESCRIPTION FROM DSDBA.DEPARTMENTS WHERE DEPARTMENT = D.DEPARTMENT AND COMPANY = D.COMPANY) AS DEPARTMENT_NAME," & vbCrLf
            strSummaryStart += " ISNULL(D.DIVISION,'') AS DIVISION," & vbCrLf
            strSummaryStart += " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = D.DIVISION AND COMPANY = D.COMPANY) AS DIVISION_NAME," & vbCrLf
            strSummaryStart += " D.REFERENCE," & vbCrLf
            strSummaryStart += " D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1," & vbCrLf
            strSummaryStart += " D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2," & vbCrLf
            strSummaryStart += " D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3," & vbCrLf
            strSummaryStart += " D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4," & vbCrLf
            strSummaryStart += " D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5," & vbCrLf
            strSummaryStart += " D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6," & vbCrLf
            strSummaryStart += " D.DELIVERY_REFERENCE," & vbCrLf
            strSummaryStart += " D.START_DATE," & vbCrLf
            strSummaryStart += " D.END_DATE," & vbCrLf
            strSummaryStart += " D.CONTRACT_START," & vbCrLf
            strSummaryStart += " D.CONTRACT_END," & vbCrLf
            strSummaryStart += " D.COMMENTS as DOCUMENT_COMMENTS," & vbCrLf
            strSummaryStart += " D.INTERNAL_COMMENTS," & vbCrLf
            strSummaryStart += " D.STATUS as DOCUMENT_STATUS," & vbCrLf
            strSummaryStart += " D.INVOICE_STATUS," & vbCrLf
            ' The outer SELECT ISNULL wrapper returns '' when no DOC_STATUS row matches the status
            ' code, so the layout receives an empty name rather than NULL. The same pattern recurs
            ' for item statuses, payment terms and contact names.
            strSummaryStart += " (SELECT ISNULL((SELECT S.DESCRIPTION FROM DSDBA.DOC_STATUS S WHERE S.STATUS = D.STATUS),'')) AS DOC_STATUS_NAME," & vbCrLf
            strSummaryStart += " (SELECT ISNULL((SELECT S.DESCRIPTION FROM DSDBA.DOC_STATUS S WHERE S.STATUS = D.INVOICE_STATUS),'')) AS DOC_INV_STATUS_NAME," & vbCrLf
            strSummaryStart += " D.POSTED_DATE," & vbCrLf
            strSummaryStart += " D.DUE_DATE," & vbCrLf
            strSummaryStart += " D.AUTHORISED_DATE," & vbCrLf
            strSummaryStart += " D.CREATED_DATE," & vbCrLf
            strSummaryStart += " D.CREATOR AS CREATOR_ID," & vbCrLf
            strSummaryStart += " U.TITLE as CREATOR_NAME," & vbCrLf
            strSummaryStart += " D.AUTHORISOR AS AUTH_ID," & vbCrLf
            strSummaryStart += " U2.TITLE as AUTH_NAME," & vbCrLf
            strSummaryStart += " D.LEDGER," & vbCrLf
            strSummaryStart += " D.NOMINAL," & vbCrLf
            strSummaryStart += " D.ACCOUNT," & vbCrLf
            strSummaryStart += " D.ACCOUNT_TITLE," & vbCrLf
            strSummaryStart += " NA.CONTACT," & vbCrLf
            ' DreamVersion 305 and later take the tax country and tax number from the
            ' DSDBA.ACCOUNTS row (alias A), and earlier versions take them from the name-account
            ' row (alias NA). Missing values print as 'No'. The same branch is repeated in the
            ' GROUP BY because the summarised half's non-aggregated columns have to be grouped.
            If dl.DreamVersion >= 305 Then
                strSummaryStart += " ISNULL(A.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf
                strSummaryStart += " ISNULL(A.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
            Else
                strSummaryStart += " ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf
                strSummaryStart += " ISNULL(NA.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
            End If
            strSummaryStart += " NA.TELEPHONE," & vbCrLf
            strSummaryStart += " NA.FAXNO," & vbCrLf
            strSummaryStart += " A.COMMENTS as ACCOUNT_COMMENTS," & vbCrLf
            strSummaryStart += " A.REFERENCE_1 AS ACCOUNT_REFERENCE_1," & vbCrLf
            strSummaryStart += " A.REFERENCE_2 AS ACCOUNT_REFERENCE_2," & vbCrLf
            strSummaryStart += " A.REFERENCE_3 AS ACCOUNT_REFERENCE_3," & vbCrLf
            strSummaryStart += " A.REFERENCE_4 AS ACCOUNT_REFERENCE_4," & vbCrLf
            strSummaryStart += " A.REFERENCE_5 AS ACCOUNT_REFERENCE_5," & vbCrLf
            strSummaryStart += " A.REFERENCE_6 AS ACCOUNT_REFERENCE_6," & vbCrLf
            strSummaryStart += " A.REFERENCE_7 AS ACCOUNT_REFERENCE_7," & vbCrLf
            strSummaryStart += " A.REFERENCE_8 AS ACCOUNT_REFERENCE_8," & vbCrLf
            strSummaryStart += " A.URL as ACCOUNT_URL," & vbCrLf
            strSummaryStart += " D.HOME_NET_VALUE," & vbCrLf
            strSummaryStart += " D.NET_RETAIL_VALUE," & vbCrLf
            strSummaryStart += " D.TRADE_DISCOUNT AS DOC_TRADE_DISCOUNT," & vbCrLf
            strSummaryStart += " D.SETTLEMENT_SEQNO," & vbCrLf
            strSummaryStart += " D.VAT_CODE_RATE1," & vbCrLf
            strSummaryStart += " D.VAT_CODE_RATE2," & vbCrLf
            strSummaryStart += " D.VAT_CODE_RATE3," & vbCrLf
            strSummaryStart += " D.VAT_TOTAL_RATE1," & vbCrLf
            strSummaryStart += " D.VAT_TOTAL_RATE2," & vbCrLf
            strSummaryStart += " D.VAT_TOTAL_RATE3," & vbCrLf
            ' HOME_VAT_VALUE adds the three VAT rate totals with NULL treated as 0, so 15, NULL
            ' and 5 give 20. HOME_GROSS_VALUE adds that sum to HOME_NET_VALUE, so a net of 100
            ' gives 120. The net value is not wrapped in ISNULL, so a NULL net makes the gross
            ' NULL. DOCUMENT_GROSS_VALUE follows the same rule in document currency.
            strSummaryStart += " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_VAT_VALUE," & vbCrLf
            strSummaryStart += " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_GROSS_VALUE," & vbCrLf
            strSummaryStart += " D.DOCUMENT_NET_VALUE + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE1,0) + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE2,0) + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE3,0) AS DOCUMENT_GROSS_VALUE," & vbCrLf
            ' These totals are correlated subqueries over all item lines sharing the document
            ' number, independent of the outer joins, so they repeat unchanged on each row of the
            ' document and in both UNION halves. For a line with original and current price 10, 5
            ' ordered and 3 delivered, ORIGINAL_TOTAL_NET_VALUE gains 50 and CALC_HOME_NET_VALUE
            ' gains 30. These three sums have no outer ISNULL, so a document without lines gives
            ' NULL.
            strSummaryStart += " (SELECT SUM((ISNULL(ORIGINAL_NET_PRICE,0) * ISNULL(QUANTITY,0))) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS ORIGINAL_TOTAL_NET_VALUE," & vbCrLf
            strSummaryStart += " (SELECT SUM((ISNULL(PRICE,0) * ISNULL(DELIVERED_QUANTITY,0))) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS CALC_HOME_NET_VALUE," & vbCrLf
            strSummaryStart += " (SELECT SUM(ISNULL(MASS,0)) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS TOTAL_MASS," & vbCrLf
            ' An item counts as carriage when ITEMS.CARRIAGE_ITEM is 'Y' or its ID appears as an
            ' INTRASTAT_CODE in DELIVERY_MSGS; a NULL flag counts as 'N'. The EX_CARR totals keep
            ' the other lines. Their NOT IN list drops NULL codes because NOT IN against a list
            ' containing NULL is never true, which would empty the sum. The outer ISNULL turns a
            ' document with no qualifying lines into 0. Lines worth 100 of goods and 15 of
            ' carriage give EX_CARR 100 and CARR 15.
            strSummaryStart += " (SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" & vbCrLf
            strSummaryStart += " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" & vbCrLf
            strSummaryStart += " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))" & vbCrLf
            strSummaryStart += " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
            strSummaryStart += " AS TOTAL_NET_VALUE_EX_CARR," & vbCrLf
            strSummaryStart += " (SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" & vbCrLf
            strSummaryStart += " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" & vbCrLf
            strSummaryStart += " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))" & vbCrLf
            strSummaryStart += " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
            strSummaryStart += " AS TOTAL_NET_VALUE_CARR," & vbCrLf
            ' The same carriage split, priced with DOCUMENT_PRICE instead of PRICE, gives these
            ' totals in document currency rather than home currency.
            strSummaryStart += " (SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" & vbCrLf
            strSummaryStart += " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" & vbCrLf
            strSummaryStart += " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))" & vbCrLf
            strSummaryStart += " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
            strSummaryStart += " AS DOCUMENT_NET_VALUE_EX_CARR," & vbCrLf
            strSummaryStart += " (SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" & vbCrLf
            strSummaryStart += " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" & vbCrLf
            strSummaryStart += " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))" & vbCrLf
            strSummaryStart += " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
            strSummaryStart += " AS DOCUMENT_NET_VALUE_CARR," & vbCrLf
            strSummaryStart += " D.DOCUMENT_NET_VALUE," & vbCrLf
            strSummaryStart += " D.DOCUMENT_CURRENCY," & vbCrLf
            strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE1," & vbCrLf
            strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE2," & vbCrLf
            strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE3," & vbCrLf
            strSummaryStart += " C1.TITLE AS HOME_CURRENCY_TITLE," & vbCrLf
            ' HOME_CURRENCY_SYMBOL prefers the HOME_CURRENCY table's symbol and falls back to
            ' SQSDBA.M_CURRENCY. DOCUMENT_CURRENCY_SYMBOL prefers the document currency's own
            ' symbol and then the home symbols, so a document currency without a symbol prints
            ' with the home symbol.
            strSummaryStart += " COALESCE(HC.SYMBOL,C1.SYMBOL) AS HOME_CURRENCY_SYMBOL," & vbCrLf
            strSummaryStart += " C2.TITLE AS DOCUMENT_CURRENCY_TITLE," & vbCrLf
            strSummaryStart += " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL) AS DOCUMENT_CURRENCY_SYMBOL," & vbCrLf
            strSummaryStart += " D.HOME_CURRENCY," & vbCrLf
            strSummaryStart += " D.DOCUMENT_EXCH_RATE," & vbCrLf
            strSummaryStart += " D.STOCK_LOCATION," & vbCrLf
            strSummaryStart += " D.STOCK_SUBLOCATION," & vbCrLf
            strSummaryStart += " D.TRANSF_FROM_LOC," & vbCrLf
            strSummaryStart += " D.TRANSF_FROM_SUBLOC," & vbCrLf
            strSummaryStart += " D.OBJECTS," & vbCrLf
            strSummaryStart += " ISNULL(D.DELIVERY_TERMS,'') AS DELIVERY_TERMS," & vbCrLf
            strSummaryStart += " ISNULL(DM.MESSAGE,'') AS TERMS_MESSAGE," & vbCrLf
            strSummaryStart += " ISNULL(D.TRANSPORT,'') AS TRANSPORT," & vbCrLf
            strSummaryStart += " ISNULL(TM.MESSAGE,'') AS TRANSPORT_MESSAGE," & vbCrLf
            strSummaryStart += " D.TRANSACTION_TYPE," & vbCrLf '1.6.3
            strSummaryStart += " D.COUNTRY_OF_ORIGIN," & vbCrLf '1.6.3
            strSummaryStart += " ISNULL(CTRYO.COUNTRY,'') AS COUNTRY_OF_ORIGIN_NAME," & vbCrLf
            strSummaryStart += " D.EU_COUNTRY," & vbCrLf
            strSummaryStart += " ISNULL(CTRYD.COUNTRY,'') AS EU_COUNTRY_NAME," & vbCrLf
            strSummaryStart += " D.PACKED_WITH_DOC," & vbCrLf
            strSummaryStart += " D.REQUISITIONER," & vbCrLf
            strSummaryStart += " D.PARENT_DOCUMENT_NO," & vbCrLf
            strSummaryStart += " D.REPLACES_DOC_NO," & vbCrLf
            strSummaryStart += " D.COPIES_PRINTED," & vbCrLf
            strSummaryStart += " D.PROJECT1," & vbCrLf
            strSummaryStart += " D.PROJECT2," & vbCrLf
            strSummaryStart += " D.PROJECT3," & vbCrLf
            strSummaryStart += " D.ADDRESS_NAME," & vbCrLf
            strSummaryStart += " D.ADDRESS1," & vbCrLf
            strSummaryStart += " D.ADDRESS2," & vbCrLf
            strSummaryStart += " D.ADDRESS3," & vbCrLf
            strSummaryStart += " D.COUNTY," & vbCrLf
            strSummaryStart += " D.POST_TOWN," & vbCrLf
            strSummaryStart += " D.POST_CODE," & vbCrLf
            strSummaryStart += " D.COUNTRY," & vbCrLf
            strSummaryStart += " D.DELY_ADDRESS_NAME," & vbCrLf
            strSummaryStart += " D.DELY_ADDRESS1," & vbCrLf
            strSummaryStart += " D.DELY_ADDRESS2," & vbCrLf
            strSummaryStart += " D.DELY_ADDRESS3," & vbCrLf
            strSummaryStart += " D.DELY_POST_TOWN," & vbCrLf
            strSummaryStart += " D.DELY_COUNTY," & vbCrLf
            strSummaryStart += " D.DELY_POST_CODE," & vbCrLf
            strSummaryStart += " D.DELY_COUNTRY," & vbCrLf
            strSummaryStart += " D.INV_ADDRESS_NAME," & vbCrLf
            strSummaryStart += " D.INV_ADDRESS1," & vbCrLf
            strSummaryStart += " D.INV_ADDRESS2," & vbCrLf
            strSummaryStart += " D.INV_ADDRESS3," & vbCrLf
            strSummaryStart += " D.INV_POST_TOWN," & vbCrLf
            strSummaryStart += " D.INV_COUNTY," & vbCrLf
            strSummaryStart += " D.INV_POST_CODE," & vbCrLf
            strSummaryStart += " D.INV_COUNTRY," & vbCrLf
            ' The three tag values come from separate left-joined ADDRESSES rows keyed by the
            ' document's main, invoice and delivery address IDs. A missing ID gives NULL for that
            ' tag only.
            strSummaryStart += " A_AD.TAG_VALUE," & vbCrLf
            strSummaryStart += " I_AD.TAG_VALUE as INV_TAG_VALUE," & vbCrLf
            strSummaryStart += " D_AD.TAG_VALUE as DELY_TAG_VALUE," & vbCrLf

            ' Payment-term columns are added to both halves when requested, and the GROUP BY adds
            ' D.PAYMENT_TERM_CODE under the same flag so the summarised half stays valid. A term
            ' code with no PAYMENT_TERMS row for the company prints 'Standard Terms Apply'.
            If blnWithTerms Then
                strSummaryStart += " D.PAYMENT_TERM_CODE," & vbCrLf '1.6.4
                strSummaryStart += " (SELECT ISNULL((SELECT PAYMENT_TERM FROM DSDBA.PAYMENT_TERMS WHERE PAYMENT_TERM_CODE = D.PAYMENT_TERM_CODE AND COMPANY = D.COMPANY),'Standard Terms Apply')) AS PAYMENT_TERM," & vbCrLf
            End If


            'Replacement summarised product information by GROUP_ID

            If blnSummariseItem = True Then
                ' Summarised rows stand for all grouped lines of an item. LINE_NO becomes the
                ' smallest line number in the group, so line-order sorting orders summary rows by
                ' their first line. REPLICA_ITEM_SEQ is 0, and per-line fields become 0 or ''
                ' placeholders. These placeholders sit in the same positions as the detail columns
                ' because UNION pairs columns by position, not by name. An int 0 in a date
                ' position is converted to the detail column's type.
                strSummaryStart += " DI.ITEM_ID," & vbCrLf
                strSummaryStart += " 0 as REPLICA_ITEM_SEQ," & vbCrLf
                strSummaryStart += " MIN(LINE_NO) AS LINE_NO," & vbCrLf
                strSummaryStart += " DI.DESCRIPTION," & vbCrLf
                strSummaryStart += " LEFT(DI.DESCRIPTION,40) AS SHORT_DESCRIPTION," & vbCrLf
                strSummaryStart += " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) as PRINT_DESCRIPTION," & vbCrLf
                strSummaryStart += " 0 AS ITEM_DELIVERY_DATE," & vbCrLf
                strSummaryStart += " 0 AS COMBINED_DELIVERY_DATE," & vbCrLf
                strSummaryStart += " '' AS ITEM_COMMENTS," & vbCrLf
                strSummaryStart += " '' AS ITEM_INTERNAL_COMMENTS," & vbCrLf
                strSummaryStart += " '' AS ITEM_REFERENCE," & vbCrLf
                strSummaryStart += " '' AS ITEM_DEPARTMENT," & vbCrLf
                strSummaryStart += " '' AS ACCOUNT," & vbCrLf
                strSummaryStart += " '' AS L3_ACCOUNT," & vbCrLf
                strSummaryStart += " DI.NOMINAL AS ITEM_NOMINAL," & vbCrLf
                strSummaryStart += " '' AS ITEM_STATUS," & vbCrLf
                strSummaryStart += " '' AS ITEM_INVOICE_STATUS," & vbCrLf
                strSummaryStart += " '' AS ITEM_STATUS_NAME," & vbCrLf
                strSummaryStart += " '' AS ITEM_INV_STATUS_NAME," & vbCrLf
                'Site specifics.
                If dl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                    strSummaryStart += " ISNULL(DI.CUSTOMER_ITEM_ID,'') AS CUSTOMER_ITEM_ID," & vbCrLf
                    strSummaryStart += " '' AS ATTRCERTAUTH," & vbCrLf
                    strSummaryStart += " '' AS ATTRSIZE," & vbCrLf
                End If
            Else
                strSummaryStart += " DI.ITEM_ID," & vbCrLf
                strSummaryStart += " DI.REPLICA_ITEM_SEQ," & vbCrLf
                ' A NULL line number becomes 1. COMBINED_DELIVERY_DATE takes the line's own
                ' delivery date and falls back to the document header's, so a layout can print one
                ' date per line.
                strSummaryStart += " ISNULL(DI.LINE_NO,1) AS LINE_NO," & vbCrLf
                strSummaryStart += " DI.DESCRIPTION," & vbCrLf
                strSummaryStart += " LEFT(DI.DESCRIPTION,40) AS SHORT_DESCRIPTION," & vbCrLf
                strSummaryStart += " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) as PRINT_DESCRIPTION," & vbCrLf
                strSummaryStart += " DI.DELIVERY_DATE AS ITEM_DELIVERY_DATE," & vbCrLf
                strSummaryStart += " ISNULL(DI.DELIVERY_DATE, D.DELIVERY_DATE) AS COMBINED_DELIVERY_DATE," & vbCrLf
                strSummaryStart += " DI.COMMENTS AS ITEM_COMMENTS," & vbCrLf
                strSummaryStart += " DI.INTERNAL_COMMENTS AS ITEM_INTERNAL_COMMENTS," & vbCrLf
                strSummaryStart += " DI.REFERENCE AS ITEM_REFERENCE," & vbCrLf
                strSummaryStart += " DI.DEPARTMENT AS ITEM_DEPARTMENT," & vbCrLf
                strSummaryStart += " DI.ACCOUNT," & vbCrLf
                strSummaryStart += " DI.L3_ACCOUNT," & vbCrLf
                strSummaryStart += " DI.NOMINAL AS ITEM_NOMINAL," & vbCrLf
                strSummaryStart += " DI.STATUS AS ITEM_STATUS," & vbCrLf
                strSummaryStart += " DI.INVOICE_STATUS AS ITEM_INVOICE_STATUS," & vbCrLf
                strSummaryStart += " (SELECT ISNULL((SELECT S.DESCRIPTION FROM DSDBA.DOC_ITEM_STATUS S WHERE S.STATUS = DI.STATUS),'')) AS ITEM_STATUS_NAME," & vbCrLf
                strSummaryStart += " (SELECT ISNULL((SELECT S.DESCRIPTION FROM DSDBA.DOC_ITEM_STATUS S WHERE S.STATUS = DI.INVOICE_STATUS),'')) AS ITEM_INV_STATUS_NAME," & vbCrLf
                'Site specifics.
                If dl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                    strSummaryStart += " ISNULL(DI.CUSTOMER_ITEM_ID,'') AS CUSTOMER_ITEM_ID," & vbCrLf

                    ' Each attribute subquery reads one ENTRY_CODE from D_DOCUMENT_ITEM_ATTRIBUTES
                    ' for this exact line (company, document, item and replica sequence) with
                    ' attribute code 'CERTN' or 'SIZE'. No row gives ''.
                    strSummaryStart += " (SELECT ISNULL((SELECT ENTRY_CODE" & vbCrLf
                    strSummaryStart += " FROM PCSDBA.D_DOCUMENT_ITEM_ATTRIBUTES" & vbCrLf
                    strSummaryStart += " WHERE COMPANY = DI.COMPANY" & vbCrLf
                    strSummaryStart += " AND DOCUMENT_NO = DI.DOCUMENT_NO" & vbCrLf
                    strSummaryStart += " AND ITEM_ID = DI.ITEM_ID" & vbCrLf
                    strSummaryStart += " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ" & vbCrLf
                    strSummaryStart += " AND ATTRIBUTE_CODE = 'CERTN'),'')) AS ATTRCERTAUTH," & vbCrLf

                    strSummaryStart += " (SELECT ISNULL((SELECT ENTRY_CODE" & vbCrLf
                    strSummaryStart += " FROM PCSDBA.D_DOCUMENT_ITEM_ATTRIBUTES" & vbCrLf
                    strSummaryStart += " WHERE COMPANY = DI.COMPANY" & vbCrLf
                    strSummaryStart += " AND DOCUMENT_NO = DI.DOCUMENT_NO" & vbCrLf
                    strSummaryStart += " AND ITEM_ID = DI.ITEM_ID" & vbCrLf
                    strSummaryStart += " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ" & vbCrLf
                    strSummaryStart += " AND ATTRIBUTE_CODE = 'SIZE'),'')) AS ATTRSIZE," & vbCrLf
                End If
            End If

            'moved the below fields from above replacement summarised product information by GROUP_ID
            If blnSummariseItem = True Then
                ' By default QUANTITY is the stored quantity and DOCUMENT_QTY divides it by the
                ' unit's CONV_FACTOR. With blnUseQuantityAndPriceAsEntered, the stored quantity is
                ' shown as DOCUMENT_QTY and QUANTITY multiplies it up. For example, stored 24 with
                ' factor 12 gives DOCUMENT_QTY 2 by default, while stored 2 in entered mode gives
                ' QUANTITY 24. No matching unit row makes CONV_FACTOR NULL and the converted
                ' column NULL, and a factor of 0 raises a divide-by-zero error in default mode.
                If blnUseQuantityAndPriceAsEntered Then
                    strSummaryStart += " SUM(DI.QUANTITY * UOM.CONV_FACTOR) AS QUANTITY," & vbCrLf
                    strSummaryStart += " SUM(DI.QUANTITY) AS DOCUMENT_QTY," & vbCrLf
                Else
                    strSummaryStart += " SUM(DI.QUANTITY) AS QUANTITY," & vbCrLf
                    strSummaryStart += " SUM(DI.QUANTITY / UOM.CONV_FACTOR) AS DOCUMENT_QTY," & vbCrLf
                End If

                ' Delivered, outstanding and stocktake quantities are summed over the grouped
                ' lines, with NULL counted as 0. MANUFACTURED_QTY is quantity minus outstanding,
                ' so lines of 6 and 4 with 3 outstanding in total give 10 − 3 = 7. It uses the
                ' stored quantity, not the unit-converted one. PARENT_UNDELIVERED has no grouped
                ' form and is 0.
                strSummaryStart += " SUM(ISNULL(DI.DELIVERED_QUANTITY,0)) AS DELIVERED_QTY," & vbCrLf
                strSummaryStart += " SUM(ISNULL(DI.OUTSTANDING_QTY,0)) AS OUTSTANDING_QTY," & vbCrLf
                strSummaryStart += " SUM(DI.QUANTITY) - SUM(ISNULL(DI.OUTSTANDING_QTY,0)) AS MANUFACTURED_QTY," & vbCrLf
                strSummaryStart += " SUM(ISNULL(DI.STOCKTAKE_QUANTITY,0)) AS STOCKTAKE_QTY," & vbCrLf
                strSummaryStart += " 0 AS PARENT_UNDELIVERED," & vbCrLf
            Else
                If blnUseQuantityAndPriceAsEntered Then
                    strSummaryStart += " DI.QUANTITY * UOM.CONV_FACTOR AS QUANTITY," & vbCrLf
                    strSummaryStart += " DI.QUANTITY AS DOCUMENT_QTY," & vbCrLf
                Else
                    strSummaryStart += " DI.QUANTITY," & vbCrLf
                    strSummaryStart += " DI.QUANTITY / UOM.CONV_FACTOR AS DOCUMENT_QTY," & vbCrLf
                End If

                ' Per line the same rules apply without SUM; quantity 10 with 4 outstanding gives
                ' MANUFACTURED_QTY 6. PARENT_UNDELIVERED is a scalar subquery over DOCUMENT_ITEMS,
                ' so it must return at most one row per line or the statement fails when run.
                strSummaryStart += " ISNULL(DI.DELIVERED_QUANTITY,0) AS DELIVERED_QTY," & vbCrLf
                strSummaryStart += " ISNULL(DI.OUTSTANDING_QTY,0) AS OUTSTANDING_QTY," & vbCrLf
                strSummaryStart += " DI.QUANTITY - ISNULL(DI.OUTSTANDING_QTY,0) AS MANUFACTURED_QTY," & vbCrLf
                strSummaryStart += " ISNULL(DI.STOCKTAKE_QUANTITY,0) AS STOCKTAKE_QTY," & vbCrLf
                strSummaryStart += " (SELECT QUANTITY - ISNULL(DELIVERED_QUANTITY,0)" & vbCrLf
                strSummaryStart += " FROM DSDBA.DOCUMENT_ITEMS" & vbCrLf
                strSummaryStart += " WHERE DOCUMENT_NO = (SELECT PARENT_DOCUMENT_NO" & vbCrLf
                strSummaryStart += " FROM DSDBA.DOCUMENTS" & vbCrLf
                strSummaryStart += " WHERE DOCUMENT_NO = DI.DOCUMENT_NO" & vbCrLf
                strSummaryStart += " AND ITEM_ID = DI.ITEM_ID" & vbCrLf
                strSummaryStart += " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ)) AS PARENT_UNDELIVERED," & vbCrLf
            End If

            ' Per-unit prices are 0 in the summary because the grouped lines may differ, and the
            ' unnamed 0 fills the slot the detail half names PRICE_BEFORE_DISCOUNT. TRADE_DISCOUNT
            ' is worked back as the percentage gap between the pre-discount and net totals. Lines
            ' of 2 × 10 and 3 × 10 with net values summing to 45 give (50 − 45) / 50 × 100 = 10. A
            ' zero pre-discount total returns 0 instead of dividing by zero.
            If blnSummariseItem = True Then
                strSummaryStart += " 0 AS DOCUMENT_PRICE," & vbCrLf
                strSummaryStart += " 0 AS ITEM_PRICE," & vbCrLf
                strSummaryStart += " 0 AS ORIGINAL_ITEM_PRICE," & vbCrLf
                strSummaryStart += " 0," & vbCrLf
                strSummaryStart += " (CASE SUM(DI.PRICE * DI.QUANTITY) WHEN 0 THEN 0 ELSE ((SUM(DI.PRICE * DI.QUANTITY) - SUM(DI.HOME_NET_VALUE))/SUM(DI.PRICE * DI.QUANTITY))* 100 END) AS TRADE_DISCOUNT," & vbCrLf
                strSummaryStart += " NULL AS TRADE_COMMISSION," & vbCrLf
                strSummaryStart += " 0 AS NET_RETAIL_PRICE," & vbCrLf
                strSummaryStart += " SUM(DI.HOME_NET_VALUE) AS ITEM_HOME_NET_VALUE," & vbCrLf
                strSummaryStart += " SUM(DI.DOCUMENT_NET_VALUE) AS ITEM_DOCUMENT_NET_VALUE," & vbCrLf
                strSummaryStart += " SUM(DI.PRICE * DI.QUANTITY) AS ITEM_HOME_PREDISC_VALUE," & vbCrLf
                strSummaryStart += " SUM(DI.DOCUMENT_PRICE * DI.QUANTITY) AS ITEM_DOCUMENT_PREDISC_VALUE," & vbCrLf
            Else
                strSummaryStart += " DI.DOCUMENT_PRICE," & vbCrLf
                strSummaryStart += " DI.PRICE AS ITEM_PRICE," & vbCrLf '1.6.4
                strSummaryStart += " DI.ORIGINAL_NET_PRICE AS ORIGINAL_ITEM_PRICE," & vbCrLf
                ' Works the discount back out of the net price. For example, a price of 90 at
                ' 10% discount gives 90 / 90 * 100 = 100. A discount of exactly 100 gives NULL.
                strSummaryStart += " DI.DOCUMENT_PRICE/NULLIF(100-ISNULL(DI.TRADE_DISCOUNT,0),0)*100 AS PRICE_BEFORE_DISCOUNT," & vbCrLf
                ' A NULL line discount counts as 0, and TRADE_COMMISSION is the remaining
                ' percentage, so a discount of 10 gives 90. The pre-discount values multiply price
                ' by the stored quantity, so price 10 and quantity 3 give 30, while the net value
                ' already includes the discount.
                strSummaryStart += " ISNULL(DI.TRADE_DISCOUNT,0) AS TRADE_DISCOUNT," & vbCrLf
                strSummaryStart += " (100 - ISNULL(DI.TRADE_DISCOUNT,0)) AS TRADE_COMMISSION," & vbCrLf
                strSummaryStart += " DI.NET_RETAIL_PRICE," & vbCrLf
                strSummaryStart += " DI.HOME_NET_VALUE AS ITEM_HOME_NET_VALUE," & vbCrLf
                strSummaryStart += " DI.DOCUMENT_NET_VALUE AS ITEM_DOCUMENT_NET_VALUE," & vbCrLf
                strSummaryStart += " DI.PRICE * DI.QUANTITY AS ITEM_HOME_PREDISC_VALUE," & vbCrLf
                strSummaryStart += " DI.DOCUMENT_PRICE * DI.QUANTITY AS ITEM_DOCUMENT_PREDISC_VALUE," & vbCrLf
            End If
            ' When the override column exists, a non-empty override VAT code replaces the line's
            ' tax code. NULL and '' both fall back to TAX_CODE.
            If blnOverrideVATCodeExists Then
                strSummaryStart += " CASE WHEN ISNULL(DI.OVERRIDE_VAT_CODE,'') <> '' THEN DI.OVERRIDE_VAT_CODE ELSE DI.TAX_CODE END AS ITEM_TAX_CODE," & vbCrLf
            Else
                strSummaryStart += " DI.TAX_CODE AS ITEM_TAX_CODE," & vbCrLf
            End If

            ' Tax rate stays a plain column in the summarised half, so it is listed in the GROUP
            ' BY along with the tax code. Lines of one item with different codes or rates
            ' therefore form separate summary rows, while their VAT values are summed.
            strSummaryStart += " DI.TAX_RATE AS ITEM_TAX_RATE," & vbCrLf
            If blnSummariseItem = True Then
                strSummaryStart += " SUM(DI.VAT_VALUE) AS ITEM_VAT_VALUE," & vbCrLf
                strSummaryStart += " SUM(DI.DOCUMENT_VAT_VALUE) AS DOCUMENT_VAT_VALUE," & vbCrLf
            Else
                strSummaryStart += " DI.VAT_VALUE AS ITEM_VAT_VALUE," & vbCrLf
                strSummaryStart += " DI.DOCUMENT_VAT_VALUE," & vbCrLf
            End If
            strSummaryStart += " DI.UOM_CODE AS DOC_ITEM_UOM_CODE," & vbCrLf
            strSummaryStart += " UOM.CODE AS UOM_CODE," & vbCrLf
            strSummaryStart += " UOM.SYMBOL AS UOM_SYMBOL," & vbCrLf
            strSummaryStart += " UOM.DESCRIPTION AS UOM_DESCRIPTION," & vbCrLf
            ' The unnamed CASE picks the item's unit by document module: 'PU' gives the purchase
            ' unit, 'SA' the sales unit, and any other module the stock-keeping unit. The
            ' identical CASE is repeated in the GROUP BY so the summarised half can select it.
            strSummaryStart += " DT.MODULE," & vbCrLf
            strSummaryStart += " CASE DT.MODULE" & vbCrLf
            strSummaryStart += " WHEN 'PU' THEN I.PURCH_UOM" & vbCrLf
            strSummaryStart += " WHEN 'SA' THEN I.SALES_UOM" & vbCrLf
            strSummaryStart += " ELSE I.SKU_UNITS END," & vbCrLf
            ' Summarised rows blank the location, object, specification, origin and requisition
            ' fields but sum MASS. With blnMatrixPrint, both halves gain the eight
            ' parent-reference and matrix columns, which the summarised half fills with ''
            ' placeholders.
            If blnSummariseItem = True Then
                strSummaryStart += " '' AS STOCK_SUBLOCATION," & vbCrLf
                strSummaryStart += " '' AS TRANSF_FROM_SUBLOC," & vbCrLf
                strSummaryStart += " '' AS ITEM_LOCATION," & vbCrLf
                strSummaryStart += " '' AS TF_ITEM_LOCATION," & vbCrLf
                strSummaryStart += " '' AS OBJECTS," & vbCrLf
                strSummaryStart += " '' AS SPEC_ID," & vbCrLf
                strSummaryStart += " SUM(DI.MASS) AS MASS," & vbCrLf
                strSummaryStart += " '' AS ITEM_COUNTRY_OF_ORIGIN," & vbCrLf '1.6.3
                strSummaryStart += " '' AS COMMODITY_CODE," & vbCrLf '1.6.3
                strSummaryStart += " '' AS REQUISITIONER," & vbCrLf
                strSummaryStart += " '' AS REQUIRED_BY," & vbCrLf
                strSummaryStart += " '' AS ITEM_PARENT_DOCUMENT_NO," & vbCrLf
                If blnMatrixPrint Then
                    strSummaryStart += " '' AS ITEM_PARENT_REFERENCE," & vbCrLf
                    strSummaryStart += " '' AS ITEM_PARENT_REFERENCE_1," & vbCrLf
                    strSummaryStart += " '' AS ITEM_PARENT_REFERENCE_2," & vbCrLf
                    strSummaryStart += " '' AS ITEM_PARENT_REFERENCE_3," & vbCrLf
                    strSummaryStart += " '' AS ITEM_PARENT_DELIVERY_DATE," & vbCrLf
                    strSummaryStart += " '' AS MATRIX_CODE," & vbCrLf
                    strSummaryStart += " '' AS ATTRIBUTE_1," & vbCrLf
                    strSummaryStart += " '' AS ATTRIBUTE_2," & vbCrLf
                End If
            Else
                strSummaryStart += " DI.STOCK_SUBLOCATION," & vbCrLf
                strSummaryStart += " DI.TRANSF_FROM_SUBLOC," & vbCrLf
                ' Location descriptions are looked up by sublocation code within the document's
                ' company, and an unknown code gives NULL. The line's country of origin falls back
                ' to the document header's, and the commodity code falls back to the item
                ' master's.
                strSummaryStart += " (SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS" & vbCrLf
                strSummaryStart += " WHERE COMPANY = D.COMPANY " & vbCrLf
                strSummaryStart += " AND STOCK_LOCATION = DI.STOCK_SUBLOCATION) AS ITEM_LOCATION," & vbCrLf
                strSummaryStart += " (SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS" & vbCrLf
                strSummaryStart += " WHERE COMPANY = D.COMPANY " & vbCrLf
                strSummaryStart += " AND STOCK_LOCATION = DI.TRANSF_FROM_SUBLOC) AS TF_ITEM_LOCATION," & vbCrLf
                strSummaryStart += " DI.OBJECTS," & vbCrLf
                strSummaryStart += " DI.SPEC_ID," & vbCrLf
                strSummaryStart += " DI.MASS," & vbCrLf
                strSummaryStart += " ISNULL(DI.COUNTRY_OF_ORIGIN,D.COUNTRY_OF_ORIGIN) AS ITEM_COUNTRY_OF_ORIGIN," & vbCrLf '1.6.3
                strSummaryStart += " ISNULL(DI.COMMODITY_CODE,I.COMMODITY_CODE) AS COMMODITY_CODE," & vbCrLf
                strSummaryStart += " DI.REQUISITIONER," & vbCrLf
                strSummaryStart += " DI.REQUIRED_BY," & vbCrLf
                strSummaryStart += " DI.PARENT_DOCUMENT_NO AS ITEM_PARENT_DOCUMENT_NO," & vbCrLf
                ' The parent references and delivery date come from DOCUMENTS, looked up by
                ' company and the line's parent document number. The matrix code and attribute
                ' entries come from the item group and the ME1/ME2 joins, which are added only
                ' under the same flag. Missing entries print ''.
                If blnMatrixPrint Then
                    strSummaryStart += " (SELECT REFERENCE FROM DSDBA.DOCUMENTS WHERE COMPANY = D.COMPANY AND DOCUMENT_NO = DI.PARENT_DOCUMENT_NO) AS ITEM_PARENT_REFERENCE," & vbCrLf
                    strSummaryStart += " (SELECT REFERENCE_1 FROM DSDBA.DOCUMENTS WHERE COMPANY = D.COMPANY AND DOCUMENT_NO = DI.PARENT_DOCUMENT_NO) AS ITEM_PARENT_REFERENCE_1," & vbCrLf
                    strSummaryStart += " (SELECT REFERENCE_2 FROM DSDBA.DOCUMENTS WHERE COMPANY = D.COMPANY AND DOCUMENT_NO = DI.PARENT_DOCUMENT_NO) AS ITEM_PARENT_REFERENCE_2," & vbCrLf
                    strSummaryStart += " (SELECT REFERENCE_3 FROM DSDBA.DOCUMENTS WHERE COMPANY = D.COMPANY AND DOCUMENT_NO = DI.PARENT_DOCUMENT_NO) AS ITEM_PARENT_REFERENCE_3," & vbCrLf
                    strSummaryStart += " (SELECT DELIVERY_DATE FROM DSDBA.DOCUMENTS WHERE COMPANY = D.COMPANY AND DOCUMENT_NO = DI.PARENT_DOCUMENT_NO) AS ITEM_PARENT_DELIVERY_DATE," & vbCrLf
                    strSummaryStart += " ISNULL(IG.MATRIX_CODE,'') AS MATRIX_CODE," & vbCrLf
                    strSummaryStart += " ISNULL(ME1.ENTRY_CODE,'') AS ATTRIBUTE_1," & vbCrLf
                    strSummaryStart += " ISNULL(ME2.ENTRY_CODE,'') AS ATTRIBUTE_2," & vbCrLf
                End If
            End If
            If blnSummariseItem = True Then
                strSummaryStart += " 0 as BATCH_NO," & vbCrLf
                strSummaryStart += " 'N' AS MULTIPLE_BATCHES," & vbCrLf
            Else
                ' MULTIPLE_BATCHES is 'Y' when at least one doc_item_batches row exists for this
                ' company, document, item and replica sequence, and 'N' otherwise. A negative
                ' DreamVersion adds a table index hint to that lookup, and any version of 0 or
                ' more uses the same plain FROM. Summarised rows report batch 0 and 'N'.
                strSummaryStart += " DI.BATCH_NO," & vbCrLf
                strSummaryStart += " CASE WHEN EXISTS(SELECT 'X'" & vbCrLf
                If dl.DreamVersion >= 304 Then
                    strSummaryStart += " FROM dsdba.doc_item_batches dib" & vbCrLf
                Else
                    If dl.DreamVersion >= 0 Then
                        strSummaryStart += " FROM dsdba.doc_item_batches dib" & vbCrLf
                    Else
                        strSummaryStart += " FROM dsdba.doc_item_batches dib (index = pk_doc_item_batches)" & vbCrLf
                    End If
                End If
                strSummaryStart += " WHERE(dib.company = d.company)" & vbCrLf
                strSummaryStart += " AND dib.document_no = d.document_no" & vbCrLf
                strSummaryStart += " AND dib.item_id = di.item_id" & vbCrLf
                strSummaryStart += " AND dib.replica_item_seq = di.replica_item_seq" & vbCrLf
                strSummaryStart += " ) THEN 'Y' ELSE 'N' END AS MULTIPLE_BATCHES," & vbCrLf
            End If
            ' Item text fields default to 'No' when NULL, the same default used by the text-field
            ' filter in the WHERE clause, so a blank field counts as 'No' both in the printed data
            ' and in the detail/summary split.
            strSummaryStart += " I.EXTERNAL_ID," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5," & vbCrLf
            strSummaryStart += " ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6," & vbCrLf
            ' MI and IG are left-joined by item, company and the document type's module, so an
            ' item without a module row gives NULL retail price and group IDs. The account item
            ' reference and effective dates come from the AI join described at the FROM clause.
            strSummaryStart += " MI.RETAIL_PRICE," & vbCrLf
            strSummaryStart += " IG.GROUP_ID," & vbCrLf
            strSummaryStart += " IG.PARENT_GROUP_ID," & vbCrLf
            strSummaryStart += " AI.ITEM_REFERENCE AS ACCOUNT_ITEM_REFERENCE," & vbCrLf
            strSummaryStart += " AI.EFFECTIVE_FROM," & vbCrLf
            strSummaryStart += " AI.EFFECTIVE_TO," & vbCrLf
            ' The instruction columns come from the left-joined DII rows for the line, so a line
            ' with several matching rows repeats once per row. The supplying-document fields and
            ' delivery item text fields are scalar subqueries keyed by the target purchase
            ' document and target item, and they give NULL when those targets are empty.
            strSummaryStart += " DII.TARGET_ITEM_PURCH_DOC_NO," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.TARGET_ITEM_PURCH_SEQ," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.TARGET_ITEM_PURCH_QTY," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.TARGET_ITEM_SALES_DOC_NO," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.TARGET_ITEM_SALES_SEQ," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.TARGET_ITEM_SALES_QTY," & vbCrLf 'Document Item Instructions
            strSummaryStart += " DII.ZERO_VALUE_REASON," & vbCrLf
            strSummaryStart += " (SELECT DELIVERY_DATE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS TARGET_ITEM_DELY_DATE," & vbCrLf
            strSummaryStart += " (SELECT LEDGER FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_LEDGER," & vbCrLf
            strSummaryStart += " (SELECT ACCOUNT FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACCOUNT," & vbCrLf
            strSummaryStart += " (SELECT ACCOUNT_TITLE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACC_TITLE," & vbCrLf
            strSummaryStart += " (SELECT TEXT_FIELD_1 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF1," & vbCrLf 'Delivery Item Text Fields
            strSummaryStart += " (SELECT TEXT_FIELD_2 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF2," & vbCrLf 'Delivery Item Text Fields
            strSummaryStart += " (SELECT TEXT_FIELD_3 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF3," & vbCrLf 'Delivery Item Text Fields
            strSummaryStart += " (SELECT TEXT_FIELD_4 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF4," & vbCrLf 'Delivery Item Text Fields
            strSummaryStart += " (SELECT TEXT_FIELD_5 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF5," & vbCrLf 'Delivery Item Text Fields
            strSummaryStart += " (SELECT TEXT_FIELD_6 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF6," & vbCrLf 'Delivery Item Text Fields
            ' Consignment details join on company and document number only, so they repeat on each
            ' line. The consignor's address name is looked up from M_NAMEACCOUNT by the consignor
            ' ledger and account.
            strSummaryStart += " DCD.CONFIRMATION_DATE," & vbCrLf
            strSummaryStart += " (SELECT ADDRESSNAME FROM SQSDBA.M_NAMEACCOUNT" & vbCrLf
            strSummaryStart += " WHERE(LEDGER = DCD.CONSIGNOR_LEDGER)" & vbCrLf
            strSummaryStart += " AND ACCOUNT = DCD.CONSIGNOR_ACCOUNT) AS CONSIGNOR_NAME," & vbCrLf
            strSummaryStart += " DCD.CONSIGNMENT_NOTE_NO," & vbCrLf
            strSummaryStart += " DCD.NUMBER_OF_PACKAGES AS CONSIGNMENT_PACKAGES," & vbCrLf
            ' Summarised rows cover all lines of an item, so the event, performance and corporate
            ' fields carry fixed texts in place of lookups, and the package name is blank.
            If blnSummariseItem = True Then
                strSummaryStart += " 'Whole Event' AS EVENT," & vbCrLf
                strSummaryStart += " 'All Performances' AS PERFORMANCE," & vbCrLf
                strSummaryStart += " 'All Performances' AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
                strSummaryStart += " '01 January 1900' AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
                strSummaryStart += " '' AS CORPORATE_EVENT_PACKAGE_NAME," & vbCrLf
            Else
                ' Detail rows name the event from M_ACCOUNT using the line's ACCOUNT under ledger
                ' 'EVENT', and the performance using L3_ACCOUNT under ledger 'PERFORMANCE'. When
                ' settlement or corporate package invoices are on, the corporate performance title
                ' and date come from SQSDBA.V_PERF_DATE if gcSS.DreamIsPSF is set. Otherwise the
                ' title passes through dbo.CleanDatesFromString and the date is read from
                ' E_PERFORMANCE. With both features off, the date is ''.
                strSummaryStart += " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'EVENT' AND ACCOUNT = DI.ACCOUNT) AS EVENT," & vbCrLf
                strSummaryStart += " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DI.L3_ACCOUNT) AS PERFORMANCE," & vbCrLf
                If (cPXWF.UseSettlementInvoices = "Y") Or (cPXWF.UseCorporatePackageInvoices = "Y") Then
                    If clsFenbeNixCommonGlobals.gcSS.DreamIsPSF Then
                        strSummaryStart += " (SELECT PERF_TITLE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
                    Else
                        strSummaryStart += " (SELECT dbo.CleanDatesFromString((SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE),' ')) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
                    End If
                    If clsFenbeNixCommonGlobals.gcSS.DreamIsPSF Then
                        strSummaryStart += " (SELECT PERF_DATE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
                    Else
                        strSummaryStart += " (SELECT DATE1 FROM SQSDBA.E_PERFORMANCE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
                    End If
                Else
                    strSummaryStart += " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
                    strSummaryStart += " '' AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf '3679
                End If
                ' The package name is read from M_CORPORATE_PACKAGES by the package ID on the
                ' line's package details; a line without package details gives NULL.
                strSummaryStart += " (SELECT PACKAGE_NAME FROM PCSDBA.M_CORPORATE_PACKAGES WHERE PACKAGE_ID = DIPD.PACKAGE_ID) AS CORPORATE_EVENT_PACKAGE_NAME," & vbCrLf
            End If
            'Worksheet Orders
            If cPXWF.UseWorksheetOrders = "Y" Then
                If blnSummariseItem = True Then
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_1," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_2," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_3," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_4," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_5," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_6," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_7," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_8," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_9," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_10," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_11," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_12," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_13," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_14," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_15," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_TEXT_16," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_1," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_2," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_3," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_4," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_5," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_6," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_7," & vbCrLf
                    strSummaryStart += " '' as PRODUCT_DETAILS_BIT_8," & vbCrLf
                Else
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_1," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_2," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_3," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_4," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_5," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_6," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_7," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_8," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_9," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_10," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_11," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_12," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_13," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_14," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_15," & vbCrLf
                    strSummaryStart += " WSD.PRODUCT_DETAILS_TEXT_16," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_1,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_1," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_2,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_2," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_3,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_3," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_4,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_4," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_5,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_5," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_6,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_6," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_7,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_7," & vbCrLf
                    strSummaryStart += " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_8,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_8," & vbCrLf
                End If
            End If
            'Finishing orders
            If cPXWF.UseFinishingOrders = "Y" AndAlso blnSummariseItem = False Then
                strSummaryStart += " (SELECT ISSUE_QUANTITY" & vbCrLf
                strSummaryStart += " FROM PCSDBA.D_DOCUMENT_ITEM_FINISHING" & vbCrLf
                strSummaryStart += " WHERE DOCUMENT_NO = DI.DOCUMENT_NO" & vbCrLf
                strSummaryStart += " AND ITEM_ID = DI.ITEM_ID" & vbCrLf
                strSummaryStart += " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ) AS ISSUE_ITEM_QTY," & vbCrLf
            ElseIf cPXWF.UseFinishingOrders = "Y" Then
                strSummaryStart += " NULL AS ISSUE_ITEM_QTY," & vbCrLf
            Else
                strSummaryStart += " '' AS ISSUE_ITEM_QTY," & vbCrLf
            End If
            'moved I.BARCODE to prevent error Column 'BARCODE' appears more than once
            strSummaryStart += " I.BARCODE," & vbCrLf
            ' DEFAULT_SUBLOCATION takes one sublocation description for the item within its
            ' company. Among several, TOP 1 with ORDER BY PARENT_LOCATION ascending picks the
            ' lowest parent location, and no row gives NULL.
            strSummaryStart += "(SELECT TOP 1 SS_SL.[DESCRIPTION]" & vbCrLf
            strSummaryStart += " FROM DSDBA.STOCKLOCATION_ITEM SS_SLI" & vbCrLf
            strSummaryStart += " JOIN DSDBA.STOCK_LOCATIONS SS_SL" & vbCrLf
            strSummaryStart += " ON SS_SL.COMPANY = SS_SLI.COMPANY" & vbCrLf
            strSummaryStart += " AND SS_SL.STOCK_LOCATION = SS_SLI.SUBLOCATION" & vbCrLf
            strSummaryStart += " WHERE SS_SLI.ITEM_ID = DI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND SS_SLI.COMPANY = DI.COMPANY" & vbCrLf
            strSummaryStart += " ORDER BY SS_SL.PARENT_LOCATION ASC) AS [DEFAULT_SUBLOCATION]," & vbCrLf
            ' Contact names read M_CONTACTS.CONTACT_NAME and give '' when no contact matches.
            ' CONTACT_NAME_DOC uses the document's CONTACT_ID, which is why D.CONTACT_ID is listed
            ' in the GROUP BY.
            strSummaryStart += " (SELECT ISNULL((SELECT CONTACT_NAME" & vbCrLf
            strSummaryStart += " FROM PCSDBA.M_CONTACTS" & vbCrLf
            strSummaryStart += " WHERE CONTACT_ID = D.CONTACT_ID),'')) AS CONTACT_NAME_DOC," & vbCrLf

            ' The two loops emit CONTACT_NAME_DR1 to CONTACT_NAME_DR6 and CONTACT_NAME_AR1 to
            ' CONTACT_NAME_AR8, one subquery each. intRefNo supplies both the reference number in
            ' the text passed to ssNumbers.ssConvertToInteger and the alias suffix. The lines
            ' built with & rather than += still extend the running string.
            For intRefNo = 1 To 6
                strSummaryStart += " (SELECT ISNULL((SELECT CONTACT_NAME" & vbCrLf
                strSummaryStart += " FROM PCSDBA.M_CONTACTS" & vbCrLf
                strSummaryStart += " WHERE CONTACT_ID = " & vbCrLf
                strSummaryStart = strSummaryStart & CStr(ssNumbers.ssConvertToInteger("FLOOR(D.REFERENCE_" & intRefNo.ToString & ")", 32)) & "),''))"
                strSummaryStart = strSummaryStart & " AS CONTACT_NAME_DR" & intRefNo.ToString & "," & vbCrLf
            Next intRefNo

            ' The account variants take the contact ID from the DSDBA.ACCOUNTS row for the
            ' document's ledger and account, so all eight share that one account row.
            For intRefNo = 1 To 8
                strSummaryStart += " (SELECT ISNULL((SELECT CONTACT_NAME" & vbCrLf
                strSummaryStart += " FROM PCSDBA.M_CONTACTS" & vbCrLf
                strSummaryStart += " WHERE CONTACT_ID = " & vbCrLf
                strSummaryStart += " (SELECT " & CStr(ssNumbers.ssConvertToInteger("FLOOR(REFERENCE_" & intRefNo.ToString & ")", 32))
                strSummaryStart += " FROM DSDBA.ACCOUNTS" & vbCrLf
                strSummaryStart = strSummaryStart & " WHERE LEDGER = D.LEDGER AND ACCOUNT = D.ACCOUNT)),'')) AS CONTACT_NAME_AR" & intRefNo.ToString & "," & vbCrLf
            Next intRefNo


            ' The column pieces above end with a comma, so this constant column closes the select
            ' list without tracking which expression comes last. The list stays valid whichever
            ' optional blocks were skipped.
            strSummaryStart += " 'Something' As DummyQueryEndField" & vbCrLf
            ' The parenthesised group holds the document, its type, its item lines and the message
            ' and currency lookups, and the remaining joins attach after it. With worksheet orders
            ' on, item lines and items are left-joined, so a document with no lines still gives
            ' one row with NULL item fields. Otherwise the inner joins mean such a document
            ' returns no rows at all.
            strSummaryStart += " FROM (DSDBA.DOCUMENTS AS D" & vbCrLf
            strSummaryStart += " JOIN DSDBA.DOC_TYPES AS DT ON (DT.DOCUMENT_TYPE = D.DOCUMENT_TYPE)" & vbCrLf
            If cPXWF.UseWorksheetOrders = "Y" Then
                strSummaryStart += " LEFT OUTER JOIN DSDBA.DOCUMENT_ITEMS AS DI ON (DI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
                strSummaryStart += " LEFT OUTER JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" & vbCrLf
            Else
                strSummaryStart += " JOIN DSDBA.DOCUMENT_ITEMS AS DI ON (DI.DOCUMENT_NO = D.DOCUMENT_NO)" & vbCrLf
                strSummaryStart += " JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" & vbCrLf
            End If
            ' Joining MI on DT.MODULE picks the item's settings for the document's module only, so
            ' the same item can show a different group and retail price in purchase and sales
            ' documents.
            strSummaryStart += " LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = DI.ITEM_ID AND MI.COMPANY = DI.COMPANY AND MI.MODULE = DT.MODULE)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.DELIVERY_MSGS DM ON D.DELIVERY_TERMS = DM.MESSAGE_CODE" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.TRANSPORT_MSGS TM ON D.TRANSPORT = TM.MESSAGE_CODE" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.HOME_CURRENCY AS HC ON (HC.CURRENCY = D.HOME_CURRENCY)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C1 ON (C1.CURRENCY = D.HOME_CURRENCY)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C2 ON (C2.CURRENCY = D.DOCUMENT_CURRENCY))" & vbCrLf
            ' The name-account join can match several address rows for one account; the WHERE
            ' clause keeps the default one.
            strSummaryStart += " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATOR)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.USERS AS U2 ON (U2.USERID = D.AUTHORISOR)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE AS UOM ON (UOM.UOM_CODE = DI.UOM_CODE)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYO ON (CTRYO.COUNTRY_ID = D.COUNTRY_OF_ORIGIN)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYD ON (CTRYD.COUNTRY_ID = D.EU_COUNTRY)" & vbCrLf
            ' AI selects the account item row whose date range covers the document date and whose
            ' EFFECTIVE_FROM is the latest among such rows. A NULL EFFECTIVE_TO is treated as open
            ' by substituting a date 400 years after the document date. If two rows cover the
            ' document date, one starting earlier with no end and one starting later, the later
            ' one is joined. If no row covers the date, the AI columns are NULL.
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ACCOUNT_ITEMS AS AI ON (" & vbCrLf
            strSummaryStart += " AI.COMPANY = D.COMPANY AND" & vbCrLf
            strSummaryStart += " AI.LEDGER = D.LEDGER AND" & vbCrLf
            strSummaryStart += " AI.ACCOUNT = D.ACCOUNT AND" & vbCrLf
            strSummaryStart += " AI.ITEM_ID = DI.ITEM_ID AND" & vbCrLf
            strSummaryStart += " AI.EFFECTIVE_FROM = (" & vbCrLf
            strSummaryStart += " SELECT MAX(AI2.EFFECTIVE_FROM)" & vbCrLf
            strSummaryStart += " FROM DSDBA.ACCOUNT_ITEMS AI2" & vbCrLf
            strSummaryStart += " WHERE AI2.LEDGER = AI.LEDGER" & vbCrLf
            strSummaryStart += " AND AI2.ACCOUNT = AI.ACCOUNT" & vbCrLf
            strSummaryStart += " AND AI2.ITEM_ID = AI.ITEM_ID" & vbCrLf
            strSummaryStart += " AND AI2.COMPANY = AI.COMPANY" & vbCrLf
            strSummaryStart += " AND D.DOCUMENT_DATE BETWEEN AI2.EFFECTIVE_FROM AND ISNULL(AI2.EFFECTIVE_TO, DATEADD(YEAR,400,D.DOCUMENT_DATE))" & vbCrLf
            strSummaryStart += " )" & vbCrLf
            strSummaryStart += " )" & vbCrLf
            ' ADDRESSES is aliased three times so the main, invoice and delivery tag values can be
            ' selected side by side.
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ADDRESSES AS A_AD ON (A_AD.ADDRESS_ID = D.ADDRESS_ID)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ADDRESSES AS I_AD ON (I_AD.ADDRESS_ID = D.INV_ADDRESS_ID)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN DSDBA.ADDRESSES AS D_AD ON (D_AD.ADDRESS_ID = D.DELY_ADDRESS_ID)" & vbCrLf
            ' DII and DIPD match on document, item and replica sequence, the key that identifies a
            ' single line, while DCD matches on company and document.
            strSummaryStart += " LEFT OUTER JOIN PCSDBA.DOCUMENT_ITEM_INSTRUCTIONS DII" & vbCrLf
            strSummaryStart += " ON (DI.DOCUMENT_NO = DII.DOCUMENT_NO" & vbCrLf
            strSummaryStart += " AND DI.ITEM_ID = DII.ITEM_ID" & vbCrLf
            strSummaryStart += " AND DI.REPLICA_ITEM_SEQ = DII.REPLICA_ITEM_SEQ)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN PCSDBA.DOCUMENT_CONSIGNMENT_DETAILS DCD" & vbCrLf
            strSummaryStart += " ON (D.COMPANY = DCD.COMPANY" & vbCrLf
            strSummaryStart += " AND D.DOCUMENT_NO = DCD.DOCUMENT_NO)" & vbCrLf
            strSummaryStart += " LEFT OUTER JOIN PCSDBA.D_DOCUMENT_ITEM_PACKAGE_DETAILS DIPD" & vbCrLf
            strSummaryStart += " ON (DI.DOCUMENT_NO = DIPD.DOCUMENT_NO" & vbCrLf
            strSummaryStart += " AND DI.ITEM_ID = DIPD.ITEM_ID" & vbCrLf
            strSummaryStart += " AND DI.REPLICA_ITEM_SEQ = DIPD.REPLICA_ITEM_SEQ)" & vbCrLf
            If cPXWF.UseWorksheetOrders = "Y" Then
                strSummaryStart += " LEFT OUTER JOIN PCSDBA.D_DOCUMENT_WORKSHEET_DATA WSD" & vbCrLf
                ' Worksheet rows are keyed by a label plus a number, so the join rebuilds the
                ' document number by concatenating DOCUMENT_LABEL with the number cast to VARCHAR.
                ' Label 'AB' and number 42 match document 'AB42'.
                strSummaryStart += " ON (D.DOCUMENT_NO = WSD.DOCUMENT_LABEL + CAST(WSD.DOCUMENT_NO AS VARCHAR))" & vbCrLf 'P1080
            End If
            ' ME1 and ME2 resolve the two matrix attribute entries of the item's module settings
            ' against the group's matrix code. They exist only with blnMatrixPrint, matching the
            ' columns that reference them.
            If blnMatrixPrint Then
                strSummaryStart += " LEFT OUTER JOIN DSDBA.MATRIX_ENTRIES ME1" & vbCrLf
                strSummaryStart += " ON ME1.ENTRY_CODE = MI.ENTRY_CODE_1" & vbCrLf
                strSummaryStart += " AND ME1.ATTRIBUTE_CODE = MI.ATTRIBUTE_CODE_1" & vbCrLf
                strSummaryStart += " AND ME1.MATRIX_CODE = IG.MATRIX_CODE" & vbCrLf
                strSummaryStart += " LEFT OUTER JOIN DSDBA.MATRIX_ENTRIES ME2" & vbCrLf
                strSummaryStart += " ON ME2.ENTRY_CODE = MI.ENTRY_CODE_2" & vbCrLf
                strSummaryStart += " AND ME2.ATTRIBUTE_CODE = MI.ATTRIBUTE_CODE_2" & vbCrLf
                strSummaryStart += " AND ME2.MATRIX_CODE = IG.MATRIX_CODE" & vbCrLf
            End If

            ' The document number is embedded as a literal with each single quote doubled, so a
            ' number such as O'1 becomes 'O''1' and does not end the literal early. The WHERE is
            ' appended on each pass, so both halves are restricted to the same document.
            strSummaryStart = strSummaryStart & " WHERE D.DOCUMENT_NO = '" & Replace(stpPrintStructure.document_no, "'", "''") & "'" & vbCrLf 'P1080
            ' Mapping NULL to 'Y' keeps rows whose account has no name-account match at all, while
            ' non-default address rows are dropped, so an account with several addresses does not
            ' repeat each line.
            strSummaryStart += " AND ISNULL(NA.DEFAULTADDRESS,'Y') = 'Y'" & vbCrLf

            'P - 220 start
            If intQuery = 0 Then
                If stpPrintStructure.blnUseExcel Then
                    If IsNumeric(stpPrintStructure.strItemTFforSummariseItem) Then
                        If Convert.ToInt16(stpPrintStructure.strItemTFforSummariseItem) > 0 Then
                            strSummaryStart = strSummaryStart & " AND ISNULL(I.TEXT_FIELD_" & stpPrintStructure.strItemTFforSummariseItem & ",'No') = 'No'" & vbCrLf
                        End If
                    End If
                End If
            Else
                If stpPrintStructure.blnUseExcel Then
                    If IsNumeric(stpPrintStructure.strItemTFforSummariseItem) Then
                        If Convert.ToInt16(stpPrintStructure.strItemTFforSummariseItem) > 0 Then
                            strSummaryStart = strSummaryStart & " AND ISNULL(I.TEXT_FIELD_" & stpPrintStructure.strItemTFforSummariseItem & ",'No') = 'Yes'" & vbCrLf
                            If blnSummariseItem = True Then
                                ' Columns used outside aggregates in the summarised SELECT need to
                                ' be listed here. This includes columns referenced only inside
                                ' correlated subqueries, such as D.CONTACT_ID, DII.TARGET_ITEM_ID
                                ' and the consignor ledger and account, because a grouped select
                                ' may only reference grouped columns. Adding a plain column to the
                                ' summarised select therefore also needs an entry here, or the
                                ' statement fails when run.
                                strSummaryStart += " GROUP BY D.COMPANY," & vbCrLf
                                strSummaryStart += " DI.COMPANY," & vbCrLf
                                strSummaryStart += " D.CONTACT_ID," & vbCrLf
                                If blnWithTerms Then strSummaryStart += " D.PAYMENT_TERM_CODE," & vbCrLf
                                strSummaryStart += " CTRYO.COUNTRY," & vbCrLf
                                strSummaryStart += " CTRYD.COUNTRY," & vbCrLf
                                strSummaryStart += " I.BARCODE," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_NO," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_TYPE," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_TITLE," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_DATE," & vbCrLf
                                strSummaryStart += " D.DELIVERY_DATE," & vbCrLf
                                strSummaryStart += " D.DEPARTMENT," & vbCrLf
                                strSummaryStart += " D.DIVISION," & vbCrLf

                                strSummaryStart += " D.REFERENCE," & vbCrLf
                                strSummaryStart += " D.REFERENCE_1," & vbCrLf
                                strSummaryStart += " D.REFERENCE_2," & vbCrLf
                                strSummaryStart += " D.REFERENCE_3," & vbCrLf
                                strSummaryStart += " D.REFERENCE_4," & vbCrLf
                                strSummaryStart += " D.REFERENCE_5," & vbCrLf
                                strSummaryStart += " D.REFERENCE_6," & vbCrLf

                                strSummaryStart += " D.DELIVERY_REFERENCE," & vbCrLf
                                strSummaryStart += " D.START_DATE," & vbCrLf
                                strSummaryStart += " D.END_DATE," & vbCrLf
                                strSummaryStart += " D.CONTRACT_START," & vbCrLf
                                strSummaryStart += " D.CONTRACT_END," & vbCrLf
                                strSummaryStart += " D.COMMENTS," & vbCrLf
                                strSummaryStart += " D.INTERNAL_COMMENTS," & vbCrLf
                                strSummaryStart += " D.STATUS," & vbCrLf
                                strSummaryStart += " D.INVOICE_STATUS," & vbCrLf
                                strSummaryStart += " D.POSTED_DATE," & vbCrLf
                                strSummaryStart += " D.DUE_DATE," & vbCrLf
                                strSummaryStart += " D.AUTHORISED_DATE," & vbCrLf
                                strSummaryStart += " D.CREATED_DATE," & vbCrLf
                                strSummaryStart += " D.CREATOR," & vbCrLf
                                strSummaryStart += " U.TITLE," & vbCrLf
                                strSummaryStart += " D.AUTHORISOR," & vbCrLf
                                strSummaryStart += " U2.TITLE," & vbCrLf
                                strSummaryStart += " D.LEDGER," & vbCrLf
                                strSummaryStart += " D.NOMINAL," & vbCrLf
                                strSummaryStart += " D.ACCOUNT," & vbCrLf
                                strSummaryStart += " D.ACCOUNT_TITLE," & vbCrLf
                                strSummaryStart += " NA.CONTACT," & vbCrLf
                                If dl.DreamVersion >= 305 Then
                                    strSummaryStart += " ISNULL(A.TAXCTRYCODE,'No')," & vbCrLf
                                    strSummaryStart += " ISNULL(A.TAXNUMBER,'No')," & vbCrLf
                                Else
                                    strSummaryStart += " ISNULL(NA.TAXCTRYCODE,'No')," & vbCrLf
                                    strSummaryStart += " ISNULL(NA.TAXNUMBER,'No')," & vbCrLf
                                End If
                                strSummaryStart += " NA.TELEPHONE," & vbCrLf
                                strSummaryStart += " NA.FAXNO," & vbCrLf
                                strSummaryStart += " A.COMMENTS," & vbCrLf
                                strSummaryStart += " A.REFERENCE_1," & vbCrLf
                                strSummaryStart += " A.REFERENCE_2," & vbCrLf
                                strSummaryStart += " A.REFERENCE_3," & vbCrLf
                                strSummaryStart += " A.REFERENCE_4," & vbCrLf
                                strSummaryStart += " A.REFERENCE_5," & vbCrLf
                                strSummaryStart += " A.REFERENCE_6," & vbCrLf
                                strSummaryStart += " A.REFERENCE_7," & vbCrLf
                                strSummaryStart += " A.REFERENCE_8," & vbCrLf
                                strSummaryStart += " A.URL," & vbCrLf

                                strSummaryStart += " D.HOME_NET_VALUE," & vbCrLf
                                strSummaryStart += " D.NET_RETAIL_VALUE," & vbCrLf
                                strSummaryStart += " D.TRADE_DISCOUNT," & vbCrLf
                                strSummaryStart += " D.SETTLEMENT_SEQNO," & vbCrLf
                                strSummaryStart += " D.VAT_CODE_RATE1," & vbCrLf
                                strSummaryStart += " D.VAT_CODE_RATE2," & vbCrLf
                                strSummaryStart += " D.VAT_CODE_RATE3," & vbCrLf
                                strSummaryStart += " D.VAT_TOTAL_RATE1," & vbCrLf
                                strSummaryStart += " D.VAT_TOTAL_RATE2," & vbCrLf
                                strSummaryStart += " D.VAT_TOTAL_RATE3," & vbCrLf
                                strSummaryStart += " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0)," & vbCrLf
                                strSummaryStart += " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0)," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_NET_VALUE," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_CURRENCY," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE1," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE2," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_VAT_TOTAL_RATE3," & vbCrLf
                                strSummaryStart += " C1.TITLE," & vbCrLf
                                strSummaryStart += " COALESCE(HC.SYMBOL,C1.SYMBOL)," & vbCrLf
                                strSummaryStart += " C2.TITLE," & vbCrLf
                                strSummaryStart += " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL)," & vbCrLf
                                strSummaryStart += " D.HOME_CURRENCY," & vbCrLf
                                strSummaryStart += " D.DOCUMENT_EXCH_RATE," & vbCrLf
                                strSummaryStart += " D.STOCK_LOCATION," & vbCrLf
                                strSummaryStart += " D.STOCK_SUBLOCATION," & vbCrLf
                                strSummaryStart += " D.TRANSF_FROM_LOC," & vbCrLf
                                strSummaryStart += " D.TRANSF_FROM_SUBLOC," & vbCrLf
                                strSummaryStart += " D.OBJECTS," & vbCrLf
                                strSummaryStart += " D.DELIVERY_TERMS," & vbCrLf
                                strSummaryStart += " DM.MESSAGE," & vbCrLf
                                strSummaryStart += " D.TRANSPORT," & vbCrLf
                                strSummaryStart += " TM.MESSAGE," & vbCrLf
                                strSummaryStart += " D.TRANSACTION_TYPE," & vbCrLf '1.6.3
                                strSummaryStart += " D.COUNTRY_OF_ORIGIN," & vbCrLf '1.6.3
                                strSummaryStart += " D.EU_COUNTRY," & vbCrLf
                                strSummaryStart += " D.PACKED_WITH_DOC," & vbCrLf
                                strSummaryStart += " D.REQUISITIONER," & vbCrLf
                                strSummaryStart += " D.PARENT_DOCUMENT_NO," & vbCrLf
                                strSummaryStart += " D.REPLACES_DOC_NO," & vbCrLf
                                strSummaryStart += " D.COPIES_PRINTED," & vbCrLf
                                strSummaryStart += " D.PROJECT1," & vbCrLf
                                strSummaryStart += " D.PROJECT2," & vbCrLf
                                strSummaryStart += " D.PROJECT3," & vbCrLf
                                strSummaryStart += " D.ADDRESS_NAME," & vbCrLf
                                strSummaryStart += " D.ADDRESS1," & vbCrLf
                                strSummaryStart += " D.ADDRESS2," & vbCrLf
                                strSummaryStart += " D.ADDRESS3," & vbCrLf
                                strSummaryStart += " D.COUNTY," & vbCrLf
                                strSummaryStart += " D.POST_TOWN," & vbCrLf
                                strSummaryStart += " D.POST_CODE," & vbCrLf
                                strSummaryStart += " D.COUNTRY," & vbCrLf
                                strSummaryStart += " D.DELY_ADDRESS_NAME," & vbCrLf
                                strSummaryStart += " D.DELY_ADDRESS1," & vbCrLf
                                strSummaryStart += " D.DELY_ADDRESS2," & vbCrLf
                                strSummaryStart += " D.DELY_ADDRESS3," & vbCrLf
                                strSummaryStart += " D.DELY_POST_TOWN," & vbCrLf
                                strSummaryStart += " D.DELY_COUNTY," & vbCrLf
                                strSummaryStart += " D.DELY_POST_CODE," & vbCrLf
                                strSummaryStart += " D.DELY_COUNTRY," & vbCrLf
                                strSummaryStart += " D.INV_ADDRESS_NAME," & vbCrLf
                                strSummaryStart += " D.INV_ADDRESS1," & vbCrLf
                                strSummaryStart += " D.INV_ADDRESS2," & vbCrLf
                                strSummaryStart += " D.INV_ADDRESS3," & vbCrLf
                                strSummaryStart += " D.INV_POST_TOWN," & vbCrLf
                                strSummaryStart += " D.INV_COUNTY," & vbCrLf
                                strSummaryStart += " D.INV_POST_CODE," & vbCrLf
                                strSummaryStart += " D.INV_COUNTRY," & vbCrLf
                                strSummaryStart += " A_AD.TAG_VALUE," & vbCrLf
                                strSummaryStart += " I_AD.TAG_VALUE," & vbCrLf
                                strSummaryStart += " D_AD.TAG_VALUE," & vbCrLf
                                ' Grouping by item ID, description, its short and print forms,
                                ' nominal, tax, unit and group decides what one summary row
                                ' covers. Lines of one item that differ in any of these stay in
                                ' separate summary rows.
                                strSummaryStart += " DI.ITEM_ID," & vbCrLf
                                strSummaryStart += " DI.DESCRIPTION," & vbCrLf
                                strSummaryStart += " LEFT(DI.DESCRIPTION,40)," & vbCrLf
                                strSummaryStart += " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION)," & vbCrLf
                                strSummaryStart += " DI.NOMINAL," & vbCrLf
                                strSummaryStart += " DI.TAX_CODE," & vbCrLf
                                If blnOverrideVATCodeExists Then
                                    strSummaryStart += " DI.OVERRIDE_VAT_CODE," & vbCrLf
                                End If
                                strSummaryStart += " DI.TAX_RATE," & vbCrLf
                                strSummaryStart += " DI.UOM_CODE," & vbCrLf
                                strSummaryStart += " UOM.CODE," & vbCrLf
                                strSummaryStart += " UOM.SYMBOL," & vbCrLf
                                strSummaryStart += " UOM.DESCRIPTION," & vbCrLf
                                strSummaryStart += " DT.MODULE," & vbCrLf
                                strSummaryStart += " CASE DT.MODULE" & vbCrLf
                                strSummaryStart += " WHEN 'PU' THEN I.PURCH_UOM" & vbCrLf
                                strSummaryStart += " WHEN 'SA' THEN I.SALES_UOM" & vbCrLf
                                strSummaryStart += " ELSE I.SKU_UNITS END," & vbCrLf
                                strSummaryStart += " I.EXTERNAL_ID," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_1," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_2," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_3," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_4," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_5," & vbCrLf
                                strSummaryStart += " I.TEXT_FIELD_6," & vbCrLf
                                strSummaryStart += " MI.RETAIL_PRICE," & vbCrLf
                                strSummaryStart += " IG.GROUP_ID," & vbCrLf
                                strSummaryStart += " IG.PARENT_GROUP_ID," & vbCrLf
                                strSummaryStart += " AI.ITEM_REFERENCE," & vbCrLf
                                strSummaryStart += " AI.EFFECTIVE_FROM," & vbCrLf
                                strSummaryStart += " AI.EFFECTIVE_TO," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_PURCH_DOC_NO," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_PURCH_SEQ," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_PURCH_QTY," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_SALES_DOC_NO," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_SALES_SEQ," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_SALES_QTY," & vbCrLf
                                strSummaryStart += " DII.ZERO_VALUE_REASON," & vbCrLf
                                strSummaryStart += " DII.TARGET_ITEM_ID," & vbCrLf
                                strSummaryStart += " DCD.CONFIRMATION_DATE," & vbCrLf
                                strSummaryStart += " DCD.CONSIGNOR_LEDGER," & vbCrLf
                                strSummaryStart += " DCD.CONSIGNOR_ACCOUNT," & vbCrLf
                                strSummaryStart += " DCD.CONSIGNMENT_NOTE_NO," & vbCrLf
                                ' This last entry carries no trailing comma, and only the ORDER BY
                                ' follows it, so new grouping entries belong before it.
                                strSummaryStart += " DCD.NUMBER_OF_PACKAGES" & vbCrLf
                            End If
                        End If
                    End If
                End If
            End If
            'P - 220 end
        Next

        ' The ORDER BY is appended once, after the loop, and applies to the whole UNION result.
        ' Excel sorting starts with SUMMARYSEQ. 'L' then sorts by line number and 'D' by
        ' description. 'P' sorts by the item text field numbered gcPXSS.ItemRefForPreo (NULL as
        ' 'No'), then by L3 account, group and item. Any other code sorts by item and replica
        ' sequence.
        If stpPrintStructure.blnUseExcel Then
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSummaryStart += " ORDER BY SUMMARYSEQ, LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strSummaryStart += " ORDER BY SUMMARYSEQ, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "P"
                    strSummaryStart += " ORDER BY SUMMARYSEQ, " _
                    & "ISNULL(I.TEXT_FIELD_" & clsFenbeNixCommonGlobals.gcPXSS.ItemRefForPreo.ToString() & ",'No'), " _
                    & "DI.L3_ACCOUNT, IG.GROUP_ID, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSummaryStart += " ORDER BY SUMMARYSEQ, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        ElseIf stpPrintStructure.blnUseText Then
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSummaryStart += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "X"
                    strSummaryStart += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSummaryStart += " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        Else
            ' Other output sorts 'L' by line, 'D' by description, and any other code by item ID
            ' and then replica sequence.
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSummaryStart += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strSummaryStart += " ORDER BY DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSummaryStart += " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        End If

        GetDocumentPrintQuery = strSummaryStart

        ' In test mode the finished SQL is copied to the Windows clipboard for inspection.
        ' Clipboard.SetText needs a single-threaded apartment thread, so calling this in test mode
        ' from a thread that is not STA throws.
        If dl.TestMode Then
            System.Windows.Forms.Clipboard.SetText(strSummaryStart)
        End If
    End Function

#End Region

End Class
