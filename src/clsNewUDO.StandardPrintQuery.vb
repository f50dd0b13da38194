' Builds the SQL text that fetches one document, chosen by mstrDocumentNo, with its item lines and
' many looked-up names, totals and flags for printing or export. GetStandardPrintQuery assembles
' the statement in one or two passes. The first pass emits detail rows with SUMMARYSEQ 0. When
' Excel output is on and mstrItemTFforSummariseItem names a positive item text field, a second
' pass joined by UNION emits grouped summary rows with SUMMARYSEQ 1. Class fields must be set
' before the call, since they decide which columns, joins, filters and final ORDER BY appear, and
' both SELECT lists must keep the same column count and order.
Imports FenbeNix.Common
Imports FenbeNix.Net

Partial Public Class clsNewUDO
#Region "Query Methods"

    ''' <summary>
    ''' Returns the finished statement as a string and runs nothing itself. The text is rebuilt from
    ''' scratch on each call from class fields only, so the same field values give the same text.
    ''' Every column piece ends in a comma and a line break. Each conditional block adds the same
    ''' number of columns in both passes, which keeps the two SELECT lists of the UNION aligned.
    ''' </summary>
    Private Function GetStandardPrintQuery() As String
        Dim query As String = ""
        Dim full As String = ""
        Dim i As Int16
        Dim tempInt As Int16
        ' Stays False for pass 0 and becomes True on pass 1. There it switches each item-level
        ' column to a SUM, a MIN, a constant or an empty placeholder, so the rows can be grouped
        ' per item.
        Dim blnUseReplica As Boolean = False
        ' tempInt is the last pass index: 0 gives one detail-only SELECT and 1 adds the summary
        ' SELECT. It becomes 1 only when all three checks pass. For example,
        ' mstrItemTFforSummariseItem = "3" gives 1, while "0", "" or "abc" leave it at 0.
        tempInt = 0
        If mblnUseExcel = True Then
            If IsNumeric(mstrItemTFforSummariseItem) = True Then
                If Convert.ToInt16(mstrItemTFforSummariseItem) > 0 Then
                    tempInt = 1
                End If
            End If
        End If
        ' VB reads a For loop's upper bound once, when the loop starts. The later reuse of tempInt
        ' as the contact-name counter therefore does not change the number of passes.
        For i = 0 To tempInt
            If i = 0 Then
                ' SUMMARYSEQ records which pass a row came from, 0 for detail rows and 1 for
                ' summary rows. It is the first Excel sort key, so detail rows come before summary
                ' rows.
                full = "SELECT 0 AS SUMMARYSEQ," + vbCrLf
            Else
                blnUseReplica = True
                ' Plain UNION, not UNION ALL, so a row identical in every column across the result
                ' appears only once. The summary SELECT that follows must list its columns in the
                ' same order as the detail SELECT above.
                full = full + " UNION" + vbCrLf
                full = full + " SELECT 1 AS SUMMARYSEQ," + vbCrLf
            End If
            full = full + " D.COMPANY," + vbCrLf
            full = full + " D.DOCUMENT_NO," + vbCrLf
            full = full + " D.DOCUMENT_TYPE," + vbCrLf
            full = full + " D.DOCUMENT_TITLE," + vbCrLf
            full = full + " D.DOCUMENT_DATE," + vbCrLf
            full = full + " D.DELIVERY_DATE AS DOCUMENTS_DELIVERY_DATE," + vbCrLf
            ' Department and division codes are turned from null into empty strings. Their names
            ' come from correlated lookups on the same company and stay null when no row matches.
            full = full + " ISNULL(D.DEPARTMENT,'') AS DEPARTMENT," + vbCrLf
            full = full + " (SELECT DESCRIPTION FROM DSDBA.DEPARTMENTS WHERE DEPARTMENT = D.DEPARTMENT AND COMPANY = D.COMPANY) AS DEPARTMENT_NAME," + vbCrLf
            full = full + " ISNULL(D.DIVISION,'') AS DIVISION," + vbCrLf
            full = full + " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = D.DIVISION AND COMPANY = D.COMPANY) AS DIVISION_NAME," + vbCrLf
            full = full + " D.REFERENCE," + vbCrLf
            full = full + " D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1," + vbCrLf
            full = full + " D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2," + vbCrLf
            full = full + " D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3," + vbCrLf
            full = full + " D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4," + vbCrLf
            full = full + " D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5," + vbCrLf
            full = full + " D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6," + vbCrLf
            full = full + " D.DELIVERY_REFERENCE," + vbCrLf
            full = full + " D.COLLECTION_REFERENCE," + vbCrLf
            full = full + " D.PARENT_ORDER_NO," + vbCrLf
            full = full + " D.CONTACT_DETAILS," + vbCrLf
            full = full + " D.START_DATE," + vbCrLf
            full = full + " D.END_DATE," + vbCrLf
            full = full + " D.CONTRACT_START," + vbCrLf
            full = full + " D.CONTRACT_END," + vbCrLf
            full = full + " D.COMMENTS AS DOCUMENT_COMMENTS," + vbCrLf
            full = full + " D.INTERNAL_COMMENTS," + vbCrLf
            full = full + " D.STATUS AS DOCUMENT_STATUS," + vbCrLf
            full = full + " D.INVOICE_STATUS," + vbCrLf
            full = full + " D.POSTED_DATE," + vbCrLf
            full = full + " D.DUE_DATE," + vbCrLf
            full = full + " D.AUTHORISED_DATE," + vbCrLf
            full = full + " D.CREATED_DATE," + vbCrLf
            full = full + " D.CREATOR AS CREATOR_ID," + vbCrLf
            full = full + " U.TITLE AS CREATOR_NAME," + vbCrLf
            full = full + " D.AUTHORISOR AS AUTH_ID," + vbCrLf
            full = full + " U2.TITLE AS AUTH_NAME," + vbCrLf
            full = full + " D.LEDGER," + vbCrLf
            full = full + " D.NOMINAL," + vbCrLf
            full = full + " D.ACCOUNT," + vbCrLf
            full = full + " D.ACCOUNT_TITLE," + vbCrLf
            full = full + " NA.CONTACT," + vbCrLf
            ' From DreamVersion 305 the tax country code and tax number are read from the ACCOUNTS
            ' row (A); below that they come from the name-account row (NA). A missing value prints
            ' as 'No'. The GROUP BY further down repeats the same choice, so both places must
            ' change together.
            If mdl.DreamVersion >= 305 Then
                full = full + " ISNULL(A.TAXCTRYCODE,'No') AS TAXCTRYCODE," + vbCrLf
                full = full + " ISNULL(A.TAXNUMBER,'No') AS TAXNUMBER," + vbCrLf
            Else
                full = full + " ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE," + vbCrLf
                full = full + " ISNULL(NA.TAXNUMBER,'No') AS TAXNUMBER," + vbCrLf
            End If
            full = full + " NA.TELEPHONE," + vbCrLf
            full = full + " NA.FAXNO," + vbCrLf
            full = full + " A.COMMENTS AS ACCOUNT_COMMENTS," + vbCrLf
            full = full + " A.REFERENCE_1 AS ACCOUNT_REFERENCE_1," + vbCrLf
            full = full + " A.REFERENCE_2 AS ACCOUNT_REFERENCE_2," + vbCrLf
            full = full + " A.REFERENCE_3 AS ACCOUNT_REFERENCE_3," + vbCrLf
            full = full + " A.REFERENCE_4 AS ACCOUNT_REFERENCE_4," + vbCrLf
            full = full + " A.REFERENCE_5 AS ACCOUNT_REFERENCE_5," + vbCrLf
            full = full + " A.REFERENCE_6 AS ACCOUNT_REFERENCE_6," + vbCrLf
            full = full + " A.REFERENCE_7 AS ACCOUNT_REFERENCE_7," + vbCrLf
            full = full + " A.REFERENCE_8 AS ACCOUNT_REFERENCE_8," + vbCrLf
            full = full + " A.URL AS ACCOUNT_URL," + vbCrLf
            full = full + " D.HOME_NET_VALUE," + vbCrLf
            full = full + " D.NET_RETAIL_VALUE," + vbCrLf
            full = full + " D.TRADE_DISCOUNT AS DOC_TRADE_DISCOUNT," + vbCrLf
            full = full + " D.SETTLEMENT_SEQNO," + vbCrLf
            full = full + " D.VAT_CODE_RATE1," + vbCrLf
            full = full + " D.VAT_CODE_RATE2," + vbCrLf
            full = full + " D.VAT_CODE_RATE3," + vbCrLf
            full = full + " D.VAT_TOTAL_RATE1," + vbCrLf
            full = full + " D.VAT_TOTAL_RATE2," + vbCrLf
            full = full + " D.VAT_TOTAL_RATE3," + vbCrLf
            ' Home VAT adds the three rate totals, counting nulls as 0. Home gross adds those to
            ' the header net value, which is not wrapped in ISNULL, so a null net gives a null
            ' gross. For example, net 100 with VAT1 20 and VAT2 and VAT3 null gives HOME_VAT_VALUE
            ' 20 and HOME_GROSS_VALUE 120. DOCUMENT_GROSS_VALUE works the same way on the
            ' DOCUMENT_ columns.
            full = full + " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_VAT_VALUE," + vbCrLf
            full = full + " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_GROSS_VALUE," + vbCrLf
            full = full + " D.DOCUMENT_NET_VALUE + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE1,0) + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE2,0) + ISNULL(D.DOCUMENT_VAT_TOTAL_RATE3,0) AS DOCUMENT_GROSS_VALUE," + vbCrLf
            ' These per-document totals match lines by DOCUMENT_NO only. ORIGINAL_TOTAL_NET_VALUE
            ' sums ORIGINAL_NET_PRICE without multiplying by quantity. CALC_HOME_NET_VALUE sums
            ' price times delivered quantity, so lines at 2.00 with 3 delivered and 5.00 with 4
            ' delivered give 26.00. TOTAL_MASS sums line mass with nulls counted as 0.
            full = full + " (SELECT SUM(ISNULL(ORIGINAL_NET_PRICE,0)) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS ORIGINAL_TOTAL_NET_VALUE," + vbCrLf
            full = full + " (SELECT SUM((ISNULL(PRICE,0)*ISNULL(DELIVERED_QUANTITY,0))) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS CALC_HOME_NET_VALUE," + vbCrLf
            full = full + " (SELECT SUM(ISNULL(MASS,0)) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS TOTAL_MASS," + vbCrLf
            ' The four correlated totals split line value into non-carriage and carriage parts. An
            ' item counts as carriage when CARRIAGE_ITEM is 'Y' or its ITEM_ID appears as an
            ' INTRASTAT_CODE in DELIVERY_MSGS; a null flag counts as 'N'. For lines of 10 at 5.00
            ' (normal) and 1 at 12.00 (flag 'Y'), this total is 50 and TOTAL_NET_VALUE_CARR is 12.
            ' The outer ISNULL gives 0 instead of null when no line qualifies.
            full = full + " (SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" + vbCrLf
            full = full + " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" + vbCrLf
            full = full + " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" + vbCrLf
            ' Under SQL rules, NOT IN matches nothing if the subquery returns a NULL
            ' INTRASTAT_CODE, so NULL codes are left out of the subquery.
            full = full + " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))" + vbCrLf
            full = full + " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
            full = full + " AS TOTAL_NET_VALUE_EX_CARR," + vbCrLf
            full = full + " (SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" + vbCrLf
            full = full + " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" + vbCrLf
            full = full + " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" + vbCrLf
            ' IN needs no NULL filter, because a NULL code in its list simply matches nothing. For
            ' flag values 'Y', 'N' or null, this condition and the NOT IN condition above place
            ' each joined line in exactly one of the two totals.
            full = full + " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))" + vbCrLf
            full = full + " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
            full = full + " AS TOTAL_NET_VALUE_CARR," + vbCrLf
            ' The DOCUMENT_ pair repeats the same carriage split using DOCUMENT_PRICE instead of
            ' PRICE. Both pairs must keep identical carriage conditions, or the two currencies
            ' would split the lines differently.
            full = full + " (SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" + vbCrLf
            full = full + " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" + vbCrLf
            full = full + " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" + vbCrLf
            full = full + " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))" + vbCrLf
            full = full + " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
            full = full + " AS DOCUMENT_NET_VALUE_EX_CARR," + vbCrLf
            full = full + " (SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)" + vbCrLf
            full = full + " FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI" + vbCrLf
            full = full + " ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID" + vbCrLf
            full = full + " AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))" + vbCrLf
            full = full + " WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
            full = full + " AS DOCUMENT_NET_VALUE_CARR," + vbCrLf
            full = full + " D.DOCUMENT_NET_VALUE," + vbCrLf
            full = full + " D.DOCUMENT_CURRENCY," + vbCrLf
            full = full + " D.DOCUMENT_VAT_TOTAL_RATE1," + vbCrLf
            full = full + " D.DOCUMENT_VAT_TOTAL_RATE2," + vbCrLf
            full = full + " D.DOCUMENT_VAT_TOTAL_RATE3," + vbCrLf
            full = full + " C1.TITLE AS HOME_CURRENCY_TITLE," + vbCrLf
            ' The home symbol prefers HOME_CURRENCY over M_CURRENCY. The document symbol prefers
            ' the document currency's own M_CURRENCY symbol and then falls back to the home
            ' symbols. So a document currency whose symbol is null prints HC.SYMBOL, or C1.SYMBOL
            ' when that is null too.
            full = full + " COALESCE(HC.SYMBOL,C1.SYMBOL) AS HOME_CURRENCY_SYMBOL," + vbCrLf
            full = full + " C2.TITLE AS DOCUMENT_CURRENCY_TITLE," + vbCrLf
            full = full + " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL) AS DOCUMENT_CURRENCY_SYMBOL," + vbCrLf
            full = full + " D.HOME_CURRENCY," + vbCrLf
            full = full + " D.DOCUMENT_EXCH_RATE," + vbCrLf
            full = full + " D.STOCK_LOCATION," + vbCrLf
            full = full + " D.STOCK_SUBLOCATION," + vbCrLf
            full = full + " D.TRANSF_FROM_LOC," + vbCrLf
            full = full + " D.TRANSF_FROM_SUBLOC," + vbCrLf
            full = full + " D.OBJECTS," + vbCrLf
            ' Delivery terms, transport codes and their message texts are blanked rather than left
            ' null when the document has no code or the code has no message row.
            full = full + " ISNULL(D.DELIVERY_TERMS,'') AS DELIVERY_TERMS," + vbCrLf
            full = full + " ISNULL(DM.MESSAGE,'') AS TERMS_MESSAGE," + vbCrLf
            full = full + " ISNULL(D.TRANSPORT,'') AS TRANSPORT," + vbCrLf
            full = full + " ISNULL(TM.MESSAGE,'') AS TRANSPORT_MESSAGE," + vbCrLf
            full = full + " D.TRANSACTION_TYPE," + vbCrLf
            full = full + " D.COUNTRY_OF_ORIGIN," + vbCrLf
            ' Country names come from outer joins on COUNTRIES and print as '' when the id is null
            ' or unknown.
            full = full + " ISNULL(CTRYO.COUNTRY,'') AS COUNTRY_OF_ORIGIN_NAME," + vbCrLf
            full = full + " D.EU_COUNTRY," + vbCrLf
            full = full + " ISNULL(CTRYD.COUNTRY,'') AS EU_COUNTRY_NAME," + vbCrLf
            full = full + " D.PACKED_WITH_DOC," + vbCrLf
            full = full + " D.REQUISITIONER," + vbCrLf
            full = full + " D.PARENT_DOCUMENT_NO," + vbCrLf
            full = full + " D.REPLACES_DOC_NO," + vbCrLf
            full = full + " D.COPIES_PRINTED," + vbCrLf
            full = full + " D.PROJECT1," + vbCrLf
            full = full + " D.PROJECT2," + vbCrLf
            full = full + " D.PROJECT3," + vbCrLf
            full = full + " D.ADDRESS_NAME," + vbCrLf
            full = full + " D.ADDRESS1," + vbCrLf
            full = full + " D.ADDRESS2," + vbCrLf
            full = full + " D.ADDRESS3," + vbCrLf
            full = full + " D.COUNTY," + vbCrLf
            full = full + " D.POST_TOWN," + vbCrLf
            full = full + " D.POST_CODE," + vbCrLf
            full = full + " D.COUNTRY," + vbCrLf
            full = full + " D.DELY_ADDRESS_NAME," + vbCrLf
            full = full + " D.DELY_ADDRESS1," + vbCrLf
            full = full + " D.DELY_ADDRESS2," + vbCrLf
            full = full + " D.DELY_ADDRESS3," + vbCrLf
            full = full + " D.DELY_POST_TOWN," + vbCrLf
            full = full + " D.DELY_COUNTY," + vbCrLf
            full = full + " D.DELY_POST_CODE," + vbCrLf
            full = full + " D.DELY_COUNTRY," + vbCrLf
            full = full + " D.INV_ADDRESS_NAME," + vbCrLf
            full = full + " D.INV_ADDRESS1," + vbCrLf
            full = full + " D.INV_ADDRESS2," + vbCrLf
            full = full + " D.INV_ADDRESS3," + vbCrLf
            full = full + " D.INV_POST_TOWN," + vbCrLf
            full = full + " D.INV_COUNTY," + vbCrLf
            full = full + " D.INV_POST_CODE," + vbCrLf
            full = full + " D.INV_COUNTRY," + vbCrLf
            ' Tag values come from the three address rows the document points at and are null when
            ' an address id has no row.
            full = full + " A_AD.TAG_VALUE," + vbCrLf
            full = full + " I_AD.TAG_VALUE AS INV_TAG_VALUE," + vbCrLf
            full = full + " D_AD.TAG_VALUE AS DELY_TAG_VALUE," + vbCrLf
            ' When mblnWithTerms is set, the term code and text are added. The inner lookup
            ' returns null when no term matches the code and company, and ISNULL then prints
            ' 'Standard Terms Apply'. The GROUP BY adds D.PAYMENT_TERM_CODE under the same flag.
            If mblnWithTerms = True Then
                full = full + " D.PAYMENT_TERM_CODE," + vbCrLf
                full = full + " (SELECT ISNULL((SELECT PAYMENT_TERM FROM DSDBA.PAYMENT_TERMS WHERE PAYMENT_TERM_CODE = D.PAYMENT_TERM_CODE AND COMPANY = D.COMPANY),'Standard Terms Apply')) AS PAYMENT_TERM," + vbCrLf
            End If
            If blnUseReplica = True Then
                full = full + " DI.ITEM_ID," + vbCrLf
                full = full + " 0 AS REPLICA_ITEM_SEQ," + vbCrLf
                full = full + " MIN(LINE_NO) AS LINE_NO," + vbCrLf
                full = full + " DI.DESCRIPTION," + vbCrLf
                full = full + " LEFT(DI.DESCRIPTION,40) AS SHORT_DESCRIPTION," + vbCrLf
                full = full + " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) AS PRINT_DESCRIPTION," + vbCrLf
                full = full + " 0 AS ITEM_DELIVERY_DATE," + vbCrLf
                full = full + " 0 AS COMBINED_DELIVERY_DATE," + vbCrLf
                full = full + " '' AS ITEM_COMMENTS," + vbCrLf
                full = full + " '' AS ITEM_INTERNAL_COMMENTS," + vbCrLf
                full = full + " '' AS ITEM_REFERENCE," + vbCrLf
                full = full + " '' AS ITEM_DEPARTMENT," + vbCrLf
                full = full + " '' AS ACCOUNT," + vbCrLf
                full = full + " '' AS L3_ACCOUNT," + vbCrLf
                full = full + " DI.NOMINAL AS ITEM_NOMINAL," + vbCrLf
                full = full + " '' AS ITEM_STATUS," + vbCrLf
                full = full + " '' AS ITEM_INVOICE_STATUS," + vbCrLf
                ' Under the licence-name check, both branches add the same three columns so the
                ' UNION stays aligned. Summary rows keep the customer item id but blank the two
                ' attribute columns.
                If mdl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                    full = full + " ISNULL(DI.CUSTOMER_ITEM_ID,'') AS CUSTOMER_ITEM_ID," + vbCrLf
                    full = full + " '' AS ATTRCERTAUTH," + vbCrLf
                    full = full + " '' AS ATTRSIZE," + vbCrLf
                End If
            Else
                full = full + " DI.ITEM_ID," + vbCrLf
                full = full + " DI.REPLICA_ITEM_SEQ," + vbCrLf
                full = full + " ISNULL(DI.LINE_NO,1) AS LINE_NO," + vbCrLf
                full = full + " DI.DESCRIPTION," + vbCrLf
                full = full + " LEFT(DI.DESCRIPTION,40) AS SHORT_DESCRIPTION," + vbCrLf
                full = full + " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) AS PRINT_DESCRIPTION," + vbCrLf
                full = full + " DI.DELIVERY_DATE AS ITEM_DELIVERY_DATE," + vbCrLf
                full = full + " ISNULL(DI.DELIVERY_DATE, D.DELIVERY_DATE) AS COMBINED_DELIVERY_DATE," + vbCrLf
                full = full + " DI.COMMENTS AS ITEM_COMMENTS," + vbCrLf
                full = full + " DI.INTERNAL_COMMENTS AS ITEM_INTERNAL_COMMENTS," + vbCrLf
                full = full + " DI.REFERENCE AS ITEM_REFERENCE," + vbCrLf
                full = full + " DI.DEPARTMENT AS ITEM_DEPARTMENT," + vbCrLf
                full = full + " DI.ACCOUNT," + vbCrLf
                full = full + " DI.L3_ACCOUNT," + vbCrLf
                full = full + " DI.NOMINAL AS ITEM_NOMINAL," + vbCrLf
                full = full + " DI.STATUS AS ITEM_STATUS," + vbCrLf
                full = full + " DI.INVOICE_STATUS AS ITEM_INVOICE_STATUS," + vbCrLf
                If mdl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                    full = full + " ISNULL(DI.CUSTOMER_ITEM_ID,'') AS CUSTOMER_ITEM_ID," + vbCrLf
                    ' Each attribute column reads ENTRY_CODE for this exact line (company,
                    ' document, item and replica sequence) with attribute code 'CERTN' or 'SIZE'.
                    ' It prints '' when no attribute row exists.
                    full = full + " (SELECT ISNULL((SELECT ENTRY_CODE" + vbCrLf
                    full = full + " FROM PCSDBA.D_DOCUMENT_ITEM_ATTRIBUTES" + vbCrLf
                    full = full + " WHERE COMPANY = DI.COMPANY" + vbCrLf
                    full = full + " AND DOCUMENT_NO = DI.DOCUMENT_NO" + vbCrLf
                    full = full + " AND ITEM_ID = DI.ITEM_ID" + vbCrLf
                    full = full + " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ" + vbCrLf
                    full = full + " AND ATTRIBUTE_CODE = 'CERTN'),'')) AS ATTRCERTAUTH," + vbCrLf
                    full = full + " (SELECT ISNULL((SELECT ENTRY_CODE" + vbCrLf
                    full = full + " FROM PCSDBA.D_DOCUMENT_ITEM_ATTRIBUTES" + vbCrLf
                    full = full + " WHERE COMPANY = DI.COMPANY" + vbCrLf
                    full = full + " AND DOCUMENT_NO = DI.DOCUMENT_NO" + vbCrLf
                    full = full + " AND ITEM_ID = DI.ITEM_ID" + vbCrLf
                    full = full + " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ" + vbCrLf
                    full = full + " AND ATTRIBUTE_CODE = 'SIZE'),'')) AS ATTRSIZE," + vbCrLf
                End If
            End If
            ' QUANTITY and DOCUMENT_QTY swap roles on mblnUseQuantityAndPriceAsEntered. Take 24
            ' entered with a CONV_FACTOR of 12: when the flag is set, QUANTITY is 288 and
            ' DOCUMENT_QTY 24; when clear, QUANTITY is 24 and DOCUMENT_QTY 2. The summary branch
            ' sums these expressions per group. A line with no matching unit of measure gets
            ' nulls, because UOM is an outer join.
            If blnUseReplica = True Then
                If mblnUseQuantityAndPriceAsEntered = True Then
                    full = full + " SUM(DI.QUANTITY * UOM.CONV_FACTOR) AS QUANTITY," + vbCrLf
                    full = full + " SUM(DI.QUANTITY) AS DOCUMENT_QTY," + vbCrLf
                Else
                    full = full + " SUM(DI.QUANTITY) AS QUANTITY," + vbCrLf
                    full = full + " SUM(DI.QUANTITY / UOM.CONV_FACTOR) AS DOCUMENT_QTY," + vbCrLf
                End If
                full = full + " SUM(ISNULL(DI.DELIVERED_QUANTITY,0)) AS DELIVERED_QTY," + vbCrLf
                full = full + " SUM(ISNULL(DI.OUTSTANDING_QTY,0)) AS OUTSTANDING_QTY," + vbCrLf
                ' MANUFACTURED_QTY is quantity less outstanding quantity, with null outstanding
                ' counted as 0, so 10 ordered with 3 outstanding gives 7. Summary rows print 0 for
                ' PARENT_UNDELIVERED instead of running the parent lookup.
                full = full + " SUM(DI.QUANTITY) - SUM(ISNULL(DI.OUTSTANDING_QTY,0)) AS MANUFACTURED_QTY," + vbCrLf
                full = full + " SUM(ISNULL(DI.STOCKTAKE_QUANTITY,0)) AS STOCKTAKE_QTY," + vbCrLf
                full = full + " 0 AS PARENT_UNDELIVERED," + vbCrLf
            Else
                If mblnUseQuantityAndPriceAsEntered = True Then
                    full = full + " DI.QUANTITY * UOM.CONV_FACTOR AS QUANTITY," + vbCrLf
                    full = full + " DI.QUANTITY AS DOCUMENT_QTY," + vbCrLf
                Else
                    full = full + " DI.QUANTITY," + vbCrLf
                    full = full + " DI.QUANTITY / UOM.CONV_FACTOR AS DOCUMENT_QTY," + vbCrLf
                End If
                full = full + " ISNULL(DI.DELIVERED_QUANTITY,0) AS DELIVERED_QTY," + vbCrLf
                full = full + " ISNULL(DI.OUTSTANDING_QTY,0) AS OUTSTANDING_QTY," + vbCrLf
                full = full + " DI.QUANTITY - ISNULL(DI.OUTSTANDING_QTY,0) AS MANUFACTURED_QTY," + vbCrLf
                full = full + " ISNULL(DI.STOCKTAKE_QUANTITY,0) AS STOCKTAKE_QTY," + vbCrLf
                ' PARENT_UNDELIVERED looks up the parent document of this line's document and
                ' returns quantity minus delivered quantity from the parent's item rows. As a
                ' scalar subquery it yields a single value per line, or null when nothing matches.
                full = full + " (SELECT QUANTITY - ISNULL(DELIVERED_QUANTITY,0)" + vbCrLf
                full = full + " FROM DSDBA.DOCUMENT_ITEMS" + vbCrLf
                full = full + " WHERE DOCUMENT_NO = (SELECT PARENT_DOCUMENT_NO" + vbCrLf
                full = full + " FROM DSDBA.DOCUMENTS" + vbCrLf
                full = full + " WHERE DOCUMENT_NO = DI.DOCUMENT_NO" + vbCrLf
                full = full + " AND ITEM_ID = DI.ITEM_ID" + vbCrLf
                full = full + " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ)) AS PARENT_UNDELIVERED," + vbCrLf
            End If
            ' Summary prices are 0, since one price cannot stand for several lines. The group
            ' discount is rebuilt as (pre-discount value minus net value) divided by pre-discount
            ' value, times 100; for example, sums of 200 and 180 give 10. The CASE returns 0 when
            ' the pre-discount sum is 0, avoiding division by zero. The bare 0 fills the unnamed
            ' column of the detail branch.
            If blnUseReplica = True Then
                full = full + " 0 AS DOCUMENT_PRICE," + vbCrLf
                full = full + " 0 AS ITEM_PRICE," + vbCrLf
                full = full + " 0 AS ORIGINAL_ITEM_PRICE," + vbCrLf
                full = full + " 0," + vbCrLf
                full = full + " (CASE SUM(DI.PRICE * DI.QUANTITY) WHEN 0 THEN 0 ELSE ((SUM(DI.PRICE * DI.QUANTITY) - SUM(DI.HOME_NET_VALUE))/SUM(DI.PRICE * DI.QUANTITY))* 100 END) AS TRADE_DISCOUNT," + vbCrLf
                full = full + " NULL AS TRADE_COMMISSION," + vbCrLf
                full = full + " 0 AS NET_RETAIL_PRICE," + vbCrLf
                full = full + " SUM(DI.HOME_NET_VALUE) AS ITEM_HOME_NET_VALUE," + vbCrLf
                full = full + " SUM(DI.DOCUMENT_NET_VALUE) AS ITEM_DOCUMENT_NET_VALUE," + vbCrLf
                full = full + " SUM(DI.PRICE * DI.QUANTITY) AS ITEM_HOME_PREDISC_VALUE," + vbCrLf
                full = full + " SUM(DI.DOCUMENT_PRICE * DI.QUANTITY) AS ITEM_DOCUMENT_PREDISC_VALUE," + vbCrLf
            Else
                full = full + " DI.DOCUMENT_PRICE," + vbCrLf
                full = full + " DI.PRICE AS ITEM_PRICE," + vbCrLf
                full = full + " DI.ORIGINAL_NET_PRICE AS ORIGINAL_ITEM_PRICE," + vbCrLf
                ' Unnamed column: the document price grossed back up before trade discount,
                ' computed as price / (100 - discount) * 100. A price of 90 with a 10 per cent
                ' discount gives 100, and TRADE_COMMISSION below then gives 90. A 100 per cent
                ' discount makes NULLIF return null, so the result is null rather than a division
                ' error.
                full = full + " DI.DOCUMENT_PRICE/NULLIF(100-ISNULL(DI.TRADE_DISCOUNT,0),0)*100," + vbCrLf
                full = full + " ISNULL(DI.TRADE_DISCOUNT,0) AS TRADE_DISCOUNT," + vbCrLf
                full = full + " (100 - ISNULL(DI.TRADE_DISCOUNT,0)) AS TRADE_COMMISSION," + vbCrLf
                full = full + " DI.NET_RETAIL_PRICE," + vbCrLf
                full = full + " DI.HOME_NET_VALUE AS ITEM_HOME_NET_VALUE," + vbCrLf
                full = full + " DI.DOCUMENT_NET_VALUE AS ITEM_DOCUMENT_NET_VALUE," + vbCrLf
                full = full + " DI.PRICE * DI.QUANTITY AS ITEM_HOME_PREDISC_VALUE," + vbCrLf
                full = full + " DI.DOCUMENT_PRICE * DI.QUANTITY AS ITEM_DOCUMENT_PREDISC_VALUE," + vbCrLf
            End If
            ' With mblnItemVATOR, a non-empty override VAT code replaces the line's tax code. So
            ' TAX_CODE 'S' with override 'Z' prints 'Z', and an empty or null override prints 'S'.
            ' In the summary pass, both codes are grouped under the same flag, so lines with
            ' different codes stay in separate summary rows.
            If mblnItemVATOR Then
                full = full + " CASE WHEN ISNULL(DI.OVERRIDE_VAT_CODE,'') <> '' THEN DI.OVERRIDE_VAT_CODE ELSE DI.TAX_CODE END AS ITEM_TAX_CODE," + vbCrLf
            Else
                full = full + " DI.TAX_CODE AS ITEM_TAX_CODE," + vbCrLf
            End If
            ' TAX_RATE is not aggregated in either pass; in the summary pass it is a GROUP BY key.
            ' One item sold at two rates therefore gives two summary rows.
            full = full + " DI.TAX_RATE AS ITEM_TAX_RATE," + vbCrLf
            If blnUseReplica = True Then
                full = full + " SUM(DI.VAT_VALUE) AS ITEM_VAT_VALUE," + vbCrLf
                full = full + " SUM(DI.DOCUMENT_VAT_VALUE) AS DOCUMENT_VAT_VALUE," + vbCrLf
            Else
                full = full + " DI.VAT_VALUE AS ITEM_VAT_VALUE," + vbCrLf
                full = full + " DI.DOCUMENT_VAT_VALUE," + vbCrLf
            End If
            full = full + " DI.UOM_CODE AS DOC_ITEM_UOM_CODE," + vbCrLf
            full = full + " UOM.CODE AS UOM_CODE," + vbCrLf
            full = full + " UOM.SYMBOL AS UOM_SYMBOL," + vbCrLf
            full = full + " UOM.DESCRIPTION AS UOM_DESCRIPTION," + vbCrLf
            full = full + " DT.MODULE," + vbCrLf
            ' Unnamed column: the item's unit chosen by the document type's module. It is the
            ' purchase unit for 'PU', the sales unit for 'SA', and stock-keeping units otherwise.
            ' The GROUP BY repeats this exact CASE text, so any change here must be copied there.
            full = full + " CASE DT.MODULE" + vbCrLf
            full = full + " WHEN 'PU' THEN I.PURCH_UOM" + vbCrLf
            full = full + " WHEN 'SA' THEN I.SALES_UOM" + vbCrLf
            full = full + " ELSE I.SKU_UNITS END," + vbCrLf
            ' Summary rows blank the per-line location, spec, origin, commodity and requisition
            ' fields, but MASS is summed across the grouped lines.
            If blnUseReplica = True Then
                full = full + " '' AS STOCK_SUBLOCATION," + vbCrLf
                full = full + " '' AS TRANSF_FROM_SUBLOC," + vbCrLf
                full = full + " '' AS ITEM_LOCATION," + vbCrLf
                full = full + " '' AS TF_ITEM_LOCATION," + vbCrLf
                full = full + " '' AS OBJECTS," + vbCrLf
                full = full + " '' AS SPEC_ID," + vbCrLf
                full = full + " SUM(DI.MASS) AS MASS," + vbCrLf
                full = full + " '' AS ITEM_COUNTRY_OF_ORIGIN," + vbCrLf
                full = full + " '' AS COMMODITY_CODE," + vbCrLf
                full = full + " '' AS REQUISITIONER," + vbCrLf
                full = full + " '' AS REQUIRED_BY," + vbCrLf
                full = full + " '' AS PARENT_DOCUMENT_NO," + vbCrLf
            Else
                full = full + " DI.STOCK_SUBLOCATION," + vbCrLf
                full = full + " DI.TRANSF_FROM_SUBLOC," + vbCrLf
                ' Both descriptions come from STOCK_LOCATIONS in the document's company: one for
                ' the line's sublocation and one for its transfer-from sublocation. Each is null
                ' when no row matches.
                full = full + " (SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS" + vbCrLf
                full = full + " WHERE COMPANY = D.COMPANY " + vbCrLf
                full = full + " AND STOCK_LOCATION = DI.STOCK_SUBLOCATION) AS ITEM_LOCATION," + vbCrLf
                full = full + " (SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS" + vbCrLf
                full = full + " WHERE COMPANY = D.COMPANY " + vbCrLf
                full = full + " AND STOCK_LOCATION = DI.TRANSF_FROM_SUBLOC) AS TF_ITEM_LOCATION," + vbCrLf
                full = full + " DI.OBJECTS," + vbCrLf
                full = full + " DI.SPEC_ID," + vbCrLf
                full = full + " DI.MASS," + vbCrLf
                ' Country of origin falls back from the line to the document header, and commodity
                ' code falls back from the line to the item master.
                full = full + " ISNULL(DI.COUNTRY_OF_ORIGIN,D.COUNTRY_OF_ORIGIN) AS ITEM_COUNTRY_OF_ORIGIN," + vbCrLf
                full = full + " ISNULL(DI.COMMODITY_CODE,I.COMMODITY_CODE) AS COMMODITY_CODE," + vbCrLf
                full = full + " DI.REQUISITIONER," + vbCrLf
                full = full + " DI.REQUIRED_BY," + vbCrLf
                full = full + " DI.PARENT_DOCUMENT_NO," + vbCrLf
            End If
            ' Summary rows print batch 0 and 'N'. Detail rows print the line's batch number, and
            ' MULTIPLE_BATCHES is 'Y' when at least one doc_item_batches row exists for the line.
            If blnUseReplica = True Then
                full = full + " 0 AS BATCH_NO," + vbCrLf
                full = full + " 'N' AS MULTIPLE_BATCHES," + vbCrLf
            Else
                full = full + " DI.BATCH_NO," + vbCrLf
                full = full + " CASE WHEN EXISTS(SELECT 'X'" + vbCrLf
                ' Only a negative DreamVersion adds the pk_doc_item_batches index hint. Versions 0
                ' to 303 and 304 upward produce the same FROM clause.
                If mdl.DreamVersion >= 304 Then
                    full = full + " FROM dsdba.doc_item_batches dib" + vbCrLf
                Else
                    If mdl.DreamVersion >= 0 Then
                        full = full + " FROM dsdba.doc_item_batches dib" + vbCrLf
                    Else
                        full = full + " FROM dsdba.doc_item_batches dib (index = pk_doc_item_batches)" + vbCrLf
                    End If
                End If
                ' The EXISTS check matches batch rows on the document's company and number and on
                ' the line's item and replica sequence.
                full = full + " WHERE(dib.company = d.company)" + vbCrLf
                full = full + " AND dib.document_no = d.document_no" + vbCrLf
                full = full + " AND dib.item_id = di.item_id" + vbCrLf
                full = full + " AND dib.replica_item_seq = di.replica_item_seq" + vbCrLf
                full = full + " ) THEN 'Y' ELSE 'N' END AS MULTIPLE_BATCHES," + vbCrLf
            End If
            ' Null item text fields print as 'No', the same default the summarise filters at the
            ' end of each pass compare against.
            full = full + " I.EXTERNAL_ID," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5," + vbCrLf
            full = full + " ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6," + vbCrLf
            full = full + " MI.RETAIL_PRICE," + vbCrLf
            full = full + " IG.GROUP_ID," + vbCrLf
            full = full + " IG.PARENT_GROUP_ID," + vbCrLf
            full = full + " AI.ITEM_REFERENCE AS ACCOUNT_ITEM_REFERENCE," + vbCrLf
            full = full + " AI.EFFECTIVE_FROM," + vbCrLf
            full = full + " AI.EFFECTIVE_TO," + vbCrLf
            full = full + " DII.TARGET_ITEM_PURCH_DOC_NO," + vbCrLf
            full = full + " DII.TARGET_ITEM_PURCH_SEQ," + vbCrLf
            full = full + " DII.TARGET_ITEM_PURCH_QTY," + vbCrLf
            full = full + " DII.TARGET_ITEM_SALES_DOC_NO," + vbCrLf
            full = full + " DII.TARGET_ITEM_SALES_SEQ," + vbCrLf
            full = full + " DII.TARGET_ITEM_SALES_QTY," + vbCrLf
            full = full + " DII.ZERO_VALUE_REASON," + vbCrLf
            ' Supplying date, ledger, account and title come from the purchase document named on
            ' the line's instruction row. DELY_ITEM_TF1 to TF6 come from the instruction's target
            ' item in the document's company. All are null when the line has no instruction row.
            full = full + " (SELECT DELIVERY_DATE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS TARGET_ITEM_DELY_DATE," + vbCrLf
            full = full + " (SELECT LEDGER FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_LEDGER," + vbCrLf
            full = full + " (SELECT ACCOUNT FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACCOUNT," + vbCrLf
            full = full + " (SELECT ACCOUNT_TITLE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACC_TITLE," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_1 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF1," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_2 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF2," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_3 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF3," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_4 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF4," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_5 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF5," + vbCrLf
            full = full + " (SELECT TEXT_FIELD_6 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF6," + vbCrLf
            full = full + " DCD.CONFIRMATION_DATE," + vbCrLf
            ' A non-empty mstrSeafoodCurrency is appended to the table name, so a value of X reads
            ' SQSDBA.M_NAMEACCOUNT_X. The NA join below makes the same choice, so consignor names
            ' and account contacts come from the same table.
            If mstrSeafoodCurrency <> "" Then
                full = full + " (SELECT ADDRESSNAME FROM SQSDBA.M_NAMEACCOUNT_" + mstrSeafoodCurrency + vbCrLf
            Else
                full = full + " (SELECT ADDRESSNAME FROM SQSDBA.M_NAMEACCOUNT" + vbCrLf
            End If
            full = full + " WHERE(LEDGER = DCD.CONSIGNOR_LEDGER)" + vbCrLf
            full = full + " AND ACCOUNT = DCD.CONSIGNOR_ACCOUNT) AS CONSIGNOR_NAME," + vbCrLf
            full = full + " DCD.CONSIGNMENT_NOTE_NO," + vbCrLf
            full = full + " DCD.NUMBER_OF_PACKAGES AS CONSIGNMENT_PACKAGES," + vbCrLf
            ' Summary rows carry fixed whole-event placeholder text instead of per-line event,
            ' performance and package lookups.
            If blnUseReplica = True Then
                full = full + " 'Whole Event' AS EVENT," + vbCrLf
                full = full + " 'All Performances' AS PERFORMANCE," + vbCrLf
                full = full + " 'All Performances' AS CORPORATE_EVENT_PERFORMANCE," + vbCrLf
                full = full + " '01 January 1900' AS CORPORATE_EVENT_PERFORMANCE_DATE," + vbCrLf
                full = full + " '' AS CORPORATE_EVENT_PACKAGE_NAME," + vbCrLf
            Else
                ' With the table suffix set, the event columns are blank in the detail pass too.
                ' Without it, EVENT and PERFORMANCE are M_ACCOUNT titles for the line's ACCOUNT
                ' and L3_ACCOUNT.
                If mstrSeafoodCurrency <> "" Then
                    full = full + " '' AS EVENT," + vbCrLf
                    full = full + " '' AS PERFORMANCE," + vbCrLf
                    full = full + " '' AS CORPORATE_EVENT_PERFORMANCE," + vbCrLf
                    full = full + " '' AS CORPORATE_EVENT_PERFORMANCE_DATE," + vbCrLf
                    full = full + " '' AS CORPORATE_EVENT_PACKAGE_NAME," + vbCrLf
                Else
                    full = full + " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'EVENT' AND ACCOUNT = DI.ACCOUNT) AS EVENT," + vbCrLf
                    full = full + " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DI.L3_ACCOUNT) AS PERFORMANCE," + vbCrLf
                    ' When settlement or corporate package invoices are in use, the performance
                    ' title and date come from V_PERF_DATE if DreamIsPSF is set. Otherwise the
                    ' M_ACCOUNT title is passed through dbo.CleanDatesFromString and the date
                    ' comes from E_PERFORMANCE.DATE1. When neither invoice type is in use, only
                    ' the title is read and the date is blank.
                    If mstrUseSettlementInvoices = "Y" Or mstrUseCorporatePackageInvoices = "Y" Then
                        If FenbeNix.Common.clsFenbeNixCommonGlobals.gcSS.DreamIsPSF = True Then
                            full = full + " (SELECT PERF_TITLE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE," + vbCrLf
                        Else
                            full = full + " (SELECT dbo.CleanDatesFromString((SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE),' ')) AS CORPORATE_EVENT_PERFORMANCE," + vbCrLf
                        End If
                        If FenbeNix.Common.clsFenbeNixCommonGlobals.gcSS.DreamIsPSF = True Then
                            full = full + " (SELECT PERF_DATE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE_DATE," + vbCrLf
                        Else
                            full = full + " (SELECT DATE1 FROM SQSDBA.E_PERFORMANCE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE_DATE," + vbCrLf
                        End If
                    Else
                        full = full + " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE," + vbCrLf
                        full = full + " '' AS CORPORATE_EVENT_PERFORMANCE_DATE," + vbCrLf
                    End If
                    ' Package name and performance lookups key on the line's DIPD row, so lines
                    ' without package details get nulls.
                    full = full + " (SELECT PACKAGE_NAME FROM PCSDBA.M_CORPORATE_PACKAGES WHERE PACKAGE_ID = DIPD.PACKAGE_ID) AS CORPORATE_EVENT_PACKAGE_NAME," + vbCrLf
                End If
            End If
            ' Worksheet columns exist only when mstrUseWorksheetOrders is 'Y', and both passes
            ' then add the same 24 columns. Each bit column prints 'Y' for any non-zero value and
            ' 'N' for 0 or null.
            If mstrUseWorksheetOrders = "Y" Then
                If blnUseReplica = True Then
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_1," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_2," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_3," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_4," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_5," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_6," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_7," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_8," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_9," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_10," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_11," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_12," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_13," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_14," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_15," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_TEXT_16," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_1," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_2," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_3," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_4," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_5," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_6," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_7," + vbCrLf
                    full = full + " '' AS PRODUCT_DETAILS_BIT_8," + vbCrLf
                Else
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_1," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_2," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_3," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_4," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_5," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_6," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_7," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_8," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_9," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_10," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_11," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_12," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_13," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_14," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_15," + vbCrLf
                    full = full + " WSD.PRODUCT_DETAILS_TEXT_16," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_1,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_1," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_2,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_2," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_3,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_3," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_4,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_4," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_5,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_5," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_6,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_6," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_7,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_7," + vbCrLf
                    full = full + " CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_8,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_8," + vbCrLf
                End If
            End If
            ' ISSUE_ITEM_QTY is present in every case, so both SELECT lists match. It holds the
            ' finishing issue quantity on detail rows when finishing orders are on, NULL on
            ' summary rows, and '' when finishing orders are off.
            If mstrUseFinishingOrders = "Y" AndAlso blnUseReplica = False Then
                full = full + " (SELECT ISSUE_QUANTITY" + vbCrLf
                full = full + " FROM PCSDBA.D_DOCUMENT_ITEM_FINISHING" + vbCrLf
                full = full + " WHERE DOCUMENT_NO = DI.DOCUMENT_NO" + vbCrLf
                full = full + " AND ITEM_ID = DI.ITEM_ID" + vbCrLf
                full = full + " AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ) AS ISSUE_ITEM_QTY," + vbCrLf
            ElseIf mstrUseFinishingOrders = "Y" Then
                full = full + " NULL AS ISSUE_ITEM_QTY," + vbCrLf
            Else
                full = full + " '' AS ISSUE_ITEM_QTY," + vbCrLf
            End If
            ' DEFAULT_SUBLOCATION takes the description of the item's first sublocation in the
            ' line's company, ordered by ascending parent_location. TOP 1 keeps it to one value,
            ' and it is null when the item has no sublocation. These pieces carry no line breaks,
            ' but each starts with a space or bracket, so tokens stay separate.
            full = full + " I.BARCODE,"
            full = full + "( select top 1 ss_SL.[DESCRIPTION]"
            full = full + "    from DSDBA.stocklocation_item ss_SLI"
            full = full + "    JOIN DSDBA.stock_locations ss_SL on ss_SL.company = ss_SLI.company and ss_SL.stock_location = ss_SLI.sublocation"
            full = full + "   where ss_SLI.item_id = DI.ITEM_ID"
            full = full + "     and ss_SLI.company = DI.COMPANY"
            full = full + "    order by ss_SL.parent_location asc"
            full = full + ") as [DEFAULT_SUBLOCATION],"
            ' The document's own contact name, or '' when CONTACT_ID is null or has no contact
            ' row.
            full = full + " (SELECT ISNULL((SELECT CONTACT_NAME" + vbCrLf
            full = full + " FROM PCSDBA.M_CONTACTS" + vbCrLf
            full = full + " WHERE CONTACT_ID = D.CONTACT_ID),'')) AS CONTACT_NAME_DOC," + vbCrLf
            ' Adds CONTACT_NAME_DR1 to DR6, one for each document reference field. The text that
            ' ssNumbers.ssConvertToInteger returns for the FLOOR expression becomes the CONTACT_ID
            ' comparison. The outer ISNULL prints '' when no contact matches.
            For tempInt = 1 To 6
                full = full + " (SELECT ISNULL((SELECT CONTACT_NAME" + vbCrLf
                full = full + " FROM PCSDBA.M_CONTACTS" + vbCrLf
                full = full + " WHERE CONTACT_ID = " + vbCrLf
                full = full + CStr(ssNumbers.ssConvertToInteger("FLOOR(D.REFERENCE_" + tempInt.ToString + ")", 32)) + "),''))"
                full = full + " AS CONTACT_NAME_DR" + tempInt.ToString + "," + vbCrLf
            Next tempInt
            ' Adds CONTACT_NAME_AR1 to AR8 in the same way. Each reads one of the eight reference
            ' fields of the ACCOUNTS row found by the document's ledger and account.
            For tempInt = 1 To 8
                full = full + " (SELECT ISNULL((SELECT CONTACT_NAME" + vbCrLf
                full = full + " FROM PCSDBA.M_CONTACTS" + vbCrLf
                full = full + " WHERE CONTACT_ID = " + vbCrLf
                full = full + " (SELECT " + CStr(ssNumbers.ssConvertToInteger("FLOOR(REFERENCE_" + tempInt.ToString + ")", 32))
                full = full + " FROM DSDBA.ACCOUNTS" + vbCrLf
                full = full + " WHERE LEDGER = D.LEDGER AND ACCOUNT = D.ACCOUNT)),'')) AS CONTACT_NAME_AR" + tempInt.ToString + "," + vbCrLf
            Next tempInt

            ' A fixed last column with no trailing comma, so every column piece before it can end
            ' in a comma whatever flags are set.
            full = full + " 'Something' AS DummyQueryEndField" + vbCrLf
            ' The parentheses group the document, its type, its items and the joins hung on them,
            ' closing after the currency joins. Every later join is an outer join, so a missing
            ' lookup row leaves nulls instead of dropping the line.
            full = full + " FROM (DSDBA.DOCUMENTS AS D" + vbCrLf
            full = full + " JOIN DSDBA.DOC_TYPES AS DT ON (DT.DOCUMENT_TYPE = D.DOCUMENT_TYPE)" + vbCrLf
            ' With worksheet orders, the item joins are outer joins, so a document with no item
            ' lines still returns one row with null item columns. Otherwise such a document
            ' returns no rows at all.
            If mstrUseWorksheetOrders = "Y" Then
                full = full + " LEFT OUTER JOIN DSDBA.DOCUMENT_ITEMS AS DI ON (DI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
                full = full + " LEFT OUTER JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" + vbCrLf
            Else
                full = full + " JOIN DSDBA.DOCUMENT_ITEMS AS DI ON (DI.DOCUMENT_NO = D.DOCUMENT_NO)" + vbCrLf
                full = full + " JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" + vbCrLf
            End If
            ' Module item data is matched on the document type's module. Item groups are reached
            ' only through that row, so they are null whenever MI is.
            full = full + " LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = DI.ITEM_ID AND MI.COMPANY = DI.COMPANY AND MI.MODULE = DT.MODULE)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)" + vbCrLf
            ' Terms and transport message texts are looked up by code alone.
            full = full + " LEFT OUTER JOIN DSDBA.DELIVERY_MSGS DM ON D.DELIVERY_TERMS = DM.MESSAGE_CODE" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.TRANSPORT_MSGS TM ON D.TRANSPORT = TM.MESSAGE_CODE" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.HOME_CURRENCY AS HC ON (HC.CURRENCY = D.HOME_CURRENCY)" + vbCrLf
            ' C1 and C2 read the same currency table for the home and document currencies. HC is a
            ' separate home-currency table used first for symbols.
            full = full + " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C1 ON (C1.CURRENCY = D.HOME_CURRENCY)" + vbCrLf
            full = full + " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C2 ON (C2.CURRENCY = D.DOCUMENT_CURRENCY))" + vbCrLf
            If mstrSeafoodCurrency <> "" Then
                full = full + " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT_" + mstrSeafoodCurrency + " AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" + vbCrLf
            Else
                full = full + " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" + vbCrLf
            End If
            ' U and U2 give the creator's and authoriser's titles. Null user ids leave the names
            ' null.
            full = full + " LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATOR)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.USERS AS U2 ON (U2.USERID = D.AUTHORISOR)" + vbCrLf
            ' Joined by unit code alone. CONV_FACTOR from this row drives the quantity conversions
            ' above.
            full = full + " LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE AS UOM ON (UOM.UOM_CODE = DI.UOM_CODE)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYO ON (CTRYO.COUNTRY_ID = D.COUNTRY_OF_ORIGIN)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYD ON (CTRYD.COUNTRY_ID = D.EU_COUNTRY)" + vbCrLf
            ' Picks, among account item rows for the same company, ledger, account and item whose
            ' range covers the document date, the one with the latest EFFECTIVE_FROM. An open
            ' EFFECTIVE_TO counts as 400 years after the document date. If two ranges cover the
            ' date, the later-starting one wins; if none does, the AI columns are null.
            full = full + " LEFT OUTER JOIN DSDBA.ACCOUNT_ITEMS AS AI ON (" + vbCrLf
            full = full + " AI.COMPANY = D.COMPANY AND" + vbCrLf
            full = full + " AI.LEDGER = D.LEDGER AND" + vbCrLf
            full = full + " AI.ACCOUNT = D.ACCOUNT AND" + vbCrLf
            full = full + " AI.ITEM_ID = DI.ITEM_ID AND" + vbCrLf
            full = full + " AI.EFFECTIVE_FROM = (" + vbCrLf
            full = full + " SELECT MAX(AI2.EFFECTIVE_FROM)" + vbCrLf
            full = full + " FROM DSDBA.ACCOUNT_ITEMS AI2" + vbCrLf
            full = full + " WHERE AI2.LEDGER = AI.LEDGER" + vbCrLf
            full = full + " AND AI2.ACCOUNT = AI.ACCOUNT" + vbCrLf
            full = full + " AND AI2.ITEM_ID = AI.ITEM_ID" + vbCrLf
            full = full + " AND AI2.COMPANY = AI.COMPANY" + vbCrLf
            full = full + " AND D.DOCUMENT_DATE BETWEEN AI2.EFFECTIVE_FROM AND ISNULL(AI2.EFFECTIVE_TO, DATEADD(YEAR,400,D.DOCUMENT_DATE))" + vbCrLf
            full = full + " )" + vbCrLf
            full = full + " )" + vbCrLf
            ' Each of the three address joins supplies only a TAG_VALUE, for the main, invoice and
            ' delivery address ids.
            full = full + " LEFT OUTER JOIN DSDBA.ADDRESSES AS A_AD ON (A_AD.ADDRESS_ID = D.ADDRESS_ID)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.ADDRESSES AS I_AD ON (I_AD.ADDRESS_ID = D.INV_ADDRESS_ID)" + vbCrLf
            full = full + " LEFT OUTER JOIN DSDBA.ADDRESSES AS D_AD ON (D_AD.ADDRESS_ID = D.DELY_ADDRESS_ID)" + vbCrLf
            ' Instruction and package-detail rows are matched per line, by document, item and
            ' replica sequence. Consignment details are matched once per document by company and
            ' number.
            full = full + " LEFT OUTER JOIN PCSDBA.DOCUMENT_ITEM_INSTRUCTIONS DII" + vbCrLf
            full = full + " ON (DI.DOCUMENT_NO = DII.DOCUMENT_NO" + vbCrLf
            full = full + " AND DI.ITEM_ID = DII.ITEM_ID" + vbCrLf
            full = full + " AND DI.REPLICA_ITEM_SEQ = DII.REPLICA_ITEM_SEQ)" + vbCrLf
            full = full + " LEFT OUTER JOIN PCSDBA.DOCUMENT_CONSIGNMENT_DETAILS DCD" + vbCrLf
            full = full + " ON (D.COMPANY = DCD.COMPANY" + vbCrLf
            full = full + " AND D.DOCUMENT_NO = DCD.DOCUMENT_NO)" + vbCrLf
            full = full + " LEFT OUTER JOIN PCSDBA.D_DOCUMENT_ITEM_PACKAGE_DETAILS DIPD" + vbCrLf
            full = full + " ON (DI.DOCUMENT_NO = DIPD.DOCUMENT_NO" + vbCrLf
            full = full + " AND DI.ITEM_ID = DIPD.ITEM_ID" + vbCrLf
            full = full + " AND DI.REPLICA_ITEM_SEQ = DIPD.REPLICA_ITEM_SEQ)" + vbCrLf
            ' A worksheet row matches when the document number equals its DOCUMENT_LABEL followed
            ' by its numeric DOCUMENT_NO, so label WS with number 123 matches document WS123.
            If mstrUseWorksheetOrders = "Y" Then
                full = full + " LEFT OUTER JOIN PCSDBA.D_DOCUMENT_WORKSHEET_DATA WSD" + vbCrLf
                full = full + " ON (D.DOCUMENT_NO = WSD.DOCUMENT_LABEL + CAST(WSD.DOCUMENT_NO AS VARCHAR))" + vbCrLf
            End If
            ' The document number is embedded as a literal with each single quote doubled, so AB'1
            ' becomes 'AB''1'.
            full = full + " WHERE D.DOCUMENT_NO = " + "'" + Replace(mstrDocumentNo, "'", "''") + "'" + vbCrLf
            ' Keeps only the default name-account address. A document with no NA row still passes,
            ' because the null is read as 'Y'.
            full = full + " AND ISNULL(NA.DEFAULTADDRESS,'Y') = 'Y'" + vbCrLf
            ' Pass 0 filter: with summarising on, detail rows are only items whose chosen text
            ' field is 'No' or null. With it off, no filter is added and every line is a detail
            ' row.
            If i = 0 Then
                If mblnUseExcel = True Then
                    If IsNumeric(mstrItemTFforSummariseItem) = True Then
                        If Convert.ToInt16(mstrItemTFforSummariseItem) > 0 Then
                            full = full + " AND ISNULL(I.TEXT_FIELD_" + mstrItemTFforSummariseItem + ",'No') = 'No'" + vbCrLf
                        End If
                    End If
                End If
            Else
                ' Pass 1 takes items whose chosen text field is 'Yes'. Values other than 'Yes',
                ' 'No' or null fall into neither pass. The GROUP BY that follows belongs to this
                ' second SELECT only.
                If mblnUseExcel = True Then
                    If IsNumeric(mstrItemTFforSummariseItem) = True Then
                        If Convert.ToInt16(mstrItemTFforSummariseItem) > 0 Then
                            full = full + " AND ISNULL(I.TEXT_FIELD_" + mstrItemTFforSummariseItem + ",'No') = 'Yes'" + vbCrLf
                            If blnUseReplica = True Then
                                ' The GROUP BY lists the summary SELECT's non-aggregated columns
                                ' and expressions, including those read only inside its correlated
                                ' lookups. One row results per distinct mix of document fields and
                                ' item id, description, nominal, tax code, rate, unit and module.
                                ' A column added to the summary SELECT without SUM or MIN must
                                ' also be added here.
                                full = full + " GROUP BY D.COMPANY," + vbCrLf
                                full = full + " DI.COMPANY," + vbCrLf
                                ' D.CONTACT_ID, DI.COMPANY, the country names and I.BARCODE are
                                ' listed because the summary SELECT reads them, some only inside
                                ' lookups.
                                full = full + " D.CONTACT_ID," + vbCrLf
                                If mblnWithTerms = True Then full = full + " D.PAYMENT_TERM_CODE," + vbCrLf
                                full = full + " CTRYO.COUNTRY," + vbCrLf
                                full = full + " CTRYD.COUNTRY," + vbCrLf
                                full = full + " I.BARCODE," + vbCrLf
                                full = full + " D.DOCUMENT_NO," + vbCrLf
                                full = full + " D.DOCUMENT_TYPE," + vbCrLf
                                full = full + " D.DOCUMENT_TITLE," + vbCrLf
                                full = full + " D.DOCUMENT_DATE," + vbCrLf
                                full = full + " D.DELIVERY_DATE," + vbCrLf
                                full = full + " D.DEPARTMENT," + vbCrLf
                                full = full + " D.DIVISION," + vbCrLf
                                full = full + " D.REFERENCE," + vbCrLf
                                full = full + " D.REFERENCE_1," + vbCrLf
                                full = full + " D.REFERENCE_2," + vbCrLf
                                full = full + " D.REFERENCE_3," + vbCrLf
                                full = full + " D.REFERENCE_4," + vbCrLf
                                full = full + " D.REFERENCE_5," + vbCrLf
                                full = full + " D.REFERENCE_6," + vbCrLf
                                full = full + " D.DELIVERY_REFERENCE," + vbCrLf
                                full = full + " D.COLLECTION_REFERENCE," + vbCrLf
                                full = full + " D.PARENT_ORDER_NO," + vbCrLf
                                full = full + " D.CONTACT_DETAILS," + vbCrLf
                                full = full + " D.START_DATE," + vbCrLf
                                full = full + " D.END_DATE," + vbCrLf
                                full = full + " D.CONTRACT_START," + vbCrLf
                                full = full + " D.CONTRACT_END," + vbCrLf
                                full = full + " D.COMMENTS," + vbCrLf
                                full = full + " D.INTERNAL_COMMENTS," + vbCrLf
                                full = full + " D.STATUS," + vbCrLf
                                full = full + " D.INVOICE_STATUS," + vbCrLf
                                full = full + " D.POSTED_DATE," + vbCrLf
                                full = full + " D.DUE_DATE," + vbCrLf
                                full = full + " D.AUTHORISED_DATE," + vbCrLf
                                full = full + " D.CREATED_DATE," + vbCrLf
                                full = full + " D.CREATOR," + vbCrLf
                                full = full + " U.TITLE," + vbCrLf
                                full = full + " D.AUTHORISOR," + vbCrLf
                                full = full + " U2.TITLE," + vbCrLf
                                full = full + " D.LEDGER," + vbCrLf
                                full = full + " D.NOMINAL," + vbCrLf
                                full = full + " D.ACCOUNT," + vbCrLf
                                full = full + " D.ACCOUNT_TITLE," + vbCrLf
                                full = full + " NA.CONTACT," + vbCrLf
                                ' This repeats the version choice made in the SELECT list, so the
                                ' tax expressions must match it exactly.
                                If mdl.DreamVersion >= 305 Then
                                    full = full + " ISNULL(A.TAXCTRYCODE,'No')," + vbCrLf
                                    full = full + " ISNULL(A.TAXNUMBER,'No')," + vbCrLf
                                Else
                                    full = full + " ISNULL(NA.TAXCTRYCODE,'No')," + vbCrLf
                                    full = full + " ISNULL(NA.TAXNUMBER,'No')," + vbCrLf
                                End If
                                full = full + " NA.TELEPHONE," + vbCrLf
                                full = full + " NA.FAXNO," + vbCrLf
                                full = full + " A.COMMENTS," + vbCrLf
                                full = full + " A.REFERENCE_1," + vbCrLf
                                full = full + " A.REFERENCE_2," + vbCrLf
                                full = full + " A.REFERENCE_3," + vbCrLf
                                full = full + " A.REFERENCE_4," + vbCrLf
                                full = full + " A.REFERENCE_5," + vbCrLf
                                full = full + " A.REFERENCE_6," + vbCrLf
                                full = full + " A.REFERENCE_7," + vbCrLf
                                full = full + " A.REFERENCE_8," + vbCrLf
                                full = full + " A.URL," + vbCrLf
                                full = full + " D.HOME_NET_VALUE," + vbCrLf
                                full = full + " D.NET_RETAIL_VALUE," + vbCrLf
                                full = full + " D.TRADE_DISCOUNT," + vbCrLf
                                full = full + " D.SETTLEMENT_SEQNO," + vbCrLf
                                full = full + " D.VAT_CODE_RATE1," + vbCrLf
                                full = full + " D.VAT_CODE_RATE2," + vbCrLf
                                full = full + " D.VAT_CODE_RATE3," + vbCrLf
                                full = full + " D.VAT_TOTAL_RATE1," + vbCrLf
                                full = full + " D.VAT_TOTAL_RATE2," + vbCrLf
                                full = full + " D.VAT_TOTAL_RATE3," + vbCrLf
                                full = full + " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0)," + vbCrLf
                                full = full + " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0)," + vbCrLf
                                full = full + " D.DOCUMENT_NET_VALUE," + vbCrLf
                                full = full + " D.DOCUMENT_CURRENCY," + vbCrLf
                                full = full + " D.DOCUMENT_VAT_TOTAL_RATE1," + vbCrLf
                                full = full + " D.DOCUMENT_VAT_TOTAL_RATE2," + vbCrLf
                                full = full + " D.DOCUMENT_VAT_TOTAL_RATE3," + vbCrLf
                                full = full + " C1.TITLE," + vbCrLf
                                full = full + " COALESCE(HC.SYMBOL,C1.SYMBOL)," + vbCrLf
                                full = full + " C2.TITLE," + vbCrLf
                                full = full + " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL)," + vbCrLf
                                full = full + " D.HOME_CURRENCY," + vbCrLf
                                full = full + " D.DOCUMENT_EXCH_RATE," + vbCrLf
                                full = full + " D.STOCK_LOCATION," + vbCrLf
                                full = full + " D.STOCK_SUBLOCATION," + vbCrLf
                                full = full + " D.TRANSF_FROM_LOC," + vbCrLf
                                full = full + " D.TRANSF_FROM_SUBLOC," + vbCrLf
                                full = full + " D.OBJECTS," + vbCrLf
                                full = full + " D.DELIVERY_TERMS," + vbCrLf
                                full = full + " DM.MESSAGE," + vbCrLf
                                full = full + " D.TRANSPORT," + vbCrLf
                                full = full + " TM.MESSAGE," + vbCrLf
                                full = full + " D.TRANSACTION_TYPE," + vbCrLf
                                full = full + " D.COUNTRY_OF_ORIGIN," + vbCrLf
                                full = full + " D.EU_COUNTRY," + vbCrLf
                                full = full + " D.PACKED_WITH_DOC," + vbCrLf
                                full = full + " D.REQUISITIONER," + vbCrLf
                                full = full + " D.PARENT_DOCUMENT_NO," + vbCrLf
                                full = full + " D.REPLACES_DOC_NO," + vbCrLf
                                full = full + " D.COPIES_PRINTED," + vbCrLf
                                full = full + " D.PROJECT1," + vbCrLf
                                full = full + " D.PROJECT2," + vbCrLf
                                full = full + " D.PROJECT3," + vbCrLf
                                full = full + " D.ADDRESS_NAME," + vbCrLf
                                full = full + " D.ADDRESS1," + vbCrLf
                                full = full + " D.ADDRESS2," + vbCrLf
                                full = full + " D.ADDRESS3," + vbCrLf
                                full = full + " D.COUNTY," + vbCrLf
                                full = full + " D.POST_TOWN," + vbCrLf
                                full = full + " D.POST_CODE," + vbCrLf
                                full = full + " D.COUNTRY," + vbCrLf
                                full = full + " D.DELY_ADDRESS_NAME," + vbCrLf
                                full = full + " D.DELY_ADDRESS1," + vbCrLf
                                full = full + " D.DELY_ADDRESS2," + vbCrLf
                                full = full + " D.DELY_ADDRESS3," + vbCrLf
                                full = full + " D.DELY_POST_TOWN," + vbCrLf
                                full = full + " D.DELY_COUNTY," + vbCrLf
                                full = full + " D.DELY_POST_CODE," + vbCrLf
                                full = full + " D.DELY_COUNTRY," + vbCrLf
                                full = full + " D.INV_ADDRESS_NAME," + vbCrLf
                                full = full + " D.INV_ADDRESS1," + vbCrLf
                                full = full + " D.INV_ADDRESS2," + vbCrLf
                                full = full + " D.INV_ADDRESS3," + vbCrLf
                                full = full + " D.INV_POST_TOWN," + vbCrLf
                                full = full + " D.INV_COUNTY," + vbCrLf
                                full = full + " D.INV_POST_CODE," + vbCrLf
                                full = full + " D.INV_COUNTRY," + vbCrLf
                                full = full + " A_AD.TAG_VALUE," + vbCrLf
                                full = full + " I_AD.TAG_VALUE," + vbCrLf
                                full = full + " D_AD.TAG_VALUE," + vbCrLf
                                full = full + " DI.ITEM_ID," + vbCrLf
                                full = full + " DI.DESCRIPTION," + vbCrLf
                                full = full + " LEFT(DI.DESCRIPTION,40)," + vbCrLf
                                full = full + " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION)," + vbCrLf
                                full = full + " DI.NOMINAL," + vbCrLf
                                full = full + " DI.TAX_CODE," + vbCrLf
                                ' The override code is grouped only when the SELECT list uses it.
                                If mblnItemVATOR Then full = full + " DI.OVERRIDE_VAT_CODE," + vbCrLf
                                full = full + " DI.TAX_RATE," + vbCrLf
                                full = full + " DI.UOM_CODE," + vbCrLf
                                full = full + " UOM.CODE," + vbCrLf
                                full = full + " UOM.SYMBOL," + vbCrLf
                                full = full + " UOM.DESCRIPTION," + vbCrLf
                                full = full + " DT.MODULE," + vbCrLf
                                full = full + " CASE DT.MODULE" + vbCrLf
                                full = full + " WHEN 'PU' THEN I.PURCH_UOM" + vbCrLf
                                full = full + " WHEN 'SA' THEN I.SALES_UOM" + vbCrLf
                                full = full + " ELSE I.SKU_UNITS END," + vbCrLf
                                full = full + " I.EXTERNAL_ID," + vbCrLf
                                full = full + " I.TEXT_FIELD_1," + vbCrLf
                                full = full + " I.TEXT_FIELD_2," + vbCrLf
                                full = full + " I.TEXT_FIELD_3," + vbCrLf
                                full = full + " I.TEXT_FIELD_4," + vbCrLf
                                full = full + " I.TEXT_FIELD_5," + vbCrLf
                                full = full + " I.TEXT_FIELD_6," + vbCrLf
                                full = full + " MI.RETAIL_PRICE," + vbCrLf
                                full = full + " IG.GROUP_ID," + vbCrLf
                                full = full + " IG.PARENT_GROUP_ID," + vbCrLf
                                full = full + " AI.ITEM_REFERENCE," + vbCrLf
                                full = full + " AI.EFFECTIVE_FROM," + vbCrLf
                                full = full + " AI.EFFECTIVE_TO," + vbCrLf
                                full = full + " DII.TARGET_ITEM_PURCH_DOC_NO," + vbCrLf
                                full = full + " DII.TARGET_ITEM_PURCH_SEQ," + vbCrLf
                                full = full + " DII.TARGET_ITEM_PURCH_QTY," + vbCrLf
                                full = full + " DII.TARGET_ITEM_SALES_DOC_NO," + vbCrLf
                                full = full + " DII.TARGET_ITEM_SALES_SEQ," + vbCrLf
                                full = full + " DII.TARGET_ITEM_SALES_QTY," + vbCrLf
                                full = full + " DII.ZERO_VALUE_REASON," + vbCrLf
                                ' The target item id and consignor ledger and account are grouped
                                ' because the DELY_ITEM_TF and CONSIGNOR_NAME lookups read them.
                                full = full + " DII.TARGET_ITEM_ID," + vbCrLf
                                full = full + " DCD.CONFIRMATION_DATE," + vbCrLf
                                full = full + " DCD.CONSIGNOR_LEDGER," + vbCrLf
                                full = full + " DCD.CONSIGNOR_ACCOUNT," + vbCrLf
                                full = full + " DCD.CONSIGNMENT_NOTE_NO," + vbCrLf
                                full = full + " DCD.NUMBER_OF_PACKAGES" + vbCrLf
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' One ORDER BY is appended after the loop, so it sorts the whole UNION result. In Excel
        ' mode SUMMARYSEQ comes first. 'L' sorts by line and 'D' by description. 'P' sorts by the
        ' item text field numbered by ItemRefForPreo (null as 'No'), then L3 account, group and
        ' item. Any other value sorts by item id and replica sequence.
        If mblnUseExcel = True Then
            Select Case mstrSortMethod
                Case "L"
                    full = full + " ORDER BY SUMMARYSEQ, LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    full = full + " ORDER BY SUMMARYSEQ, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "P"
                    full = full + " ORDER BY SUMMARYSEQ, ISNULL(I.TEXT_FIELD_" + clsFenbeNixCommonGlobals.gcPXSS.ItemRefForPreo.ToString + ",'No'), DI.L3_ACCOUNT, IG.GROUP_ID, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
                Case Else
                    full = full + " ORDER BY SUMMARYSEQ, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        ElseIf mblnUseText = True Then
            Select Case mstrSortMethod
                Case "L"
                    full = full + " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "X"
                    full = full + " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    full = full + " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        Else
            ' Other output uses the same keys as Excel mode without SUMMARYSEQ. 'P' falls to the
            ' item-id order here.
            Select Case mstrSortMethod
                Case "L"
                    full = full + " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    full = full + " ORDER BY DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    full = full + " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        End If

        ' The caller receives the complete statement; nothing is cached between calls.
        query = full
        Return query
    End Function
#End Region

End Class
