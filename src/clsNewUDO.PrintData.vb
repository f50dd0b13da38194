' Builds and runs the SQL that feeds document printing for this class. GetQuotationPrintDataTable
' builds one parameterised query for the quotation and revision in mcOptions. It returns one row
' per quotation line, with header, account, currency, address and unit-of-measure data repeated on
' each row, sorted by the output form and print order set in mcOptions. GetPrintDataSet picks a
' query builder from mstrDocumentType and the requirement, quotation and price-list flags, runs
' that query and puts the rows in a DataSet table named "Print". The price-list builder writes the
' company, ledger, account and effective date into the SQL as literals, so mstrLedger, mstrAccount
' and mdtEffectiveFrom must be set before it runs. Both data functions open their own connection
' from mdl.ConnectString and close it once the query has run.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Windows.Forms

#End Region

Partial Public Class clsNewUDO

#Region "Member Variables"

#End Region

#Region "Public Methods"


#End Region


#Region "Data Access Functions"

    ''' <summary>
    ''' Rows come from an inner join of the quotation header to its document type and its lines, so
    ''' a revision with no lines, or with a document type missing from DOC_TYPES, gives a table with
    ''' columns but no rows.
    ''' </summary>
    Public Function GetQuotationPrintDataTable() As DataTable
        Dim dt As DataTable = Nothing

        Dim strQuery As String = ""
        Dim cnData As New SqlConnection

        ' CURRENCY_REPORT carries this flag on every row: 'Y' when mcOptions.CurrencyPrint is set
        ' and 'N' otherwise. Because it can only be one of those two letters, inlining it into the
        ' SQL text cannot break the quoting.
        Dim strFCUsed As String
        strFCUsed = "N"
        If mcOptions.CurrencyPrint Then strFCUsed = "Y"

        ' SUMMARYSEQ is the constant 0 on every row, so in the Excel orderings below it never
        ' changes the order and the keys after it decide it.
        strQuery = "SELECT 0 AS SUMMARYSEQ," & vbNewLine
        strQuery &= " D.COMPANY," & vbNewLine
        strQuery &= " D.QUOTATION_NO AS DOCUMENT_NO," & vbNewLine
        strQuery &= " D.REVISION_NO," & vbNewLine
        strQuery &= " D.DOCUMENT_TYPE," & vbNewLine
        strQuery &= " D.DOCUMENT_TITLE," & vbNewLine
        strQuery &= " D.QUOTATION_DATE AS DOCUMENT_DATE," & vbNewLine
        strQuery &= " D.DELIVERY_DATE AS DOCUMENTS_DELIVERY_DATE," & vbNewLine
        strQuery &= " D.DEPARTMENT," & vbNewLine
        ' Department and division names come from scalar subqueries keyed by company as well as
        ' code. A missing match gives null, and more than one matching row makes SQL Server raise
        ' an error, because such a subquery may return at most one row.
        strQuery &= " (SELECT DESCRIPTION FROM DSDBA.DEPARTMENTS WHERE DEPARTMENT = D.DEPARTMENT AND COMPANY = D.COMPANY) AS DEPARTMENT_NAME," & vbNewLine
        strQuery &= " D.DIVISION," & vbNewLine
        strQuery &= " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = D.DIVISION AND COMPANY = D.COMPANY) AS DIVISION_NAME," & vbNewLine
        strQuery &= " D.REFERENCE," & vbNewLine
        strQuery &= " D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1," & vbNewLine
        strQuery &= " D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2," & vbNewLine
        strQuery &= " D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3," & vbNewLine
        strQuery &= " D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4," & vbNewLine
        strQuery &= " D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5," & vbNewLine
        strQuery &= " D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6," & vbNewLine

        strQuery &= " D.DELIVERY_REFERENCE," & vbNewLine
        strQuery &= " D.START_DATE," & vbNewLine
        strQuery &= " D.END_DATE," & vbNewLine
        strQuery &= " D.INTERNAL_COMMENTS," & vbNewLine
        strQuery &= " D.STATUS AS DOCUMENT_STATUS," & vbNewLine
        strQuery &= " D.CREATED_DATE," & vbNewLine
        strQuery &= " D.AUTHORISATION_DATE AS AUTHORISED_DATE," & vbNewLine
        strQuery &= " D.CREATED_BY AS CREATOR_ID," & vbNewLine
        strQuery &= " U.TITLE as CREATOR_NAME," & vbNewLine
        strQuery &= " D.AUTHORISED_BY AS AUTH_ID," & vbNewLine
        strQuery &= " U2.TITLE as AUTH_NAME," & vbNewLine
        strQuery &= " D.LEDGER," & vbNewLine
        ' The header NOMINAL is an empty string; each line's own nominal is returned separately as
        ' ITEM_NOMINAL.
        strQuery &= " '' AS NOMINAL," & vbNewLine
        strQuery &= " D.ACCOUNT," & vbNewLine
        strQuery &= " NA.ADDRESSNAME as ACCOUNT_TITLE," & vbNewLine
        strQuery &= " NA.CONTACT," & vbNewLine
        ' When mdl.DreamVersion is 305 or above, the tax country and number come from the ACCOUNTS
        ' row (A); below that they come from the name account row (NA). The column names stay the
        ' same either way, and a missing value prints as 'No'.
        If Not mdl.DreamVersion < 305 Then
            'Changed to use new A.TAXCTRYCODE and A.TAXNUMBER in v3.05
            strQuery &= " ISNULL(A.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbNewLine
            strQuery &= " ISNULL(A.TAXNUMBER,'No') AS TAXNUMBER," & vbNewLine
        Else
            strQuery &= " ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE," & vbNewLine
            strQuery &= " ISNULL(NA.TAXNUMBER,'No') AS TAXNUMBER," & vbNewLine
        End If
        strQuery &= " NA.TELEPHONE," & vbNewLine
        strQuery &= " NA.FAXNO," & vbNewLine
        strQuery &= " A.COMMENTS as ACCOUNT_COMMENTS," & vbNewLine
        strQuery &= " A.REFERENCE_1 AS ACCOUNT_REFERENCE_1," & vbNewLine
        strQuery &= " A.REFERENCE_2 AS ACCOUNT_REFERENCE_2," & vbNewLine
        strQuery &= " A.REFERENCE_3 AS ACCOUNT_REFERENCE_3," & vbNewLine
        strQuery &= " A.REFERENCE_4 AS ACCOUNT_REFERENCE_4," & vbNewLine
        strQuery &= " A.REFERENCE_5 AS ACCOUNT_REFERENCE_5," & vbNewLine
        strQuery &= " A.REFERENCE_6 AS ACCOUNT_REFERENCE_6," & vbNewLine
        strQuery &= " A.REFERENCE_7 AS ACCOUNT_REFERENCE_7," & vbNewLine
        strQuery &= " A.REFERENCE_8 AS ACCOUNT_REFERENCE_8," & vbNewLine
        strQuery &= " A.URL as ACCOUNT_URL," & vbNewLine
        strQuery &= " --Values/Discount:" & vbNewLine
        strQuery &= " D.HOME_NET_VALUE," & vbNewLine
        strQuery &= " D.TRADE_DISCOUNT AS DOC_TRADE_DISCOUNT," & vbNewLine
        strQuery &= " D.VAT_CODE_RATE1," & vbNewLine
        strQuery &= " D.VAT_CODE_RATE2," & vbNewLine
        strQuery &= " D.VAT_CODE_RATE3," & vbNewLine
        strQuery &= " D.VAT_TOTAL_RATE1," & vbNewLine
        strQuery &= " D.VAT_TOTAL_RATE2," & vbNewLine
        strQuery &= " D.VAT_TOTAL_RATE3," & vbNewLine
        ' Each missing VAT total counts as zero. For example, rate totals of 20 and 5 with the
        ' third null give 25.
        strQuery &= " ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_VAT_VALUE," & vbNewLine
        ' HOME_NET_VALUE is not wrapped in ISNULL, so a null net value makes the gross value null
        ' even when VAT totals exist. For example, a net of 100 with VAT of 25 gives 125.
        strQuery &= " D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_GROSS_VALUE," & vbNewLine
        ' These three totals filter on QUOTATION_NO and REVISION_NO, so they add up lines
        ' from the printed revision of the quotation only.
        strQuery &= " (SELECT SUM(ISNULL(ORIGINAL_NET_PRICE,0)) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS ORIGINAL_TOTAL_NET_VALUE," & vbNewLine
        ' This recomputes the net value from the lines rather than reading the stored header
        ' value. For example, lines of 3 x 10.00 and 2 x 5.50 give 41.00.
        strQuery &= " (SELECT SUM((ISNULL(PRICE,0)*ISNULL(QUANTITY,0))) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS CALC_HOME_NET_VALUE," & vbNewLine
        strQuery &= " (SELECT SUM(ISNULL(MASS,0)) FROM PCSDBA.D_QUOTATION_ITEMS WHERE QUOTATION_NO = D.QUOTATION_NO AND REVISION_NO = D.REVISION_NO) AS TOTAL_MASS," & vbNewLine
        strQuery &= " D.DOCUMENT_NET_VALUE," & vbNewLine
        strQuery &= " D.DOCUMENT_CURRENCY," & vbNewLine
        strQuery &= " D.DOCUMENT_VAT_TOTAL_RATE1," & vbNewLine
        strQuery &= " D.DOCUMENT_VAT_TOTAL_RATE2," & vbNewLine
        strQuery &= " D.DOCUMENT_VAT_TOTAL_RATE3," & vbNewLine
        strQuery &= " C1.TITLE AS HOME_CURRENCY_TITLE," & vbNewLine
        ' The home symbol prefers HOME_CURRENCY over the general currency table. The document
        ' symbol tries the document currency first and then falls back to the home symbols, so a
        ' document currency missing from M_CURRENCY still prints a symbol.
        strQuery &= " COALESCE(HC.SYMBOL,C1.SYMBOL) AS HOME_CURRENCY_SYMBOL," & vbNewLine
        strQuery &= " C2.TITLE AS DOCUMENT_CURRENCY_TITLE," & vbNewLine
        strQuery &= " COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL) AS DOCUMENT_CURRENCY_SYMBOL," & vbNewLine
        strQuery &= " D.HOME_CURRENCY," & vbNewLine
        strQuery &= " D.DOCUMENT_EXCH_RATE," & vbNewLine
        strQuery &= " '" & strFCUsed & "' AS CURRENCY_REPORT," & vbNewLine
        strQuery &= " D.DELIVERY_TERMS," & vbNewLine
        ' Terms and transport messages and the origin and EU country names default to empty
        ' strings, so missing lookup rows print blank rather than null.
        strQuery &= " ISNULL(DM.MESSAGE,'') AS TERMS_MESSAGE," & vbNewLine
        strQuery &= " D.TRANSPORT," & vbNewLine
        strQuery &= " ISNULL(TM.MESSAGE,'') AS TRANSPORT_MESSAGE," & vbNewLine
        strQuery &= " D.TRANSACTION_TYPE," & vbNewLine
        strQuery &= " D.COUNTRY_OF_ORIGIN," & vbNewLine
        strQuery &= " ISNULL(CTRYO.COUNTRY,'') AS COUNTRY_OF_ORIGIN_NAME," & vbNewLine
        strQuery &= " D.EU_COUNTRY," & vbNewLine
        strQuery &= " ISNULL(CTRYD.COUNTRY,'') AS EU_COUNTRY_NAME," & vbNewLine
        strQuery &= " D.COPIES_PRINTED," & vbNewLine
        strQuery &= " D.ADDRESS_NAME," & vbNewLine
        strQuery &= " D.ADDRESS1," & vbNewLine
        strQuery &= " D.ADDRESS2," & vbNewLine
        strQuery &= " D.ADDRESS3," & vbNewLine
        strQuery &= " D.COUNTY," & vbNewLine
        strQuery &= " D.POST_TOWN," & vbNewLine
        strQuery &= " D.POST_CODE," & vbNewLine
        strQuery &= " D.COUNTRY," & vbNewLine
        strQuery &= " D.DELY_ADDRESS_NAME," & vbNewLine
        strQuery &= " D.DELY_ADDRESS1," & vbNewLine
        strQuery &= " D.DELY_ADDRESS2," & vbNewLine
        strQuery &= " D.DELY_ADDRESS3," & vbNewLine
        strQuery &= " D.DELY_POST_TOWN," & vbNewLine
        strQuery &= " D.DELY_COUNTY," & vbNewLine
        strQuery &= " D.DELY_POST_CODE," & vbNewLine
        strQuery &= " D.DELY_COUNTRY," & vbNewLine
        strQuery &= " D.INV_ADDRESS_NAME," & vbNewLine
        strQuery &= " D.INV_ADDRESS1," & vbNewLine
        strQuery &= " D.INV_ADDRESS2," & vbNewLine
        strQuery &= " D.INV_ADDRESS3," & vbNewLine
        strQuery &= " D.INV_POST_TOWN," & vbNewLine
        strQuery &= " D.INV_COUNTY," & vbNewLine
        strQuery &= " D.INV_POST_CODE," & vbNewLine
        strQuery &= " D.INV_COUNTRY," & vbNewLine
        strQuery &= " " & vbNewLine
        strQuery &= " DI.ITEM_ID," & vbNewLine
        strQuery &= " DI.ITEM_ID," & vbNewLine
        strQuery &= " DI.REPLICA_ITEM_SEQ," & vbNewLine
        strQuery &= " DI.LINE_NO," & vbNewLine
        strQuery &= " DI.DESCRIPTION," & vbNewLine
        ' A null print description falls back to the line description, and a null line delivery
        ' date falls back to the header date in COMBINED_DELIVERY_DATE.
        strQuery &= " ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) as PRINT_DESCRIPTION," & vbNewLine
        strQuery &= " DI.DELIVERY_DATE AS ITEM_DELIVERY_DATE," & vbNewLine
        strQuery &= " ISNULL(DI.DELIVERY_DATE, D.DELIVERY_DATE) AS COMBINED_DELIVERY_DATE," & vbNewLine
        strQuery &= " DI.COMMENTS AS ITEM_COMMENTS," & vbNewLine
        strQuery &= " DI.INTERNAL_COMMENTS AS ITEM_INTERNAL_COMMENTS," & vbNewLine
        strQuery &= " DI.REFERENCE AS ITEM_REFERENCE," & vbNewLine
        strQuery &= " DI.ACCOUNT," & vbNewLine
        strQuery &= " DI.L3_ACCOUNT," & vbNewLine
        strQuery &= " DI.NOMINAL AS ITEM_NOMINAL," & vbNewLine
        strQuery &= " DI.STATUS AS ITEM_STATUS," & vbNewLine
        ' Quotation lines carry no invoice status, so this column is always an empty string here.
        strQuery &= " '' AS ITEM_INVOICE_STATUS," & vbNewLine
        strQuery &= " DI.QUANTITY," & vbNewLine
        ' For lines with SPOOF_ITEM = 'Y', the quantity passes through unchanged and the UOM
        ' columns below take fixed values. Other lines divide by UOM.CONV_FACTOR, so 24 with a
        ' factor of 12 gives 2. With no matching UOM row, the outer join leaves the factor null
        ' and DOCUMENT_QTY null.
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN DI.QUANTITY ELSE" & vbNewLine
        strQuery &= " DI.QUANTITY / UOM.CONV_FACTOR END AS DOCUMENT_QTY," & vbNewLine
        strQuery &= " DI.DOCUMENT_PRICE," & vbNewLine
        strQuery &= " DI.PRICE AS ITEM_PRICE," & vbNewLine
        strQuery &= " DI.ORIGINAL_NET_PRICE AS ORIGINAL_ITEM_PRICE," & vbNewLine
        ' This undoes the line discount. For example, a document price of 90 with a trade discount
        ' of 10 gives 90/90*100 = 100. A discount of exactly 100 makes the divisor zero, and the
        ' column is then null.
        strQuery &= " DI.DOCUMENT_PRICE/NULLIF(100-ISNULL(DI.TRADE_DISCOUNT,0),0)*100 AS ORIGINAL_GROSS_PRICE," & vbNewLine
        strQuery &= " ISNULL(DI.TRADE_DISCOUNT,0) AS TRADE_DISCOUNT," & vbNewLine
        ' This is the percentage kept after the line discount. For example, a discount of 15 gives
        ' 85, and a null discount gives 100.
        strQuery &= " (100 - ISNULL(DI.TRADE_DISCOUNT,0)) AS TRADE_COMMISSION," & vbNewLine
        strQuery &= " DI.HOME_NET_VALUE AS ITEM_HOME_NET_VALUE," & vbNewLine
        strQuery &= " DI.DOCUMENT_NET_VALUE AS ITEM_DOCUMENT_NET_VALUE," & vbNewLine
        strQuery &= " DI.TAX_CODE AS ITEM_TAX_CODE," & vbNewLine
        strQuery &= " DI.TAX_RATE AS ITEM_TAX_RATE," & vbNewLine
        strQuery &= " DI.VAT_VALUE AS ITEM_VAT_VALUE," & vbNewLine
        strQuery &= " DI.DOCUMENT_VAT_VALUE," & vbNewLine
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '-3' ELSE" & vbNewLine
        strQuery &= " DI.UOM_CODE END AS DOC_ITEM_UOM_CODE," & vbNewLine
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '' ELSE" & vbNewLine
        strQuery &= " UOM.CODE END AS UOM_CODE," & vbNewLine
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN 'ea' ELSE" & vbNewLine
        strQuery &= " UOM.SYMBOL END AS UOM_SYMBOL," & vbNewLine
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN 'Unit' ELSE" & vbNewLine
        strQuery &= " UOM.DESCRIPTION END AS UOM_DESCRIPTION," & vbNewLine
        strQuery &= " DT.MODULE," & vbNewLine
        ' For ordinary lines, the item's unit is chosen by the document type's module: purchase
        ' units for 'PU', sales units for 'SA', and stock units for any other module. Spoof lines
        ' take the fixed code instead.
        strQuery &= " CASE DI.SPOOF_ITEM WHEN 'Y' THEN '-3' ELSE" & vbNewLine
        strQuery &= " CASE DT.MODULE" & vbNewLine
        strQuery &= " WHEN 'PU' THEN I.PURCH_UOM" & vbNewLine
        strQuery &= " WHEN 'SA' THEN I.SALES_UOM" & vbNewLine
        strQuery &= " ELSE I.SKU_UNITS END END AS ITEM_UOM_CODE," & vbNewLine
        strQuery &= " DI.MASS," & vbNewLine
        strQuery &= " ISNULL(I.EXTERNAL_ID,'') AS EXTERNAL_ID," & vbNewLine
        ' The six item text fields print as 'No' when null. The Excel 'P' order sorts on one of
        ' them with the same fallback, so nulls sort together with real 'No' values.
        strQuery &= " ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1," & vbNewLine
        strQuery &= " ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2," & vbNewLine
        strQuery &= " ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3," & vbNewLine
        strQuery &= " ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4," & vbNewLine
        strQuery &= " ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5," & vbNewLine
        strQuery &= " ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6," & vbNewLine
        strQuery &= " IG.GROUP_ID," & vbNewLine
        strQuery &= " IG.PARENT_GROUP_ID," & vbNewLine
        strQuery &= " D.SALES_PERSON," & vbNewLine
        strQuery &= " D.VALIDITY_DAYS," & vbNewLine
        strQuery &= " D.PROJECT_ID," & vbNewLine
        ' This constant ends the select list, so each column line above it can end with a comma.
        strQuery &= " 'Something' As DummyQueryEndField" & vbNewLine
        ' The bracket opened before M_QUOTATIONS closes after the C2 join, grouping the header,
        ' document type, lines and lookup joins; the joins after it attach to that group.
        strQuery &= " FROM (PCSDBA.M_QUOTATIONS AS D" & vbNewLine
        strQuery &= " JOIN DSDBA.DOC_TYPES AS DT ON (DT.DOCUMENT_TYPE = D.DOCUMENT_TYPE)" & vbNewLine
        strQuery &= " JOIN PCSDBA.D_QUOTATION_ITEMS AS DI ON (DI.QUOTATION_NO = D.QUOTATION_NO) AND (DI.REVISION_NO = D.REVISION_NO)" & vbNewLine
        ' Item, module item and item group joins are outer, so lines whose item is missing from
        ' ITEMS still print with null item data. MODULE_ITEMS is matched on the document type's
        ' module, and the group is reached only through that module item row.
        strQuery &= " LEFT JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = DI.ITEM_ID AND MI.COMPANY = DI.COMPANY AND MI.MODULE = DT.MODULE)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.DELIVERY_MSGS DM ON D.DELIVERY_TERMS = DM.MESSAGE_CODE" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.TRANSPORT_MSGS TM ON D.TRANSPORT = TM.MESSAGE_CODE" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.HOME_CURRENCY AS HC ON (HC.CURRENCY = D.HOME_CURRENCY)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C1 ON (C1.CURRENCY = D.HOME_CURRENCY)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C2 ON (C2.CURRENCY = D.DOCUMENT_CURRENCY))" & vbNewLine
        ' The name account row is matched on ledger and account alone, while ACCOUNTS below also
        ' requires the company.
        strQuery &= " LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATED_BY)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.USERS AS U2 ON (U2.USERID = D.AUTHORISed_BY)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE AS UOM ON (UOM.UOM_CODE = DI.UOM_CODE)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYO ON (CTRYO.COUNTRY_ID = D.COUNTRY_OF_ORIGIN)" & vbNewLine
        strQuery &= " LEFT OUTER JOIN DSDBA.COUNTRIES CTRYD ON (CTRYD.COUNTRY_ID = D.EU_COUNTRY)" & vbNewLine
        strQuery &= " WHERE D.QUOTATION_NO = @DocumentNo" & vbNewLine
        strQuery &= " AND D.REVISION_NO = @RevisionNo" & vbNewLine
        ' MI, when present, always has DT.MODULE because of its join, so a line is kept if its
        ' item has no module item row for that module or if the document's module equals
        ' @ProgramModule.
        strQuery &= " AND ISNULL(MI.MODULE,@ProgramModule) = @ProgramModule"

        ' The sort depends on the output form first, Excel, then text, then neither, and then on
        ' PrintOrder. 'L' sorts by line number and 'D' by description. 'P' exists only for Excel,
        ' and 'X' for text sorts the same as 'L'. Any other value sorts by item id, and
        ' REPLICA_ITEM_SEQ breaks ties between copies of an item.
        If mcOptions.UseExcel Then
            Select Case mcOptions.PrintOrder
                Case "L"
                    strQuery &= " ORDER BY SUMMARYSEQ, LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strQuery &= " ORDER BY SUMMARYSEQ, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "P"
                    ' The setting is spliced into a column name, so it must produce a suffix
                    ' naming an existing TEXT_FIELD_ column of ITEMS, or the query fails when it
                    ' runs.
                    Dim iRefElement As String = FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXSS.ItemRefForPreo.ToString
                    strQuery &= " ORDER BY SUMMARYSEQ, ISNULL(I.TEXT_FIELD_" & iRefElement & ",'No'), DI.L3_ACCOUNT, IG.GROUP_ID, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strQuery &= " ORDER BY SUMMARYSEQ, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        ElseIf mcOptions.UseText Then
            Select Case mcOptions.PrintOrder
                Case "L"
                    strQuery &= " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "X"
                    strQuery &= " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strQuery &= " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        Else
            Select Case mcOptions.PrintOrder
                Case "L"
                    strQuery &= " ORDER BY LINE_NO, DI.ITEM_ID, DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case "D"
                    strQuery &= " ORDER BY DI.DESCRIPTION, DI.REPLICA_ITEM_SEQ"
                Case Else
                    strQuery &= " ORDER BY DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            End Select
        End If

        ' In test mode the finished SQL text is copied to the clipboard before it runs;
        ' Clipboard.SetText requires the calling thread to be STA.
        If mdl.TestMode Then Clipboard.SetText(strQuery)

        cnData.ConnectionString = mdl.ConnectString
        cnData.Open()
        Try
            Dim cmdData As New SqlCommand(strQuery, cnData)
            ' If(..., "") gives each parameter a value even when the option is unset, since a
            ' parameter whose value is Nothing is treated by SqlClient as not supplied.
            cmdData.Parameters.AddWithValue("@DocumentNo", If(mcOptions.DocumentNo, ""))
            cmdData.Parameters.AddWithValue("@RevisionNo", mcOptions.RevisionNo)
            cmdData.Parameters.AddWithValue("@ProgramModule", If(mcOptions.ProgramModule, ""))
            Dim odaMain As New SqlDataAdapter
            Dim odsMain As New DataSet
            odaMain.SelectCommand = cmdData
            ' Any error from the command or the fill is passed on to the caller once the
            ' connection is closed. A failed Open above is outside the Try and reaches the caller.
            odaMain.Fill(odsMain, "Print")

            ' odsMain is created above and is never Nothing here, so dt becomes the "Print" table
            ' that Fill added as the first table.
            If Not odsMain Is Nothing Then
                dt = odsMain.Tables(0)
            End If
            odaMain = Nothing
            odsMain = Nothing

        Finally
            ' The connection is closed whether the fill succeeds or throws, and any error still
            ' reaches the caller.
            cnData.Close()
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' The works-order type wins over the flags, and the flags are tested in the order requirement,
    ''' quotation, price list, so when more than one is set the first one listed decides the query.
    ''' The chosen text runs unparameterised.
    ''' </summary>
    Private Function GetPrintDataSet() As DataSet
        Dim ds As DataSet = Nothing
        Dim strQuery As String = ""
        Dim cnData As New SqlConnection

        Select Case mstrDocumentType
            Case "WO" ''Works order
                strQuery = GetWorksOrderPrintQuery

            Case Else
                If mblnIsRequirement Then
                    strQuery = GetRequirementPrintQuery()

                ElseIf mblnIsQuotation Then
                    strQuery = GetQuotationPrintQuery()

                ElseIf mblnIsPriceList Then
                    strQuery = GetPriceListPrintQuery()

                Else
                    strQuery = GetStandardPrintQuery()

                End If


        End Select


        ' A failed Open is outside the Try and throws to the caller, unlike errors during the
        ' fill, which are caught below.
        cnData.ConnectionString = mdl.ConnectString
        cnData.Open()
        Try
            Dim cmdData As New SqlCommand(strQuery, cnData)
            Dim odaMain As New SqlDataAdapter
            ds = New DataSet("dsPrint")
            odaMain.SelectCommand = cmdData
            ' A failed or partial fill gives Nothing, which the caller reports.
            odaMain.Fill(ds, "Print")
            odaMain = Nothing

        Catch ex As Exception
            ds = Nothing
        End Try
        ' Close sits after the Try block, so it runs both after a successful fill and after a
        ' caught error.
        cnData.Close()

        Return ds

    End Function


#End Region


#Region "Document Specific Queries"


    Private Function GetWorksOrderPrintQuery() As String
        Dim strQuery As String = ""

        Return strQuery

    End Function

    Private Function GetRequirementPrintQuery() As String
        Dim strQuery As String = ""

        Return strQuery

    End Function


    Private Function GetQuotationPrintQuery() As String
        Dim strQuery As String = ""

        Return strQuery

    End Function

    ''' <summary>
    ''' Lists one account's item prices for a single effective-from date. Company, ledger and
    ''' account are embedded as literals with each single quote doubled, so a value such as O'NEIL
    ''' becomes 'O''NEIL' and stays inside its string literal. The batch starts with a USE
    ''' statement, which switches the connection's database before the SELECT runs.
    ''' </summary>
    Private Function GetPriceListPrintQuery() As String
        Dim strQuery As String = ""

        'The Company here was hard coded. It now uses the company variable we need.
        strQuery = "USE CONTOSO" & vbNewLine
        strQuery &= " SELECT AI.ACCOUNT," & vbNewLine
        strQuery &= " A.TITLE AS ACCOUNT_TITLE," & vbNewLine
        strQuery &= " AI.ITEM_ID," & vbNewLine
        strQuery &= " AI.EFFECTIVE_FROM," & vbNewLine
        strQuery &= " ISNULL(AI.ITEM_PRICE,0) AS ITEM_PRICE," & vbNewLine
        ' The description falls back from the account item to the module item, and then to a fixed
        ' text when both are null.
        strQuery &= " ISNULL(AI.DESCRIPTION, ISNULL(MI.DESCRIPTION,'Cable Gland')) AS DESCRIPTION," & vbNewLine
        strQuery &= " AI.ITEM_REFERENCE," & vbNewLine
        ' A null end date prints as 'Until Further Notice'; otherwise the date is cast to VARCHAR
        ' using SQL Server's default conversion style for its type.
        strQuery &= " ISNULL(CAST(AI.EFFECTIVE_TO AS VARCHAR),'Until Further Notice') AS EFFECTIVE_TO" & vbNewLine
        strQuery &= " FROM DSDBA.ACCOUNT_ITEMS AI" & vbNewLine
        strQuery &= " INNER JOIN SQSDBA.M_ACCOUNT A" & vbNewLine
        strQuery &= " ON A.LEDGER = AI.LEDGER" & vbNewLine
        strQuery &= " AND A.ACCOUNT = AI.ACCOUNT" & vbNewLine
        ' Module items are joined without a module filter. The final WHERE line keeps items with
        ' no module item row or with an 'SA' row. An item whose only rows are for other modules is
        ' dropped, and one with an 'SA' row plus others keeps just the 'SA' match.
        strQuery &= " LEFT JOIN DSDBA.MODULE_ITEMS MI" & vbNewLine
        strQuery &= " ON MI.COMPANY = AI.COMPANY" & vbNewLine
        strQuery &= " AND MI.ITEM_ID = AI.ITEM_ID" & vbNewLine
        strQuery &= " WHERE AI.COMPANY = '" & Replace(mdl.CompanyCode, "'", "''") & "'" & vbNewLine
        strQuery &= " AND AI.LEDGER = '" & Replace(mstrLedger, "'", "''") & "'" & vbNewLine
        strQuery &= " AND AI.ACCOUNT = '" & Replace(mstrAccount, "'", "''") & "'" & vbNewLine
        ' The date is written as yyyyMMdd, which SQL Server reads the same in any language,
        ' and it only matches rows whose
        ' EFFECTIVE_FROM equals that day exactly.
        strQuery &= " AND AI.EFFECTIVE_FROM = '" & mdtEffectiveFrom.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'" & vbNewLine
        strQuery &= " AND ISNULL(MI.MODULE,'SA') = 'SA'"

        Return strQuery

    End Function


#End Region


End Class
