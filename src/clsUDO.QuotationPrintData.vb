' Builds and runs one SQL query that returns the print data for a single quotation revision, as a
' DataSet holding one table named Print. The query text is put together in pieces: a fixed column
' list, a tax column source picked by the logon's DreamVersion, a parameterised filter, and an
' ORDER BY chosen from the print structure's output flags and print order. Header values, totals
' and lookups are repeated on every item row, so a report can group or sum them without further
' queries. The connection is opened only once the text is complete, and it is disposed on every
' path.
Imports FenbeNix.Common
Imports FenbeNix.Common.clsPrintShared
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class clsUDO

#Region "Quotations Printing"

    ''' <summary>
    ''' Builds one row per line item of the requested quotation revision, with every header,
    ''' account, currency and address column repeated on each row. No exception reaches the caller.
    ''' If the connection or the fill fails, the result is Nothing, so callers must check for it.
    ''' </summary>
    Public Shared Function GetQuotationPrintDataset(ByVal dl As clsDatabaseLogon, ByVal stpPrintStructure As clsPrintShared.stPrint) As DataSet
        ' Stays Nothing until the Try creates it, so a failure before or during the fill makes the
        ' method return Nothing.
        Dim dsPrintDetails As DataSet = Nothing
        Dim strSQLQuery As String = ""
        ' Created here but opened only inside the Try; the Finally block disposes it whether or
        ' not the fill succeeds.
        Dim sqlConn As New SqlConnection
        ' Becomes the literal CURRENCY_REPORT column further down, so the report reads the
        ' currency-print choice from every row rather than from a separate parameter.
        Dim strPrintCurrencyReport As String = "N"
        If stpPrintStructure.blnCurrencyPrint = True Then strPrintCurrencyReport = "Y"

        ' SUMMARYSEQ is the constant 0 on every row, so sorting on it in the Excel orderings does
        ' not change the order among these rows.
        strSQLQuery = "SELECT 0 AS SUMMARYSEQ," & vbCrLf
        strSQLQuery += " D.COMPANY," & vbCrLf
        strSQLQuery += " D.QUOTATION_NO AS DOCUMENT_NO," & vbCrLf
        strSQLQuery += " D.REVISION_NO," & vbCrLf
        strSQLQuery += " D.DOCUMENT_TYPE," & vbCrLf
        strSQLQuery += " D.DOCUMENT_TITLE," & vbCrLf
        strSQLQuery += " D.QUOTATION_DATE AS DOCUMENT_DATE," & vbCrLf
        strSQLQuery += " D.DELIVERY_DATE AS DOCUMENTS_DELIVERY_DATE," & vbCrLf
        strSQLQuery += " D.DEPARTMENT," & vbCrLf
        ' These correlated subqueries also match on company, and they yield NULL when no match
        ' exists, so a missing department or division never drops the row.
        strSQLQuery += " (SELECT DESCRIPTION FROM DSDBA.DEPARTMENTS WHERE DEPARTMENT = D.DEPARTMENT AND COMPANY = D.COMPANY) AS DEPARTMENT_NAME," & vbCrLf
        strSQLQuery += " D.DIVISION," & vbCrLf
        strSQLQuery += " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = D.DIVISION AND COMPANY = D.COMPANY) AS DIVISION_NAME," & vbCrLf
        strSQLQuery += " D.REFERENCE," & vbCrLf
        strSQLQuery += " D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1," & vbCrLf
        strSQLQuery += " D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2," & vbCrLf
        strSQLQuery += " D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3," & vbCrLf
        strSQLQuery += " D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4," & vbCrLf
        strSQLQuery += " D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5," & vbCrLf
        strSQLQuery += " D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6," & vbCrLf
        strSQLQuery += " D.DELIVERY_REFERENCE," & vbCrLf
        strSQLQuery += " D.START_DATE," & vbCrLf
        strSQLQuery += " D.END_DATE," & vbCrLf
        strSQLQuery += " D.INTERNAL_COMMENTS," & vbCrLf
        strSQLQuery += " D.STATUS AS DOCUMENT_STATUS," & vbCrLf
        strSQLQuery += " D.CREATED_DATE," & vbCrLf
        strSQLQuery += " D.AUTHORISATION_DATE AS AUTHORISED_DATE," & vbCrLf
        strSQLQuery += " D.CREATED_BY AS CREATOR_ID," & vbCrLf
        strSQLQuery += " U.TITLE as CREATOR_NAME," & vbCrLf
        strSQLQuery += " D.AUTHORISED_BY AS AUTH_ID," & vbCrLf
        strSQLQuery += " U2.TITLE as AUTH_NAME," & vbCrLf
        strSQLQuery += " D.LEDGER," & vbCrLf
        ' NOMINAL is always empty at header level; the item's own nominal is returned as
        ' ITEM_NOMINAL.
        strSQLQuery += " '' AS NOMINAL," & vbCrLf
        strSQLQuery += " D.ACCOUNT," & vbCrLf
        strSQLQuery += " NA.ADDRESSNAME as ACCOUNT_TITLE," & vbCrLf
        strSQLQuery += " NA.CONTACT," & vbCrLf

        ' At DreamVersion 305 or higher the tax country and tax number come from the accounts
        ' table (A); below that they come from the name-account table (NA). The output column
        ' names are the same in both branches, and a missing value prints as 'No'.
        If dl.DreamVersion >= 305 Then
            strSQLQuery += " ISNULL(A.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf
            strSQLQuery += " ISNULL(A.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
        Else
            strSQLQuery += " ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbCrLf
            strSQLQuery += " ISNULL(NA.TAXNUMBER,'No') AS TAXNUMBER," & vbCrLf
        End If

        strSQLQuery += " NA.TELEPHONE," & vbCrLf
        strSQLQuery += " NA.FAXNO," & vbCrLf
        strSQLQuery += " A.COMMENTS as ACCOUNT_COMMENTS," & vbCrLf
        strSQLQuery += " A.REFERENCE_1 AS ACCOUNT_REFERENCE_1," & vbCrLf
        strSQLQuery += " A.REFERENCE_2 AS ACCOUNT_REFERENCE_2," & vbCrLf
        strSQLQuery += " A.REFERENCE_3 AS ACCOUNT_REFERENCE_3," & vbCrLf
        strSQLQuery += " A.REFERENCE_4 AS ACCOUNT_REFERENCE_4," & vbCrLf
        strSQLQuery += " A.REFERENCE_5 AS ACCOUNT_REFERENCE_5," & vbCrLf
        strSQLQuery += " A.REFERENCE_6 AS ACCOUNT_REFERENCE_6," & vbCrLf
        strSQLQuery += " A.REFERENCE_7 AS ACCOUNT_REFERENCE_7," & vbCrLf
        strSQLQuery += " A.REFERENCE_8 AS ACCOUNT_REFERENCE_8," & vbCrLf
        strSQLQuery += " A.URL as ACCOUNT_URL," & vbCrLf
        ' This is an SQL line comment inside the query text, and the vbCrLf ends it. Every
        ' fragment ends with a line break; without one here, the comment would swallow the columns
        ' that follow.
        strSQLQuery += " --Values/Discount:" & vbCrLf
        strSQLQuery += " D.HOME_NET_VALUE," & vbCrLf
        strSQLQuery += " D.TRADE_DISCOUNT AS DOC_TRADE_DISCOUNT," & vbCrLf
        strSQLQuery += " D.VAT_CODE_RATE1," & vbCrLf
        strSQLQuery += " D.VAT_CODE_RATE2," & vbCrLf
        strSQLQuery += " D.VAT_CODE_RATE3," & vbCrLf
        strSQLQuery += " D.VAT_TOTAL_RATE1," & vbCrLf
        strSQLQuery += " D.VAT_TOTAL_RATE2," & vbCrLf
        strSQLQuery += " D.VAT_TOTAL_RATE3," & vbCrLf
        ' ISNULL treats a missing VAT rate total as zero. For example, VAT totals of 20, NULL and
        ' 5 give 25, and a net value of 100 then gives a gross of 125. HOME_NET_VALUE itself is
        ' not wrapped, so a NULL net makes the gross NULL.
        strSQLQuery += " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_VAT_VALUE," & vbCrLf
        strSQLQuery += " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_GROSS_VALUE," & vbCrLf
        ' These three subqueries sum every item of the same quotation and revision, regardless of
        ' the module filter in the WHERE clause. The totals can therefore include items that the
        ' filter removes from the rows. In the price times quantity sums, a NULL counts as zero:
        ' price 10 at quantity 3 plus price 5 at quantity NULL gives 30.
        strSQLQuery += " (SELECT SUM((ISNULL(ORIGINAL_NET_PRICE,0) * ISNULL(QUANTITY,0))) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS ORIGINAL_TOTAL_NET_VALUE," & vbCrLf
        strSQLQuery += " (SELECT SUM((ISNULL(PRICE,0) * ISNULL(QUANTITY,0))) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS CALC_HOME_NET_VALUE," & vbCrLf
        strSQLQuery += " (SELECT SUM(ISNULL(MASS,0)) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS TOTAL_MASS," & vbCrLf
        strSQLQuery += " D.DOCUMENT_NET_VALUE," & vbCrLf
        strSQLQuery += " D.DOCUMENT_CURRENCY," & vbCrLf
        strSQLQuery += " D.DOCUMENT_VAT_TOTAL_RATE1," & vbCrLf
        strSQLQuery += " D.DOCUMENT_VAT_TOTAL_RATE2," & vbCrLf
        strSQLQuery += " D.DOCUMENT_VAT_TOTAL_RATE3," & vbCrLf
        strSQLQuery += " C1.TITLE AS HOME_CURRENCY_TITLE," & vbCrLf
        ' COALESCE takes the first symbol that is not NULL. The home symbol prefers the
        ' home-currency table over the currency master, and the document symbol falls back to the
        ' home symbols when the document currency has none.
        strSQLQuery += " COALESCE(HC.SYMBOL,C1.SYMBOL) AS HOME_CURRENCY_SYMBOL," & vbCrLf
        strSQLQuery += " C2.TITLE AS DOCUMENT_CURRENCY_TITLE," & vbCrLf
        strSQLQuery += " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL) AS DOCUMENT_CURRENCY_SYMBOL," & vbCrLf
        strSQLQuery += " D.HOME_CURRENCY," & vbCrLf
        strSQLQuery += " D.DOCUMENT_EXCH_RATE," & vbCrLf
        strSQLQuery += " '" & strPrintCurrencyReport & "' AS CURRENCY_REPORT," & vbCrLf
        strSQLQuery += " D.DELIVERY_TERMS," & vbCrLf
        ' An unmatched delivery-terms or transport code gives an empty message rather than NULL.
        strSQLQuery += " ISNULL(DM.MESSAGE,'') AS TERMS_MESSAGE," & vbCrLf
        strSQLQuery += " D.TRANSPORT," & vbCrLf
        strSQLQuery += " ISNULL(TM.MESSAGE,'') AS TRANSPORT_MESSAGE," & vbCrLf
        strSQLQuery += " D.TRANSACTION_TYPE," & vbCrLf
        strSQLQuery += " D.COUNTRY_OF_ORIGIN," & vbCrLf
        strSQLQuery += " ISNULL(CTRYO.COUNTRY,'') AS COUNTRY_OF_ORIGIN_NAME," & vbCrLf
        strSQLQuery += " D.EU_COUNTRY," & vbCrLf
        strSQLQuery += " ISNULL(CTRYD.COUNTRY,'') AS EU_COUNTRY_NAME," & vbCrLf
        strSQLQuery += " D.COPIES_PRINTED," & vbCrLf
        strSQLQuery += " D.ADDRESS_NAME," & vbCrLf
        strSQLQuery += " D.ADDRESS1," & vbCrLf
        strSQLQuery += " D.ADDRESS2," & vbCrLf
        strSQLQuery += " D.ADDRESS3," & vbCrLf
        strSQLQuery += " D.COUNTY," & vbCrLf
        strSQLQuery += " D.POST_TOWN," & vbCrLf
        strSQLQuery += " D.POST_CODE," & vbCrLf
        strSQLQuery += " D.COUNTRY," & vbCrLf
        strSQLQuery += " D.DELY_ADDRESS_NAME," & vbCrLf
        strSQLQuery += " D.DELY_ADDRESS1," & vbCrLf
        strSQLQuery += " D.DELY_ADDRESS2," & vbCrLf
        strSQLQuery += " D.DELY_ADDRESS3," & vbCrLf
        strSQLQuery += " D.DELY_POST_TOWN," & vbCrLf
        strSQLQuery += " D.DELY_COUNTY," & vbCrLf
        strSQLQuery += " D.DELY_POST_CODE," & vbCrLf
        strSQLQuery += " D.DELY_COUNTRY," & vbCrLf
        strSQLQuery += " D.INV_ADDRESS_NAME," & vbCrLf
        strSQLQuery += " D.INV_ADDRESS1," & vbCrLf
        strSQLQuery += " D.INV_ADDRESS2," & vbCrLf
        strSQLQuery += " D.INV_ADDRESS3," & vbCrLf
        strSQLQuery += " D.INV_POST_TOWN," & vbCrLf
        strSQLQuery += " D.INV_COUNTY," & vbCrLf
        strSQLQuery += " D.INV_POST_CODE," & vbCrLf
        strSQLQuery += " D.INV_COUNTRY," & vbCrLf
        strSQLQuery += " " & vbCrLf
        strSQLQuery += " DI.ITEM_ID," & vbCrLf
        strSQLQuery += " DI.ITEM_ID," & vbCrLf
        strSQLQuery += " DI.REPLICA_ITEM_SEQ," & vbCrLf
        strSQLQuery += " DI.LINE_NO," & vbCrLf
        strSQLQuery += " DI.DESCRIPTION," & vbCrLf
        ' The print description falls back to the plain description. The combined delivery date
        ' likewise falls back from the item's date to the header's date.
        strSQLQuery += " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) as PRINT_DESCRIPTION," & vbCrLf
        strSQLQuery += " DI.DELIVERY_DATE AS ITEM_DELIVERY_DATE," & vbCrLf
        strSQLQuery += " ISNULL(DI.DELIVERY_DATE, D.DELIVERY_DATE) AS COMBINED_DELIVERY_DATE," & vbCrLf
        strSQLQuery += " DI.COMMENTS AS ITEM_COMMENTS," & vbCrLf
        strSQLQuery += " DI.INTERNAL_COMMENTS AS ITEM_INTERNAL_COMMENTS," & vbCrLf
        strSQLQuery += " DI.REFERENCE AS ITEM_REFERENCE," & vbCrLf
        strSQLQuery += " DI.ACCOUNT," & vbCrLf
        strSQLQuery += " DI.L3_ACCOUNT," & vbCrLf
        strSQLQuery += " DI.NOMINAL AS ITEM_NOMINAL," & vbCrLf
        strSQLQuery += " DI.STATUS AS ITEM_STATUS," & vbCrLf
        strSQLQuery += " '' AS ITEM_INVOICE_STATUS," & vbCrLf
        strSQLQuery += " DI.QUANTITY," & vbCrLf
        ' Items with SPOOF_ITEM 'Y' keep their quantity unchanged; other items are divided by the
        ' unit's conversion factor, so 24 with a factor of 12 gives 2. A missing unit row gives
        ' NULL. A zero factor makes SQL Server raise a divide-by-zero error, which fails the fill
        ' and makes the method return Nothing.
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN DI.QUANTITY ELSE" & vbCrLf
        strSQLQuery += " DI.QUANTITY / UOM.CONV_FACTOR END AS DOCUMENT_QTY," & vbCrLf
        strSQLQuery += " DI.DOCUMENT_PRICE," & vbCrLf
        strSQLQuery += " DI.PRICE AS ITEM_PRICE," & vbCrLf
        strSQLQuery += " DI.ORIGINAL_NET_PRICE AS ORIGINAL_ITEM_PRICE," & vbCrLf
        ' Reverses the trade discount. For example, a price of 90 at 10 percent gives 90 / 90 *
        ' 100 = 100. A 100 percent discount gives NULL.
        strSQLQuery += " DI.DOCUMENT_PRICE/NULLIF(100-ISNULL(DI.TRADE_DISCOUNT,0),0)*100 AS ORIGINAL_GROSS_PRICE," & vbCrLf

        ' TRADE_COMMISSION is the percentage left after the discount: a 10 percent discount gives
        ' 90, and no discount gives 100.
        strSQLQuery += " ISNULL(DI.TRADE_DISCOUNT,0) AS TRADE_DISCOUNT," & vbCrLf
        strSQLQuery += " (100 - ISNULL(DI.TRADE_DISCOUNT,0)) AS TRADE_COMMISSION," & vbCrLf

        strSQLQuery += " DI.HOME_NET_VALUE AS ITEM_HOME_NET_VALUE," & vbCrLf
        strSQLQuery += " DI.DOCUMENT_NET_VALUE AS ITEM_DOCUMENT_NET_VALUE," & vbCrLf
        strSQLQuery += " DI.TAX_CODE AS ITEM_TAX_CODE," & vbCrLf
        strSQLQuery += " DI.TAX_RATE AS ITEM_TAX_RATE," & vbCrLf
        strSQLQuery += " DI.VAT_VALUE AS ITEM_VAT_VALUE," & vbCrLf
        strSQLQuery += " DI.DOCUMENT_VAT_VALUE," & vbCrLf
        ' Spoof items get fixed unit values: document unit code '-3', an empty code, the symbol
        ' 'ea' and the description 'Unit'. This lets them print without a matching
        ' UNITS_OF_MEASURE row.
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '-3' ELSE" & vbCrLf
        strSQLQuery += " DI.UOM_CODE END AS DOC_ITEM_UOM_CODE," & vbCrLf
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '' ELSE" & vbCrLf
        strSQLQuery += " UOM.CODE END AS UOM_CODE," & vbCrLf
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN 'ea' ELSE" & vbCrLf
        strSQLQuery += " UOM.SYMBOL END AS UOM_SYMBOL," & vbCrLf
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN 'Unit' ELSE" & vbCrLf
        strSQLQuery += " UOM.DESCRIPTION END AS UOM_DESCRIPTION," & vbCrLf
        strSQLQuery += " DT.MODULE," & vbCrLf
        ' For items that are not spoof items, the item's unit is chosen by the document type's
        ' module: 'PU' takes the purchase unit, 'SA' the sales unit, and any other module the SKU
        ' units.
        strSQLQuery += " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '-3' ELSE" & vbCrLf
        strSQLQuery += " CASE DT.MODULE" & vbCrLf
        strSQLQuery += " WHEN 'PU' THEN I.PURCH_UOM" & vbCrLf
        strSQLQuery += " WHEN 'SA' THEN I.SALES_UOM" & vbCrLf
        strSQLQuery += " ELSE I.SKU_UNITS END END AS ITEM_UOM_CODE," & vbCrLf
        strSQLQuery += " DI.MASS," & vbCrLf
        strSQLQuery += " ISNULL(I.EXTERNAL_ID,'') AS EXTERNAL_ID," & vbCrLf
        ' The six text fields default to 'No', like the tax fields. Excel print order 'P' sorts on
        ' one of them.
        strSQLQuery += " ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1," & vbCrLf
        strSQLQuery += " ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2," & vbCrLf
        strSQLQuery += " ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3," & vbCrLf
        strSQLQuery += " ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4," & vbCrLf
        strSQLQuery += " ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5," & vbCrLf
        strSQLQuery += " ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6," & vbCrLf
        strSQLQuery += " IG.GROUP_ID," & vbCrLf
        strSQLQuery += " IG.PARENT_GROUP_ID," & vbCrLf
        strSQLQuery += " D.SALES_PERSON," & vbCrLf
        strSQLQuery += " D.VALIDITY_DAYS," & vbCrLf
        strSQLQuery += " D.PROJECT_ID," & vbCrLf
        ' A constant final column, so every column fragment above it can end with a comma.
        strSQLQuery += " 'Something' As DummyQueryEndField" & vbCrLf
        ' The parenthesis opened here closes after the C2 join, and the remaining joins attach to
        ' that grouped result. DOC_TYPES and D_QUOTATION_ITEMS are inner joins, so a quotation
        ' with no items or an unknown document type returns no rows at all.
        strSQLQuery += " FROM (PCSDBA.M_QUOTATIONS AS D" & vbCrLf
        strSQLQuery += " JOIN DSDBA.DOC_TYPES AS DT ON (DT.DOCUMENT_TYPE = D.DOCUMENT_TYPE)" & vbCrLf
        strSQLQuery += " JOIN PCSDBA.D_QUOTATION_ITEMS AS DI ON (DI.QUOTATION_NO = D.QUOTATION_NO) AND (DI.REVISION_NO = D.REVISION_NO)" & vbCrLf
        strSQLQuery += " LEFT JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = DI.ITEM_ID AND MI.COMPANY = DI.COMPANY AND MI.MODULE = DT.MODULE)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.DELIVERY_MSGS DM ON D.DELIVERY_TERMS = DM.MESSAGE_CODE" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.TRANSPORT_MSGS TM ON D.TRANSPORT = TM.MESSAGE_CODE" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.HOME_CURRENCY AS HC ON (HC.CURRENCY = D.HOME_CURRENCY)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C1 ON (C1.CURRENCY = D.HOME_CURRENCY)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C2 ON (C2.CURRENCY = D.DOCUMENT_CURRENCY))" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATED_BY)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.USERS AS U2 ON (U2.USERID = D.AUTHORISed_BY)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE AS UOM ON (UOM.UOM_CODE = DI.UOM_CODE)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYO ON (CTRYO.COUNTRY_ID = D.COUNTRY_OF_ORIGIN)" & vbCrLf
        strSQLQuery += " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYD ON (CTRYD.COUNTRY_ID = D.EU_COUNTRY)" & vbCrLf

        ' These are parameters rather than concatenated values; their values are bound to the
        ' command once the connection is open.
        strSQLQuery += " WHERE D.QUOTATION_NO = @QuotationNo" & vbCrLf
        strSQLQuery += " AND D.REVISION_NO = @RevisionNo" & vbCrLf
        ' An item with no MODULE_ITEMS row passes, because ISNULL substitutes @Module for the
        ' missing module. An item that has such a row passes only when the document type's module
        ' equals @Module, since the join already ties MI.MODULE to DT.MODULE. For example, @Module
        ' 'SA' on a 'PU' document type keeps only the items that have no module row.
        strSQLQuery += " AND ISNULL(MI.MODULE,@Module) = @Module"

        ' Excel output is checked first, so if both the Excel and text flags are set, the Excel
        ' ordering wins. Print order 'L' sorts by line, 'D' by description, and 'P' by a
        ' configured text field; any other code sorts by item ID.
        If stpPrintStructure.blnUseExcel = True Then
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSQLQuery += " ORDER BY SUMMARYSEQ, LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strSQLQuery += " ORDER BY SUMMARYSEQ, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "P"
                    ' Limit to ItemRefForPreo field configured numeric text field
                    Dim stTextField As String = gcPXSS.ItemRefForPreo.ToString
                    ' The configured value is appended to the column name, so a value of 3 sorts
                    ' on I.TEXT_FIELD_3, with missing values sorting as 'No'.
                    strSQLQuery += " ORDER BY SUMMARYSEQ, ISNULL(I.TEXT_FIELD_" & stTextField & ",'No'), DI.L3_ACCOUNT, IG.GROUP_ID, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSQLQuery += " ORDER BY SUMMARYSEQ, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        ElseIf stpPrintStructure.blnUseText = True Then
            ' In text output, 'L' and 'X' give the same line ordering; 'D' is not handled here, so
            ' it falls through to item ID order.
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSQLQuery += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "X"
                    strSQLQuery += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSQLQuery += " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        Else
            ' This is the ordering for output that is neither Excel nor text. It has no 'P' case,
            ' so 'P' sorts by item ID.
            Select Case stpPrintStructure.PrintOrder
                Case "L"
                    strSQLQuery += " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strSQLQuery += " ORDER BY DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strSQLQuery += " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        End If

        Try
            sqlConn.ConnectionString = dl.ConnectString
            sqlConn.Open()
            Dim sqlComm As New SqlCommand(strSQLQuery, sqlConn)
            ' If() turns a Nothing quotation number or module into an empty string. AddWithValue
            ' with Nothing would leave the parameter unsent, and the query would fail.
            sqlComm.Parameters.AddWithValue("@QuotationNo", If(stpPrintStructure.strQuotationNo, ""))
            sqlComm.Parameters.AddWithValue("@RevisionNo", stpPrintStructure.intQuotationRevNo)
            sqlComm.Parameters.AddWithValue("@Module", If(stpPrintStructure.strModule, ""))
            Dim sqlSet As New SqlDataAdapter
            dsPrintDetails = New DataSet("dsPrint")
            sqlSet.SelectCommand = sqlComm
            ' Fill creates the Print table inside the DataSet named dsPrint, with columns named by
            ' the aliases in the query. Fill leaves an already open connection open, which is why
            ' it is closed explicitly afterwards.
            sqlSet.Fill(dsPrintDetails, "Print")
            sqlSet = Nothing
            sqlConn.Close()
        Catch exSql As Exception
            ' A failed or partial fill gives Nothing, which the caller reports.
            dsPrintDetails = Nothing
        Finally
            ' Runs on success and on failure alike, so a connection that opened before the command
            ' failed is still released.
            sqlConn.Dispose()
        End Try
        Return dsPrintDetails
    End Function

#End Region

End Class
