' Builds the SQL behind document printing and returns each result as a DataSet named "dsPrint"
' holding one table, "Print". Requirement prints are shaped into a wide, fixed column set, and
' columns a requirement has no data for are filled with empty strings, zeros, 'N' or placeholder
' date text. General document prints take their SQL from GetDocumentPrintQuery; this code adds
' connection handling and a longer timeout for matrix prints. Works order update prints union the
' parent lines and component lines of each update into one ordered table. The first two methods
' catch failures and return Nothing, while the works order method lets failures reach its caller.
Imports System.Data.SqlClient
Imports FenbeNix.Common
Partial Public Class clsUDO
#Region "Printing"
    ''' <summary>
    ''' Reads the requirement given by stpPrintStructure.intRequirementID and every other
    ''' requirement in the same non-zero batch, for the module in stpPrintStructure.strModule. Each
    ''' requirement is joined to its item, module item, item group, name account, creating user and
    ''' account rows. Each result row is one requirement line, and header-style columns such as
    ''' ACCOUNT_TITLE repeat on every row. Placeholder dates such as DOCUMENT_DATE are string
    ''' literals, not date values.
    ''' </summary>
    Public Shared Function GetRequirementPrintDataSet(ByVal dl As clsDatabaseLogon, _
                                                           ByVal stpPrintStructure As clsPrintShared.stPrint) As DataSet
        ' The Catch resets this to Nothing even after New DataSet has run, so a partly filled set
        ' is never returned.
        Dim ds As DataSet = Nothing
        ' The text is assembled in pieces because parts of it depend on runtime values.
        ' DreamVersion picks the tax columns, and the invoice settings and DreamIsPSF pick the
        ' corporate event columns. The requirement ID is written into the WHERE clause twice.
        Dim strQuery As String = ""
        ' Created unopened; the Finally disposes it on every path, including when Open throws.
        Dim cnData As New SqlConnection

        '27.09.13 put req id condition back in as apparently items without reqid or with zero reqid are included for matrix printing
        '17.10.16 added EU Country
        strQuery = "" _
            & "SELECT 0 as SUMMARYSEQ," & vbCrLf _
            & " D.COMPANY," & vbCrLf _
            & " D.REQUIREMENT_ID AS DOCUMENT_NO," & vbCrLf _
            & " 'REQT' AS DOCUMENT_TYPE," & vbCrLf _
            & " '' AS DOCUMENT_TITLE," & vbCrLf _
            & " '01 January 1900' AS DOCUMENT_DATE," & vbCrLf _
            & " D.REQUIRED_DATE as DOCUMENTS_DELIVERY_DATE," & vbCrLf _
            & " '' AS DEPARTMENT," & vbCrLf _
            & " '' AS DEPARTMENT_NAME," & vbCrLf _
            & " '' AS DIVISION," & vbCrLf _
            & " '' AS DIVISION_NAME," & vbCrLf _
            & " D.REFERENCE," & vbCrLf _
            & " D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1," & vbCrLf _
            & " D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2," & vbCrLf _
            & " D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3," & vbCrLf _
            & " D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4," & vbCrLf _
            & " D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5," & vbCrLf _
            & " D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6," & vbCrLf _
            & " '' AS DELIVERY_REFERENCE," & vbCrLf _
            & " '01 January 1900' AS START_DATE," & vbCrLf _
            & " '01 January 1900' AS END_DATE," & vbCrLf _
            & " '01 January 1900' AS CONTRACT_START," & vbCrLf _
            & " '01 January 1900' AS CONTRACT_END," & vbCrLf _
            & " '' AS INTERNAL_COMMENTS," & vbCrLf _
            & " '' AS DOCUMENT_STATUS," & vbCrLf _
            & " '' AS INVOICE_STATUS," & vbCrLf _
            & " D.EXPIRY_DATE AS DUE_DATE," & vbCrLf _
            & " D.CREATE_USER AS CREATOR_ID," & vbCrLf _
            & " U.TITLE as CREATOR_NAME," & vbCrLf _
            & " '' AS AUTH_ID," & vbCrLf _
            & " '' as AUTH_NAME," & vbCrLf _
            & " D.LEDGER," & vbCrLf _
            & " '' AS NOMINAL," & vbCrLf _
            & " D.ACCOUNT," & vbCrLf _
            & " NA.ADDRESSNAME as ACCOUNT_TITLE," & vbCrLf _
            & " NA.CONTACT," & vbCrLf
        ' Tax country and tax number come from DSDBA.ACCOUNTS (A) when DreamVersion is 305 or
        ' higher, and from the name account (NA) otherwise. A missing value reads as 'No' either
        ' way. Both tables are left joined, so a requirement with no matching account row still
        ' prints.
        If dl.DreamVersion >= 305 Then
            strQuery = strQuery _
            & " ISNULL(A.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf _
            & " ISNULL(A.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
        Else
            strQuery = strQuery _
            & " ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf _
            & " ISNULL(NA.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
        End If
        ' Values are computed per line as PRICE * QUANTITY; price 2.50 with quantity 4 gives 10.00
        ' in HOME_NET_VALUE, ITEM_HOME_NET_VALUE and ITEM_DOCUMENT_NET_VALUE, while tax and gross
        ' stay 0. POST_CODE adds POSTCODE2 after one space only when it is non-empty: 'X1' with
        ' 'Y2' gives 'X1 Y2', and 'X1' with NULL gives 'X1'. @Module is echoed as MODULE and also
        ' picks the unit column: 'PU' takes PURCH_UOM, 'SA' takes SALES_UOM, and anything else
        ' takes SKU_UNITS.
        strQuery = strQuery _
            & " NA.TELEPHONE," & vbCrLf _
            & " NA.FAXNO," & vbCrLf _
            & " A.COMMENTS as ACCOUNT_COMMENTS," & vbCrLf _
            & " A.REFERENCE_1 AS ACCOUNT_REFERENCE_1," & vbCrLf _
            & " A.REFERENCE_2 AS ACCOUNT_REFERENCE_2," & vbCrLf _
            & " A.REFERENCE_3 AS ACCOUNT_REFERENCE_3," & vbCrLf _
            & " A.REFERENCE_4 AS ACCOUNT_REFERENCE_4," & vbCrLf _
            & " A.REFERENCE_5 AS ACCOUNT_REFERENCE_5," & vbCrLf _
            & " A.REFERENCE_6 AS ACCOUNT_REFERENCE_6," & vbCrLf _
            & " A.REFERENCE_7 AS ACCOUNT_REFERENCE_7," & vbCrLf _
            & " A.REFERENCE_8 AS ACCOUNT_REFERENCE_8," & vbCrLf _
            & " A.URL as ACCOUNT_URL," & vbCrLf _
            & " D.PRICE * D.QUANTITY AS HOME_NET_VALUE," & vbCrLf _
            & " 0 AS NET_RETAIL_VALUE," & vbCrLf _
            & " 0 AS DOC_TRADE_DISCOUNT," & vbCrLf _
            & " 0 AS SETTLEMENT_SEQNO," & vbCrLf _
            & " '' AS VAT_CODE_RATE1," & vbCrLf _
            & " '' AS VAT_CODE_RATE2," & vbCrLf _
            & " '' AS VAT_CODE_RATE3," & vbCrLf _
            & " '' AS VAT_TOTAL_RATE1," & vbCrLf _
            & " '' AS VAT_TOTAL_RATE2," & vbCrLf _
            & " '' AS VAT_TOTAL_RATE3," & vbCrLf _
            & " 0 AS HOME_VAT_VALUE," & vbCrLf _
            & " 0 AS HOME_GROSS_VALUE," & vbCrLf _
            & " 0 AS ORIGINAL_TOTAL_NET_VALUE," & vbCrLf _
            & " 0 AS CALC_HOME_NET_VALUE," & vbCrLf _
            & " 0 AS TOTAL_MASS," & vbCrLf _
            & " '' AS DOCUMENT_NET_VALUE," & vbCrLf _
            & " '' AS DOCUMENT_CURRENCY," & vbCrLf _
            & " '' AS DOCUMENT_VAT_TOTAL_RATE1," & vbCrLf _
            & " '' AS DOCUMENT_VAT_TOTAL_RATE2," & vbCrLf _
            & " '' AS DOCUMENT_VAT_TOTAL_RATE3," & vbCrLf _
            & " '' AS HOME_CURRENCY_TITLE," & vbCrLf _
            & " '' AS HOME_CURRENCY_SYMBOL," & vbCrLf _
            & " '' AS DOCUMENT_CURRENCY_TITLE," & vbCrLf _
            & " '' AS DOCUMENT_CURRENCY_SYMBOL," & vbCrLf _
            & " '' AS HOME_CURRENCY," & vbCrLf _
            & " '' AS DOCUMENT_EXCH_RATE," & vbCrLf _
            & " 'N' AS CURRENCY_REPORT," & vbCrLf _
            & " '' AS STOCK_LOCATION," & vbCrLf _
            & " '' AS STOCK_SUBLOCATION," & vbCrLf _
            & " '' AS TRANSF_FROM_LOC," & vbCrLf _
            & " '' AS TRANSF_FROM_SUBLOC," & vbCrLf _
            & " '' AS OBJECTS," & vbCrLf _
            & " '' AS DELIVERY_TERMS," & vbCrLf _
            & " '' AS TRANSPORT," & vbCrLf _
            & " '' AS TRANSACTION_TYPE," & vbCrLf _
            & " '' AS COUNTRY_OF_ORIGIN," & vbCrLf _
            & " '' AS COUNTRY_OF_ORIGIN_NAME," & vbCrLf _
            & " '' AS EU_COUNTRY," & vbCrLf _
            & " '' AS EU_COUNTRY_NAME," & vbCrLf _
            & " '' AS PACKED_WITH_DOC," & vbCrLf _
            & " '' AS REQUISITIONER," & vbCrLf _
            & " '' AS PARENT_DOCUMENT_NO," & vbCrLf _
            & " '' AS REPLACES_DOC_NO," & vbCrLf _
            & " '' AS COPIES_PRINTED," & vbCrLf _
            & " '' AS PROJECT1," & vbCrLf _
            & " '' AS PROJECT2," & vbCrLf _
            & " '' AS PROJECT3," & vbCrLf _
            & " ISNULL(NA.ADDRESSNAME,'') AS ADDRESS_NAME," & vbCrLf _
            & " ISNULL(NA.ADDRESS1,'') AS ADDRESS1," & vbCrLf _
            & " ISNULL(NA.ADDRESS2,'') AS ADDRESS2," & vbCrLf _
            & " ISNULL(NA.ADDRESS3,'') AS ADDRESS3," & vbCrLf _
            & " ISNULL(NA.COUNTY,'') AS COUNTY," & vbCrLf _
            & " ISNULL(NA.POSTTOWN,'') AS POST_TOWN," & vbCrLf _
            & " ISNULL(NA.POSTCODE1,'') + CASE ISNULL(NA.POSTCODE2,'') WHEN '' THEN '' ELSE ' ' + NA.POSTCODE2 END AS POST_CODE," & vbCrLf _
            & " ISNULL(NA.COUNTRY,'') AS COUNTRY," & vbCrLf _
            & " '' AS DELY_ADDRESS_NAME," & vbCrLf _
            & " '' AS DELY_ADDRESS1," & vbCrLf _
            & " '' AS DELY_ADDRESS2," & vbCrLf _
            & " '' AS DELY_ADDRESS3," & vbCrLf _
            & " '' AS DELY_POST_TOWN," & vbCrLf _
            & " '' AS DELY_COUNTY," & vbCrLf _
            & " '' AS DELY_POST_CODE," & vbCrLf _
            & " '' AS DELY_COUNTRY," & vbCrLf _
            & " '' AS INV_ADDRESS_NAME," & vbCrLf _
            & " '' AS INV_ADDRESS1," & vbCrLf _
            & " '' AS INV_ADDRESS2," & vbCrLf _
            & " '' AS INV_ADDRESS3," & vbCrLf _
            & " '' AS INV_POST_TOWN," & vbCrLf _
            & " '' AS INV_COUNTY," & vbCrLf _
            & " '' AS INV_POST_CODE," & vbCrLf _
            & " '' AS INV_COUNTRY," & vbCrLf _
            & " '' AS TAG_VALUE," & vbCrLf _
            & " '' AS INV_TAG_VALUE," & vbCrLf _
            & " '' AS DELY_TAG_VALUE," & vbCrLf _
            & " D.ITEM_ID," & vbCrLf _
            & " D.REPLICA_ITEM_SEQ," & vbCrLf _
            & " '' AS LINE_NO," & vbCrLf _
            & " D.DESCRIPTION," & vbCrLf _
            & " '' AS PRINT_DESCRIPTION," & vbCrLf _
            & " D.REQUIRED_DATE AS ITEM_DELIVERY_DATE," & vbCrLf _
            & " '' AS ITEM_COMMENTS," & vbCrLf _
            & " '' AS ITEM_INTERNAL_COMMENTS," & vbCrLf _
            & " D.ITEM_REFERENCE AS ITEM_REFERENCE," & vbCrLf _
            & " '' AS ITEM_DEPARTMENT," & vbCrLf _
            & " '' AS ACCOUNT," & vbCrLf _
            & " '' AS L3_ACCOUNT," & vbCrLf _
            & " '' AS ITEM_NOMINAL," & vbCrLf _
            & " '' AS ITEM_STATUS," & vbCrLf _
            & " '' AS ITEM_INVOICE_STATUS," & vbCrLf _
            & " D.QUANTITY," & vbCrLf _
            & " 0 AS DOCUMENT_QTY," & vbCrLf _
            & " 0 AS DELIVERED_QTY," & vbCrLf _
            & " 0 AS OUTSTANDING_QTY," & vbCrLf _
            & " 0 AS MANUFACTURED_QTY," & vbCrLf _
            & " 0 AS STOCKTAKE_QTY," & vbCrLf _
            & " 0 AS PARENT_UNDELIVERED," & vbCrLf _
            & " D.PRICE as DOCUMENT_PRICE," & vbCrLf _
            & " D.PRICE AS ITEM_PRICE," & vbCrLf _
            & " D.PRICE AS ORIGINAL_ITEM_PRICE," & vbCrLf _
            & " 0," & vbCrLf _
            & " 0 AS TRADE_DISCOUNT," & vbCrLf _
            & " 0 AS TRADE_COMMISSION," & vbCrLf _
            & " D.PRICE AS NET_RETAIL_PRICE," & vbCrLf _
            & " D.PRICE * D.QUANTITY AS ITEM_HOME_NET_VALUE," & vbCrLf _
            & " D.PRICE * D.QUANTITY AS ITEM_DOCUMENT_NET_VALUE," & vbCrLf _
            & " '' AS ITEM_TAX_CODE," & vbCrLf _
            & " 0 AS ITEM_TAX_RATE," & vbCrLf _
            & " 0 AS ITEM_VAT_VALUE," & vbCrLf _
            & " 0 as DOCUMENT_VAT_VALUE," & vbCrLf _
            & " '' AS DOC_ITEM_UOM_CODE," & vbCrLf _
            & " '' AS UOM_CODE," & vbCrLf _
            & " '' AS UOM_SYMBOL," & vbCrLf _
            & " '' AS UOM_DESCRIPTION," & vbCrLf _
            & " @Module as MODULE," & vbCrLf _
            & " CASE @Module" & vbCrLf _
            & " WHEN 'PU' THEN I.PURCH_UOM" & vbCrLf _
            & " WHEN 'SA' THEN I.SALES_UOM" & vbCrLf _
            & " ELSE I.SKU_UNITS END," & vbCrLf _
            & " '' AS STOCK_SUBLOCATION," & vbCrLf _
            & " '' AS TRANSF_FROM_SUBLOC," & vbCrLf _
            & " '' AS OBJECTS," & vbCrLf _
            & " '' AS SPEC_ID," & vbCrLf _
            & " 0 AS MASS," & vbCrLf _
            & " '' AS ITEM_COUNTRY_OF_ORIGIN," & vbCrLf _
            & " '' AS COMMODITY_CODE," & vbCrLf _
            & " '' AS REQUISITIONER," & vbCrLf _
            & " '' AS REQUIRED_BY," & vbCrLf _
            & " '' AS PARENT_DOCUMENT_NO," & vbCrLf _
            & " 0 as BATCH_NO," & vbCrLf _
            & " 'N' AS MULTIPLE_BATCHES," & vbCrLf _
            & " I.EXTERNAL_ID," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5," & vbCrLf _
            & " ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6," & vbCrLf _
            & " MI.RETAIL_PRICE," & vbCrLf _
            & " IG.GROUP_ID," & vbCrLf _
            & " IG.PARENT_GROUP_ID," & vbCrLf _
            & " '01 January 1900' AS ACCOUNT_ITEM_REFERENCE," & vbCrLf _
            & " '01 January 1900' AS EFFECTIVE_FROM," & vbCrLf _
            & " '' AS AI_EFFECTIVE_TO," & vbCrLf _
            & " '' AS TARGET_ITEM_PURCH_DOC_NO," & vbCrLf _
            & " '' AS TARGET_ITEM_PURCH_SEQ," & vbCrLf _
            & " '' AS TARGET_ITEM_PURCH_QTY," & vbCrLf _
            & " '' AS TARGET_ITEM_SALES_DOC_NO," & vbCrLf _
            & " '' AS TARGET_ITEM_SALES_SEQ," & vbCrLf _
            & " '' AS TARGET_ITEM_SALES_QTY," & vbCrLf _
            & " '' AS ZERO_VALUE_REASON," & vbCrLf _
            & " '01 January 1900' AS TARGET_ITEM_DELY_DATE," & vbCrLf _
            & " '' AS SUPPLYING_LEDGER," & vbCrLf _
            & " '' AS SUPPLYING_ACCOUNT," & vbCrLf _
            & " '' AS SUPPLYING_ACC_TITLE," & vbCrLf _
            & " '' AS DELY_ITEM_TF1," & vbCrLf _
            & " '' AS DELY_ITEM_TF2," & vbCrLf _
            & " '' AS DELY_ITEM_TF3," & vbCrLf _
            & " '' AS DELY_ITEM_TF4," & vbCrLf _
            & " '' AS DELY_ITEM_TF5," & vbCrLf _
            & " '' AS DELY_ITEM_TF6," & vbCrLf _
            & " ' 01 January 1900' as CONFIRMATION_DATE," & vbCrLf _
            & " '' AS CONSIGNOR_NAME," & vbCrLf _
            & " '' AS CONSIGNMENT_NOTE_NO," & vbCrLf _
            & " 0 AS CONSIGNMENT_PACKAGES," & vbCrLf _
            & " 'Whole Event' AS EVENT," & vbCrLf _
            & " 'All Performances' AS PERFORMANCE," & vbCrLf

        'CORPORATE INVOICES ITEM LEVEL FIELDS
        If clsFenbeNixCommonGlobals.gcPXWF.UseSettlementInvoices = "Y" Or clsFenbeNixCommonGlobals.gcPXWF.UseCorporatePackageInvoices = "Y" Then
            ' Reached only when settlement or corporate package invoices are set to "Y". Under
            ' DreamIsPSF the performance title comes from V_PERF_DATE, keyed by the package
            ' detail's PERFORMANCE_CODE. It is therefore NULL for lines with no
            ' D_DOCUMENT_ITEM_PACKAGE_DETAILS row. Otherwise the title is looked up by the line's
            ' ITEM_REFERENCE.
            If clsFenbeNixCommonGlobals.gcSS.DreamIsPSF Then
                strQuery = strQuery & " (SELECT PERF_TITLE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
            Else
                ' Each scalar subquery in the select list must find at most one row. SQL Server
                ' raises an error when one returns more, and the Catch then turns that error into
                ' a Nothing result.
                strQuery = strQuery _
                & " (SELECT dbo.CleanDatesFromString((SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = D.ITEM_REFERENCE),' ')) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf
            End If
            '20.5.15 change from replacing 123 with ' ' as we are here incorrectly replacing random spaces in the title, which can be removed if required by putting an underscore in instead (see clsPrintFunctions RemoveUnderscore)
            If clsFenbeNixCommonGlobals.gcSS.DreamIsPSF Then
                ' The date comes from V_PERF_DATE under DreamIsPSF and from E_PERFORMANCE.DATE1
                ' otherwise. Both are keyed by ITEM_REFERENCE, unlike the PSF title above, which
                ' is keyed by the package's performance code.
                strQuery = strQuery & " (SELECT PERF_DATE FROM SQSDBA.V_PERF_DATE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = D.ITEM_REFERENCE) AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
            Else
                strQuery = strQuery & " (SELECT DATE1 FROM SQSDBA.E_PERFORMANCE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = D.ITEM_REFERENCE) AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
            End If
        Else
            ' Without either invoice setting, the raw M_ACCOUNT title is used and the date column
            ' is still emitted as an empty string. This keeps the column set the same on all three
            ' paths.
            strQuery = strQuery _
            & " (SELECT TITLE FROM SQSDBA.M_ACCOUNT WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = D.ITEM_REFERENCE) AS CORPORATE_EVENT_PERFORMANCE," & vbCrLf _
            & " '' AS CORPORATE_EVENT_PERFORMANCE_DATE," & vbCrLf
        End If
        ' The package name is looked up by REQUIREMENT_INT_1 on every path. Every fragment above
        ' ends with a comma, so DummyQueryEndField closes the select list validly whichever
        ' branches ran. The WHERE clause keeps the given requirement and its batch mates. If
        ' requirement 42 has REQUIREMENT_BATCH 7, every requirement in batch 7 is returned; with
        ' batch 0 only 42 is. If 42 does not exist, the inner lookup yields NULL and no row
        ' matches.
        strQuery = strQuery _
        & " (SELECT PACKAGE_NAME FROM PCSDBA.M_CORPORATE_PACKAGES WHERE PACKAGE_ID = D.REQUIREMENT_INT_1) AS CORPORATE_EVENT_PACKAGE_NAME," & vbCrLf _
        & " 'Something' As DummyQueryEndField" & vbCrLf _
        & " FROM (PCSDBA.D_REQUIREMENTS AS D" & vbCrLf _
        & " JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = D.ITEM_ID AND I.COMPANY = D.COMPANY)" & vbCrLf _
        & " LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = D.ITEM_ID AND MI.COMPANY = D.COMPANY AND MI.MODULE = @Module)" & vbCrLf _
        & " LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)" & vbCrLf _
        & " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" & vbCrLf _
        & " LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATE_USER)" & vbCrLf _
        & " LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)" & vbCrLf _
        & " LEFT OUTER JOIN PCSDBA.DOCUMENT_ITEM_INSTRUCTIONS DII" & vbCrLf _
        & " ON (D.DOCUMENT_NO = DII.DOCUMENT_NO" & vbCrLf _
        & " AND D.ITEM_ID = DII.ITEM_ID" & vbCrLf _
        & " AND D.REPLICA_ITEM_SEQ = DII.REPLICA_ITEM_SEQ)" & vbCrLf _
        & " LEFT OUTER JOIN PCSDBA.DOCUMENT_CONSIGNMENT_DETAILS DCD" & vbCrLf _
        & " ON (D.COMPANY = DCD.COMPANY" & vbCrLf _
        & " AND D.DOCUMENT_NO = DCD.DOCUMENT_NO)" & vbCrLf _
        & " LEFT OUTER JOIN PCSDBA.D_DOCUMENT_ITEM_PACKAGE_DETAILS DIPD" & vbCrLf _
        & " ON (D.DOCUMENT_NO = DIPD.DOCUMENT_NO" & vbCrLf _
        & " AND D.ITEM_ID = DIPD.ITEM_ID" & vbCrLf _
        & " AND D.REPLICA_ITEM_SEQ = DIPD.REPLICA_ITEM_SEQ)" & vbCrLf _
        & " )" & vbCrLf _
        & " WHERE (D.REQUIREMENT_ID = " & stpPrintStructure.intRequirementID & vbCrLf _
        & " OR REQUIREMENT_ID IN" & vbCrLf _
        & " (SELECT REQUIREMENT_ID" & vbCrLf _
        & " FROM PCSDBA.D_REQUIREMENTS" & vbCrLf _
        & " WHERE REQUIREMENT_BATCH =" & vbCrLf _
        & " (SELECT REQUIREMENT_BATCH" & vbCrLf _
        & " FROM PCSDBA.D_REQUIREMENTS" & vbCrLf _
        & " WHERE REQUIREMENT_ID = " & stpPrintStructure.intRequirementID & ")" & vbCrLf _
        & " AND REQUIREMENT_BATCH <> 0))"

        ' This condition is appended after the closing parenthesis of the batch condition, so it
        ' applies to every row. It tests a column of the left-joined MODULE_ITEMS, so lines whose
        ' item has no MODULE_ITEMS row for @Module are dropped.
        strQuery = strQuery & " AND MI.MODULE = @Module" & vbCrLf

        ' The connection is opened inside the Try, so a bad connect string or an unreachable
        ' server also ends in the Catch.
        Try
            cnData.ConnectionString = dl.ConnectString
            cnData.Open()
            Dim cmdGetData As New SqlCommand(strQuery, cnData)
            ' @Module is the only parameter. A Nothing module is sent as an empty string, which
            ' falls to the CASE's ELSE branch and matches only MODULE_ITEMS rows whose module is
            ' empty.
            cmdGetData.Parameters.AddWithValue("@Module", If(stpPrintStructure.strModule, ""))
            Dim dapGetData As New SqlDataAdapter
            ' The set name "dsPrint" and the table name "Print" are the same as in the other two
            ' methods, so every print path hands back the same shape of container.
            ds = New DataSet("dsPrint")
            dapGetData.SelectCommand = cmdGetData
            ' The connection is already open, so Fill leaves it open afterwards; that is why Close
            ' follows explicitly.
            dapGetData.Fill(ds, "Print")
            dapGetData = Nothing
            cnData.Close()
        Catch excError As Exception
            If dl.TestMode Then
                MessageBox.Show("Testing error: " & excError.Message)
            End If
            ds = Nothing
        Finally
            ' Runs on success and on failure, after Close on success, so the connection is
            ' released even when Open or Fill throws.
            cnData.Dispose()
        End Try

        ' Returns Nothing if the connection cannot be opened or Fill fails, which the caller
        ' reports. The error text is shown only in TestMode.
        Return ds

    End Function
    ''' <summary>
    ''' Builds the general document print query and fills it into DataSet "dsPrint", table "Print".
    ''' With blnNotFromPX, the caller's settings objects and quantity/price flag are used. Otherwise
    ''' SSRS prints always pass False for that flag, and other prints take it from
    ''' clsFenbeNixCommonGlobals.gcUO.
    ''' </summary>
    Public Shared Function GetDocumentUDODataSet(ByVal dl As clsDatabaseLogon, _
                                             ByVal stpPrintStructure As clsPrintShared.stPrint, _
                                             Optional ByVal blnWithTerms As Boolean = False, _
                                             Optional ByVal blnMatrixPrint As Boolean = False, _
                                             Optional ByVal blnNotFromPX As Boolean = False, _
                                             Optional ByVal cPXWF As clsPXWorkflowSettings = Nothing, _
                                             Optional ByVal cPXSS As clsPXSystemSettings = Nothing, _
                                             Optional ByVal blnUseQuantityAndPriceAsEntered As Boolean = False, _
                                             Optional ByVal blnSSRS As Boolean = False) As DataSet
        Dim ds As DataSet = Nothing
        Dim strQuery As String
        Dim cnData As New SqlConnection
        ' Whichever branch runs, blnWithTerms and blnMatrixPrint are passed through unchanged.
        ' Only the settings objects and the quantity/price flag differ between branches.
        ' blnUseQuantityAndPriceAsEntered, cPXWF and cPXSS are ignored unless blnNotFromPX is
        ' True, and blnSSRS matters only when it is False.
        If blnNotFromPX Then
            strQuery = GetDocumentPrintQuery(dl, stpPrintStructure, blnWithTerms, blnMatrixPrint, cPXWF, cPXSS, blnUseQuantityAndPriceAsEntered)
        Else
            If blnSSRS Then
                strQuery = GetDocumentPrintQuery(dl, stpPrintStructure, blnWithTerms, blnMatrixPrint, False)
            Else
                strQuery = GetDocumentPrintQuery(dl, stpPrintStructure, blnWithTerms, blnMatrixPrint, clsFenbeNixCommonGlobals.gcUO.UseQuantityAndPriceAsEntered)
            End If
        End If

        ' This follows the same fetch pattern as the requirement print, but no parameters are
        ' added. The text from GetDocumentPrintQuery is therefore executed exactly as returned.
        Try
            cnData.ConnectionString = dl.ConnectString
            cnData.Open()
            Dim cmdGetData As New SqlCommand(strQuery, cnData)
            Dim dapGetData As New SqlDataAdapter
            ' Matrix Printing Override
            If blnMatrixPrint = True Then
                ' SqlCommand's default timeout is 30 seconds; matrix prints get 300 seconds, and
                ' all other prints keep the default.
                cmdGetData.CommandTimeout = 300
            End If

            ds = New DataSet("dsPrint")
            dapGetData.SelectCommand = cmdGetData
            dapGetData.Fill(ds, "Print")
            dapGetData = Nothing
            cnData.Close()
        Catch excError As Exception
            ' The caller gets Nothing, which it reports; the error text is shown only in TestMode.
            If dl.TestMode Then
                MessageBox.Show("Testing error: " & excError.Message)
            End If
            ds = Nothing
        Finally
            ' Disposes the connection on both paths, including when Open fails before any command
            ' exists.
            cnData.Dispose()
        End Try

        Return ds

    End Function
#End Region
    ''' <summary>
    ''' Reads the progress updates of the works order named by strDocNumber. It returns one row per
    ''' update line, tagged 1 for a parent line (PARENT_ITEM_ID equals ITEM_ID) and 2 for a
    ''' component line, so a layout can tell the two apart.
    ''' </summary>
    Public Shared Function GetWorksOrderUpdateDataset(ByVal dl As clsDatabaseLogon, _
                                                      ByVal strDocNumber As String) As DataSet

        ' There is no Catch, so on any normal return this holds a filled DataSet; failures leave
        ' the method as exceptions.
        Dim ds As DataSet = Nothing
        Dim strQuery As String
        Dim cnData As New SqlConnection

        ' Both halves select the same columns in the same order, as UNION requires, and differ
        ' only in the tag and the parent test. The inner joins leave out any update item whose
        ' status or UOM_CODE has no match in DOC_STATUS or UNITS_OF_MEASURE. UNION also drops rows
        ' that are identical in every column.
        strQuery = "SELECT 1, UI.PARENT_ITEM_SEQ, U.UPDATE_NO AS 'UpdateNumber'," & vbCrLf _
            & " U.DOCUMENT_DATE AS 'UpdateDate'," & vbCrLf _
            & " U.START_DATE AS 'UpdateStartDate'," & vbCrLf _
            & " U.END_DATE AS 'UpdateEndDate'," & vbCrLf _
            & " S.DESCRIPTION AS 'UpdateStatus'," & vbCrLf _
            & " U.COMMENTS AS 'UpdateComments'," & vbCrLf _
            & " UI.ITEM_ID AS 'UpdateItemID'," & vbCrLf _
            & " UI.REPLICA_ITEM_SEQ AS 'UpdateItemSeq'," & vbCrLf _
            & " UI.DESCRIPTION AS 'UpdateItemDescription'," & vbCrLf _
            & " UI.OUTSTANDING_QTY AS 'UpdateItemQtyBefore'," & vbCrLf _
            & " UI.MANUFACTURED_QTY AS 'UpdateItemQtyMade'," & vbCrLf _
            & " UI.REMAINING_QTY AS 'UpdateItemQtyAfter'," & vbCrLf _
            & " UOM.DESCRIPTION AS 'UpdateItemUoM'," & vbCrLf _
            & " ISNULL(UI.PRICE,0) AS 'UpdateItemPrice'" & vbCrLf _
            & " FROM DSDBA.WRKS_ORD_UPDATES U" & vbCrLf _
            & " INNER JOIN DSDBA.WRKS_ORD_UPD_ITEMS UI" & vbCrLf _
            & " ON U.DOCUMENT_NO = UI.DOCUMENT_NO" & vbCrLf _
            & " AND U.UPDATE_NO = UI.UPDATE_NO" & vbCrLf _
            & " INNER JOIN DSDBA.DOC_STATUS S" & vbCrLf _
            & " ON U.STATUS = S.STATUS" & vbCrLf _
            & " INNER JOIN DSDBA.UNITS_OF_MEASURE UOM" & vbCrLf _
            & " ON UI.UOM_CODE = UOM.UOM_CODE" & vbCrLf _
            & " WHERE U.DOCUMENT_NO = @DocNumber" & vbCrLf _
            & " AND UI.PARENT_ITEM_ID = UI.ITEM_ID" & vbCrLf _
            & " UNION"
        ' This half returns component lines. Their tag of 2 sorts them after the parent line that
        ' shares their PARENT_ITEM_SEQ.
        strQuery = strQuery _
            & " SELECT 2, UI.PARENT_ITEM_SEQ, U.UPDATE_NO AS 'UpdateNumber'," & vbCrLf _
            & " U.DOCUMENT_DATE AS 'UpdateDate'," & vbCrLf _
            & " U.START_DATE AS 'UpdateStartDate'," & vbCrLf _
            & " U.END_DATE AS 'UpdateEndDate'," & vbCrLf _
            & " S.DESCRIPTION AS 'UpdateStatus'," & vbCrLf _
            & " U.COMMENTS AS 'UpdateComments'," & vbCrLf _
            & " UI.ITEM_ID AS 'UpdateItemID'," & vbCrLf _
            & " UI.REPLICA_ITEM_SEQ AS 'UpdateItemSeq'," & vbCrLf _
            & " UI.DESCRIPTION AS 'UpdateItemDescription'," & vbCrLf _
            & " UI.OUTSTANDING_QTY AS 'UpdateItemQtyBefore'," & vbCrLf _
            & " UI.MANUFACTURED_QTY AS 'UpdateItemQtyMade'," & vbCrLf _
            & " UI.REMAINING_QTY AS 'UpdateItemQtyAfter'," & vbCrLf _
            & " UOM.DESCRIPTION AS 'UpdateItemUoM'," & vbCrLf _
            & " ISNULL(UI.PRICE,0) AS 'UpdateItemPrice'" & vbCrLf _
            & " FROM DSDBA.WRKS_ORD_UPDATES U" & vbCrLf _
            & " INNER JOIN DSDBA.WRKS_ORD_UPD_ITEMS UI" & vbCrLf _
            & " ON U.DOCUMENT_NO = UI.DOCUMENT_NO" & vbCrLf _
            & " AND U.UPDATE_NO = UI.UPDATE_NO" & vbCrLf _
            & " INNER JOIN DSDBA.DOC_STATUS S" & vbCrLf _
            & " ON U.STATUS = S.STATUS" & vbCrLf _
            & " INNER JOIN DSDBA.UNITS_OF_MEASURE UOM" & vbCrLf _
            & " ON UI.UOM_CODE = UOM.UOM_CODE" & vbCrLf _
            & " WHERE U.DOCUMENT_NO = @DocNumber" & vbCrLf _
            & " AND UI.PARENT_ITEM_ID <> UI.ITEM_ID" & vbCrLf
        ' The ORDER BY covers the whole union and works by position: 3 is UpdateNumber, 2 is
        ' PARENT_ITEM_SEQ, 1 is the tag, 8 is UpdateComments and 9 is UpdateItemID. Comments are
        ' the same for every line of one update, so item ID settles ties. For update 3, the parent
        ' line with sequence 1 comes first, then its components by item ID, then parent sequence
        ' 2.
        strQuery = strQuery _
            & " ORDER BY 3, 2, 1, 8, 9"
        cnData.ConnectionString = dl.ConnectString
        ' Open is outside the Try, so connection failures reach the caller, as query failures do.
        cnData.Open()
        ' Fill leaves the already-open connection open. The Finally closes it whether Fill
        ' succeeds or throws, and any exception then passes on to the caller.
        Try
            Dim cmdGetData As New SqlCommand(strQuery, cnData)
            ' A Nothing document number is sent as an empty string, so it matches only updates
            ' whose DOCUMENT_NO is empty.
            cmdGetData.Parameters.AddWithValue("@DocNumber", If(strDocNumber, ""))
            Dim dapGetData As New SqlDataAdapter
            ds = New DataSet("dsPrint")
            dapGetData.SelectCommand = cmdGetData
            dapGetData.Fill(ds, "Print")
            dapGetData = Nothing
        Finally
            cnData.Close()
        End Try
        Return ds

    End Function
End Class
