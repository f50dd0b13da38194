' Builds one large SQL SELECT that returns a print row for each item of one document, with the
' document header, supplier account, delivery address and item values combined. It also runs that
' query, and separately runs a stored procedure, to return DataTables.
' GetSimpleDocumentPrintDataTable calls GetSimpleDocumentPrintQuery and fills the result through a
' new connection made from the connect string of the clsDatabaseLogon it is given. The shape of
' the query depends on two inputs: whether the document type is "PO", and whether the document
' number starts with "JQPO". Both data methods catch fill errors, show a message only in TestMode
' and return Nothing, so callers must test for Nothing.
#Region " Imports "

Imports FenbeNix.Common
Imports FenbeNix.Dot.Net

#End Region

''' <summary>
''' Holds only Shared functions and no fields, so calls share no state and may come in any order.
''' </summary>
Public Class clsUDOQueries

#Region " GetSimpleDocumentPrintQuery "

	''' <summary>
	''' Appends the select list fragment by fragment, then the FROM and WHERE clauses. Header
	''' columns repeat on every row, because the inner join to the items gives one row per item.
	''' Many columns are constants or blanks. Only strDocumentNo reaches the WHERE clause;
	''' strDocumentType only decides which columns and joins are emitted.
	''' </summary>
	Public Shared Function GetSimpleDocumentPrintQuery(ByVal strDocumentNo As String, ByVal strDocumentType As String) As String
		Dim strSQL As String = "SELECT 0 AS SUMMARYSEQ," & vbCrLf
		strSQL &= " 'MAIN' AS COMPANY," & vbCrLf
		strSQL &= " CAST(D.Document_No AS VARCHAR) AS DOCUMENT_NO," & vbCrLf
		strSQL &= " 'PO' AS DOCUMENT_TYPE," & vbCrLf
		strSQL &= " 'Purchase Order' AS DOCUMENT_TITLE," & vbCrLf
		strSQL &= " D.Document_Date AS DOCUMENT_DATE," & vbCrLf
		strSQL &= " D.Delivery_Date AS DOCUMENTS_DELIVERY_DATE," & vbCrLf
		strSQL &= " '' AS DEPARTMENT," & vbCrLf
		strSQL &= " '' AS DEPARTMENT_NAME," & vbCrLf
		strSQL &= " '' AS DIVISION," & vbCrLf
		strSQL &= " '' AS DIVISION_NAME," & vbCrLf
		strSQL &= " '' AS REFERENCE," & vbCrLf
		strSQL &= " C.ContractNo AS DOCUMENTS_REFERENCE_1," & vbCrLf
		strSQL &= " '' AS DOCUMENTS_REFERENCE_2," & vbCrLf
		strSQL &= " '' AS DOCUMENTS_REFERENCE_3," & vbCrLf
		strSQL &= " '' AS DOCUMENTS_REFERENCE_4," & vbCrLf
		strSQL &= " '' AS DOCUMENTS_REFERENCE_5," & vbCrLf
		strSQL &= " '' AS DOCUMENTS_REFERENCE_6," & vbCrLf
		strSQL &= " D.DELIVERY_REFERENCE," & vbCrLf
		strSQL &= " NULL AS START_DATE," & vbCrLf
		strSQL &= " NULL AS END_DATE," & vbCrLf
		strSQL &= " NULL AS CONTRACT_START," & vbCrLf
		strSQL &= " NULL AS CONTRACT_END," & vbCrLf
		strSQL &= " D.SEP_COMMENTS AS DOCUMENT_COMMENTS," & vbCrLf
		strSQL &= " '' AS INTERNAL_COMMENTS," & vbCrLf
		strSQL &= " D.Status AS DOCUMENT_STATUS," & vbCrLf
		strSQL &= " '' AS INVOICE_STATUS," & vbCrLf
		strSQL &= " NULL AS POSTED_DATE," & vbCrLf
		strSQL &= " NULL AS DUE_DATE," & vbCrLf
		strSQL &= " NULL AS AUTHORISED_DATE," & vbCrLf
		strSQL &= " D.Created_Date," & vbCrLf
		strSQL &= " D.Creator AS CREATOR_ID," & vbCrLf
		strSQL &= " U.WindowsLogin AS CREATOR_NAME," & vbCrLf
		strSQL &= " '' AS AUTH_ID," & vbCrLf
		strSQL &= " '' AS AUTH_NAME," & vbCrLf

		' Columns from alias A exist only when the type is "PO", because the join that defines A
		' is added under the same test further down. The three PO tests must stay in step, or the
		' server is sent an alias that is absent from FROM.
		If strDocumentType = "PO" Then
			strSQL &= " A.LEDGER," & vbCrLf
			strSQL &= " '' AS NOMINAL," & vbCrLf
			strSQL &= " A.ACCOUNT," & vbCrLf
			' The "JQPO" prefix chooses between two account tables with different column names,
			' TITLE versus Name. The same prefix test recurs in the address block and in the join,
			' and all three must agree.
			If Left(strDocumentNo, 4) = "JQPO" Then
				strSQL &= " A.TITLE AS ACCOUNT_TITLE," & vbCrLf
			Else
				strSQL &= " A.Name AS ACCOUNT_TITLE," & vbCrLf
			End If
			strSQL &= " A.CONTACT," & vbCrLf
			strSQL &= " '' AS TAXCTRYCODE," & vbCrLf
			strSQL &= " '' AS TAXNUMBER," & vbCrLf
			strSQL &= " A.TELEPHONE," & vbCrLf
			strSQL &= " A.FAXNO," & vbCrLf
		Else
			strSQL &= " '' AS LEDGER," & vbCrLf
			strSQL &= " '' AS NOMINAL," & vbCrLf
			strSQL &= " '' AS ACCOUNT," & vbCrLf
			strSQL &= " 'JALTEVIA Stores' AS ACCOUNT_TITLE," & vbCrLf
			strSQL &= " '' AS CONTACT," & vbCrLf
			strSQL &= " '' AS TAXCTRYCODE," & vbCrLf
			strSQL &= " '' AS TAXNUMBER," & vbCrLf
			strSQL &= " '' AS TELEPHONE," & vbCrLf
			strSQL &= " '' AS FAXNO," & vbCrLf

		End If

		strSQL &= " '' AS ACCOUNT_COMMENTS," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_1," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_2," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_3," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_4," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_5," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_6," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_7," & vbCrLf
		strSQL &= " '' AS ACCOUNT_REFERENCE_8," & vbCrLf
		strSQL &= " '' AS ACCOUNT_URL," & vbCrLf
		' A correlated subquery sums Price * Quantity over every item of the document, so each
		' item row carries the whole document total. For example, items 10 × 3 and 5 × 2 give 40
		' on both rows.
		strSQL &= " (SELECT SUM(Price * Quantity) FROM dbo.V_Document_Items WHERE Document_No = D.Document_No) AS HOME_NET_VALUE," & vbCrLf
		strSQL &= " 0 AS NET_RETAIL_VALUE," & vbCrLf
		strSQL &= " 0 AS DOC_TRADE_DISCOUNT," & vbCrLf
		strSQL &= " 0 AS SETTLEMENT_SEQNO," & vbCrLf
		strSQL &= " 'STD' AS VAT_CODE_RATE1," & vbCrLf
		strSQL &= " '' AS VAT_CODE_RATE2," & vbCrLf
		strSQL &= " '' AS VAT_CODE_RATE3," & vbCrLf
		strSQL &= " 0 AS VAT_TOTAL_RATE1," & vbCrLf
		strSQL &= " 0 AS VAT_TOTAL_RATE2," & vbCrLf
		strSQL &= " 0 AS VAT_TOTAL_RATE3," & vbCrLf
		strSQL &= " 0 AS HOME_VAT_VALUE," & vbCrLf
		' Adding 0 leaves the net sum unchanged, so the gross values equal the net value, matching
		' the zero VAT totals emitted above.
		strSQL &= " (SELECT SUM(Price * Quantity) FROM dbo.V_Document_Items WHERE Document_No = D.Document_No) + 0 AS HOME_GROSS_VALUE," & vbCrLf
		strSQL &= " (SELECT SUM(Price * Quantity) FROM dbo.V_Document_Items WHERE Document_No = D.Document_No) + 0 AS DOCUMENT_GROSS_VALUE," & vbCrLf
		strSQL &= " 0 AS ORIGINAL_TOTAL_NET_VALUE," & vbCrLf
		strSQL &= " 0 AS CALC_HOME_NET_VALUE," & vbCrLf
		strSQL &= " 0 AS TOTAL_MASS," & vbCrLf
		strSQL &= " 0 AS TOTAL_NET_VALUE_EX_CARR," & vbCrLf
		strSQL &= " 0 AS TOTAL_NET_VALUE_CARR," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_NET_VALUE_EX_CARR," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_NET_VALUE_CARR," & vbCrLf
		' This uses the same document-wide sum as HOME_NET_VALUE. With the exchange rate fixed at
		' 1.0 below, the document and home values are always identical.
		strSQL &= " (SELECT SUM(Price * Quantity) FROM dbo.V_Document_Items WHERE Document_No = D.Document_No) AS DOCUMENT_NET_VALUE," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_CURRENCY," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_VAT_TOTAL_RATE1," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_VAT_TOTAL_RATE2," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_VAT_TOTAL_RATE3," & vbCrLf
		strSQL &= " 'Sterling' AS HOME_CURRENCY_TITLE," & vbCrLf
		strSQL &= " '£' AS HOME_CURRENCY_SYMBOL," & vbCrLf
		strSQL &= " 'Sterling' AS DOCUMENT_CURRENCY_TITLE," & vbCrLf
		strSQL &= " '£' AS DOCUMENT_CURRENCY_SYMBOL," & vbCrLf
		strSQL &= " 'GBP' AS HOME_CURRENCY," & vbCrLf
		strSQL &= " 1.0 AS DOCUMENT_EXCH_RATE," & vbCrLf
		strSQL &= " '' AS STOCK_LOCATION," & vbCrLf
		strSQL &= " '' AS STOCK_SUBLOCATION," & vbCrLf
		strSQL &= " '' AS TRANSF_FROM_LOC," & vbCrLf
		strSQL &= " '' AS TRANSF_FROM_SUBLOC," & vbCrLf
		strSQL &= " '' AS OBJECTS," & vbCrLf
		strSQL &= " '' AS DELIVERY_TERMS," & vbCrLf
		strSQL &= " '' AS TERMS_MESSAGE," & vbCrLf
		strSQL &= " '' AS TRANSPORT," & vbCrLf
		strSQL &= " '' AS TRANSPORT_MESSAGE," & vbCrLf
		strSQL &= " '' AS TRANSACTION_TYPE," & vbCrLf
		strSQL &= " '' AS COUNTRY_OF_ORIGIN," & vbCrLf
		strSQL &= " '' AS EU_COUNTRY," & vbCrLf
		strSQL &= " '' AS PACKED_WITH_DOC," & vbCrLf
		strSQL &= " '' AS REQUISITIONER," & vbCrLf
		strSQL &= " '' AS PARENT_DOCUMENT_NO," & vbCrLf
		strSQL &= " '' AS REPLACES_DOC_NO," & vbCrLf
		strSQL &= " 0 AS COPIES_PRINTED," & vbCrLf
		strSQL &= " '' AS PROJECT1," & vbCrLf
		strSQL &= " '' AS PROJECT2," & vbCrLf
		strSQL &= " '' AS PROJECT3," & vbCrLf

		' The supplier address follows the same PO and prefix split as the account columns. Only
		' the name, first line and postcode are filled; the other address parts are blank.
		If strDocumentType = "PO" Then
			If Left(strDocumentNo, 4) = "JQPO" Then
				strSQL &= " A.ADDRESSNAME AS ADDRESS_NAME," & vbCrLf
				strSQL &= " A.ADDRESS1," & vbCrLf
			Else
				strSQL &= " A.Name AS ADDRESS_NAME," & vbCrLf
				strSQL &= " A.Address AS ADDRESS1," & vbCrLf
			End If
			strSQL &= " '' AS ADDRESS2," & vbCrLf
			strSQL &= " '' AS ADDRESS3," & vbCrLf
			strSQL &= " '' AS COUNTY," & vbCrLf
			strSQL &= " '' AS POST_TOWN," & vbCrLf
			If Left(strDocumentNo, 4) = "JQPO" Then
				' The two postcode parts are joined with a space, so "AB1" and "2CD" give "AB1
				' 2CD". Under SQL Server's default null handling, a NULL in either part makes the
				' whole result NULL.
				strSQL &= " A.POSTCODE1 + ' ' + POSTCODE2 AS POST_CODE," & vbCrLf
			Else
				strSQL &= " A.Postcode AS POST_CODE," & vbCrLf
			End If
			strSQL &= " '' AS COUNTRY," & vbCrLf
		Else

			strSQL &= " '' AS ADDRESS_NAME," & vbCrLf
			strSQL &= " '' AS ADDRESS1," & vbCrLf
			strSQL &= " '' AS ADDRESS2," & vbCrLf
			strSQL &= " '' AS ADDRESS3," & vbCrLf
			strSQL &= " '' AS COUNTY," & vbCrLf
			strSQL &= " '' AS POST_TOWN," & vbCrLf
			strSQL &= " '' AS POST_CODE," & vbCrLf
			strSQL &= " '' AS COUNTRY," & vbCrLf
		End If

		' When IDType is 'Developer', the delivery address comes from fields stored on the
		' document itself; otherwise it comes from the left-joined DAD row. If no DAD row matches,
		' these columns are NULL.
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_ADDRESS_NAME ELSE DAD.ADDRESS_NAME END AS DELY_ADDRESS_NAME," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_ADDRESS1 ELSE DAD.ADDRESS1 END AS DELY_ADDRESS1," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_ADDRESS2 ELSE DAD.ADDRESS2 END AS DELY_ADDRESS2," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_ADDRESS3 ELSE DAD.ADDRESS3 END AS DELY_ADDRESS3," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_POST_TOWN ELSE DAD.POST_TOWN END AS DELY_POST_TOWN," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_POST_CODE ELSE DAD.POSTCODE END AS DELY_POST_CODE," & vbCrLf
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN D.DELY_COUNTY ELSE DAD.COUNTY END AS DELY_COUNTY," & vbCrLf
		' The developer path has no country field, so a blank is emitted in its place.
		strSQL &= " CASE D.IDType WHEN 'Developer' THEN '' ELSE DAD.COUNTRY END AS DELY_COUNTRY," & vbCrLf

		' The invoice address is a fixed literal, the same for every document.
		strSQL &= " 'Northgate Services Ltd' AS INV_ADDRESS_NAME," & vbCrLf
		strSQL &= " 'Unit 9' AS INV_ADDRESS1," & vbCrLf
		strSQL &= " 'Beacon Park' AS INV_ADDRESS2," & vbCrLf
		strSQL &= " '' AS INV_ADDRESS3," & vbCrLf
		strSQL &= " 'SAMPLETOWN' AS INV_POST_TOWN," & vbCrLf
		strSQL &= " '' AS INV_COUNTY," & vbCrLf
		strSQL &= " 'AB1 2CD' AS INV_POST_CODE," & vbCrLf
		strSQL &= " '' AS INV_COUNTRY," & vbCrLf
		strSQL &= " '' AS TAG_VALUE," & vbCrLf
		strSQL &= " '' AS INV_TAG_VALUE," & vbCrLf
		strSQL &= " '' AS DELY_TAG_VALUE," & vbCrLf
		' From here on the columns are per item, taken from the DI row that produced this result
		' row.
		strSQL &= " DI.ITEM_ID," & vbCrLf
		strSQL &= " 0 AS REPLICA_ITEM_SEQ," & vbCrLf
		strSQL &= " 0 AS LINE_NO," & vbCrLf
		strSQL &= " DI.DESCRIPTION," & vbCrLf
		strSQL &= " DI.DESCRIPTION AS PRINT_DESCRIPTION," & vbCrLf
		strSQL &= " NULL AS ITEM_DELIVERY_DATE," & vbCrLf
		strSQL &= " DI.AdditionalInformation AS ITEM_COMMENTS," & vbCrLf
		strSQL &= " '' AS ITEM_INTERNAL_COMMENTS," & vbCrLf
		strSQL &= " DI.ITEM_ID AS ITEM_REFERENCE," & vbCrLf
		strSQL &= " '' AS ITEM_DEPARTMENT," & vbCrLf
		strSQL &= " '' AS ACCOUNT," & vbCrLf
		strSQL &= " '' AS L3_ACCOUNT," & vbCrLf
		strSQL &= " '' AS ITEM_NOMINAL," & vbCrLf
		strSQL &= " '' AS ITEM_STATUS," & vbCrLf
		strSQL &= " '' AS ITEM_INVOICE_STATUS," & vbCrLf
		strSQL &= " DI.QUANTITY," & vbCrLf
		strSQL &= " DI.QUANTITY AS DOCUMENT_QTY," & vbCrLf
		strSQL &= " 0 AS DELIVERED_QTY," & vbCrLf
		strSQL &= " 0 AS OUTSTANDING_QTY," & vbCrLf
		strSQL &= " 0 AS MANUFACTURED_QTY," & vbCrLf
		strSQL &= " 0 AS STOCKTAKE_QTY," & vbCrLf
		strSQL &= " 0 AS PARENT_UNDELIVERED," & vbCrLf
		strSQL &= " DI.PRICE AS DOCUMENT_PRICE," & vbCrLf
		strSQL &= " DI.PRICE AS ITEM_PRICE," & vbCrLf
		strSQL &= " DI.PRICE AS ORIGINAL_ITEM_PRICE," & vbCrLf
		strSQL &= " 0 AS TRADE_COMMISSION," & vbCrLf
		strSQL &= " 0 AS NET_RETAIL_PRICE," & vbCrLf
		' Each line value is price × quantity, repeated under four names. For example, price 10
		' and quantity 3 give 30 in each.
		strSQL &= " DI.PRICE * DI.QUANTITY AS ITEM_HOME_NET_VALUE," & vbCrLf
		strSQL &= " DI.PRICE * DI.QUANTITY AS ITEM_DOCUMENT_NET_VALUE," & vbCrLf
		strSQL &= " DI.PRICE * DI.QUANTITY AS ITEM_HOME_PREDISC_VALUE," & vbCrLf
		strSQL &= " DI.PRICE * DI.QUANTITY AS ITEM_DOCUMENT_PREDISC_VALUE," & vbCrLf
		strSQL &= " 'Std' AS ITEM_TAX_CODE," & vbCrLf
		' The tax rate is fixed at 0.2 for every line, and line VAT is 0.2 × price × quantity. The
		' 10 × 3 line above gets a VAT value of 6.
		strSQL &= " 0.2 AS ITEM_TAX_RATE," & vbCrLf
		strSQL &= " 0.2 * DI.Price * DI.Quantity AS ITEM_VAT_VALUE," & vbCrLf
		strSQL &= " 0 AS DOCUMENT_VAT_VALUE," & vbCrLf
		strSQL &= " DI.UOM_CODE AS DOC_ITEM_UOM_CODE," & vbCrLf
		strSQL &= " '' AS UOM_CODE," & vbCrLf
		strSQL &= " '' AS UOM_SYMBOL," & vbCrLf
		strSQL &= " '' AS UOM_DESCRIPTION," & vbCrLf
		strSQL &= " '' AS MODULE," & vbCrLf
		strSQL &= " ''," & vbCrLf
		strSQL &= " '' AS STOCK_SUBLOCATION," & vbCrLf
		strSQL &= " '' AS TRANSF_FROM_SUBLOC," & vbCrLf
		strSQL &= " '' AS ITEM_LOCATION," & vbCrLf
		strSQL &= " '' AS TF_ITEM_LOCATION," & vbCrLf
		strSQL &= " '' AS OBJECTS," & vbCrLf
		strSQL &= " '' AS SPEC_ID," & vbCrLf
		strSQL &= " 0 AS MASS," & vbCrLf
		strSQL &= " '' ITEM_COUNTRY_OF_ORIGIN," & vbCrLf
		strSQL &= " '' AS COMMODITY_CODE," & vbCrLf
		strSQL &= " '' AS REQUISITIONER," & vbCrLf
		strSQL &= " NULL AS REQUIRED_BY," & vbCrLf
		strSQL &= " '' AS PARENT_DOCUMENT_NO," & vbCrLf
		strSQL &= " '' AS BATCH_NO," & vbCrLf
		strSQL &= " 'N' AS MULTIPLE_BATCHES," & vbCrLf
		strSQL &= " '' AS EXTERNAL_ID," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_1," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_2," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_3," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_4," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_5," & vbCrLf
		strSQL &= " '' AS TEXT_FIELD_6," & vbCrLf
		strSQL &= " 0 AS RETAIL_PRICE," & vbCrLf
		strSQL &= " 0 AS GROUP_ID," & vbCrLf
		strSQL &= " 0 AS PARENT_GROUP_ID," & vbCrLf
		strSQL &= " DI.REFERENCE AS ACCOUNT_ITEM_REFERENCE," & vbCrLf
		strSQL &= " NULL AS EFFECTIVE_FROM," & vbCrLf
		strSQL &= " NULL AS EFFECTIVE_TO," & vbCrLf
		strSQL &= " '' AS ISSUE_ITEM_QTY," & vbCrLf
		strSQL &= " 'Standard terms' AS PAYMENT_TERM_CODE," & vbCrLf
		' These two fragments add no line break. The leading space on the next fragment is what
		' keeps the SQL tokens apart.
		strSQL &= " ISNULL(DI.BARCODE,'') AS BARCODE,"
		strSQL &= " ISNULL(DI.DEFAULT_SUBLOCATION,'') AS DEFAULT_SUBLOCATION,"
		' This is the last column and has no trailing comma, so it must stay last. Any column
		' added after it needs a comma placed before it.
		strSQL &= " 'Something' As DummyQueryEndField" & vbCrLf
		' The inner joins to contract and items mean that a document with no matching contract, or
		' with no items, returns no rows at all.
		strSQL &= " FROM dbo.V_Documents D" & vbCrLf
		strSQL &= " INNER JOIN dbo.M_Contract C" & vbCrLf
		strSQL &= " ON C.ContractNo = D.ContractNo" & vbCrLf
		strSQL &= " INNER JOIN dbo.V_Document_Items DI" & vbCrLf
		strSQL &= " ON DI.Document_No = D.Document_No" & vbCrLf
		' The account table is joined only for "PO" documents. Numbers with the "JQPO" prefix
		' match on the ledger and account pair; other numbers match on the supplier ID. Because
		' the join is inner, a document without a matching account returns no rows.
		If strDocumentType = "PO" Then
			If Left(strDocumentNo, 4) = "JQPO" Then
				strSQL &= " INNER JOIN JALTEVIAStock.DSDBA.ACCOUNTS A" & vbCrLf
				strSQL &= " ON A.LEDGER = D.LEDGER" & vbCrLf
				strSQL &= " AND A.ACCOUNT = D.ACCOUNT" & vbCrLf
			Else
				strSQL &= " INNER JOIN dbo.M_Suppliers A" & vbCrLf
				strSQL &= " ON A.ID = D.SupplierID" & vbCrLf
			End If
		End If
		' Left joins keep the row even when the creator or developer contact is missing.
		' CREATOR_NAME is then NULL.
		strSQL &= " LEFT JOIN dbo.M_Employees U" & vbCrLf
		strSQL &= " ON U.WindowsLogin = D.Creator" & vbCrLf
		strSQL &= " LEFT JOIN dbo.D_DeveloperContact DC" & vbCrLf
		strSQL &= " ON DC.ID = d.DeveloperID" & vbCrLf
		strSQL &= " LEFT JOIN dbo.M_Developers DV" & vbCrLf
		strSQL &= " ON DV.ID = DC.DeveloperID" & vbCrLf
		' How the delivery ID is matched depends on whether SQL Server considers it numeric. For
		' example, "123" matches address_id 123, while "SITE-A" matches tag_value.
		strSQL &= " LEFT JOIN eplstock.dsdba.addresses DAD" & vbCrLf
		strSQL &= " ON ((ISNUMERIC(D.DeliveryID) = 1 " & vbCrLf
		strSQL &= " AND DAD.address_id = D.DeliveryID)" & vbCrLf
		strSQL &= " OR (ISNUMERIC(D.DeliveryID) = 0" & vbCrLf
		strSQL &= " AND DAD.tag_value = D.DeliveryID ))" & vbCrLf

		' Single quotes in the number are doubled before it is embedded, so O'X becomes the
		' literal 'O''X'.
		strSQL &= " WHERE D.Document_No = '" & Replace(strDocumentNo, "'", "''") & "'"

		Return strSQL

	End Function

#End Region

	''' <summary>
	''' Opens a new connection from dl.ConnectString, fills a DataSet named dsPrint into a table
	''' named Print, and returns that table. If the document matches nothing, an empty table is
	''' returned. If anything in the Try block throws, dt stays Nothing.
	''' </summary>
	Public Shared Function GetSimpleDocumentPrintDataTable(ByVal dl As clsDatabaseLogon, ByVal strDocumentNo As String, ByVal strDocumentType As String) As DataTable
		Dim ds As DataSet = Nothing
		Dim dt As DataTable = Nothing

		Dim cmd As SqlClient.SqlCommand
		Dim da As SqlClient.SqlDataAdapter

		Dim strSQL As String = GetSimpleDocumentPrintQuery(strDocumentNo, strDocumentType)

		Dim scn As New SqlClient.SqlConnection
		Try
			scn.ConnectionString = dl.ConnectString
			scn.Open()

			cmd = New SqlClient.SqlCommand(strSQL, scn)

			da = New SqlClient.SqlDataAdapter
			ds = New DataSet("dsPrint")
			da.SelectCommand = cmd
			da.Fill(ds, "Print")
			' The DataSet was created empty just above, so index 0 is the Print table that was
			' just filled.
			dt = ds.Tables(0)
			da = Nothing
			scn.Close()
		Catch ex As Exception
			If dl.TestMode Then MessageBox.Show("Testing error in GetDocumentPrintDataTable: " & ex.Message)
			scn.Close()
		End Try

		Return dt

	End Function

	''' <summary>
	''' Runs the stored procedure dbo.SP_Whereabouts with five filter values and returns its first
	''' result set. Open is called before the Try, so a connection failure is raised to the caller
	''' instead of returning Nothing.
	''' </summary>
	Public Shared Function GetWhereaboutsDatatable(ByVal dl As clsDatabaseLogon, ByVal mstrStartDate As String, ByVal mstrSupervisor As String,
									ByVal mstrEmployee As String, ByVal mstrAEM As String, ByVal mstrCustomer As String) As DataTable

		Dim dtWhereabouts As DataTable = Nothing
		Dim scnConnection As New SqlClient.SqlConnection

		scnConnection.ConnectionString = dl.ConnectString
		scnConnection.Open()
		Try
			Dim cmdStoredProc As New SqlClient.SqlCommand
			Dim dadapter As New SqlClient.SqlDataAdapter
			Dim ds As New DataSet("dsLookup")

			cmdStoredProc.CommandText = "dbo.SP_Whereabouts"
			cmdStoredProc.Connection = scnConnection
			' Allows the procedure up to 600 seconds, ten minutes, instead of the 30-second
			' default.
			cmdStoredProc.CommandTimeout = 600
			cmdStoredProc.CommandType = CommandType.StoredProcedure
			' AddWithValue takes each parameter's type from the .NET String it is given, so the
			' start date travels as text. Its format must be one the server can convert to the
			' procedure's parameter type.
			cmdStoredProc.Parameters.AddWithValue("@PlanStartDate", mstrStartDate)
			cmdStoredProc.Parameters.AddWithValue("@Supervisor", mstrSupervisor)
			cmdStoredProc.Parameters.AddWithValue("@Employee", mstrEmployee)
			cmdStoredProc.Parameters.AddWithValue("@AEM", mstrAEM)
			cmdStoredProc.Parameters.AddWithValue("@Customer", mstrCustomer)
			dadapter.SelectCommand = cmdStoredProc

			dadapter.Fill(ds, "Lookup")

			If Not ds Is Nothing Then
				dtWhereabouts = ds.Tables(0)
			End If
		Catch sql_err As Exception
			If dl.TestMode Then
				MessageBox.Show("Error in GetWhereaboutsDatatable:" & vbNewLine & sql_err.Message, dl.AppAndVersion(3),
						  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
			Dim strError As String = "Error in GetWhereaboutsDatatable: " & sql_err.Message
		End Try

		' This Close is reached after both the success path and the caught-error path.
		scnConnection.Close()
		Return dtWhereabouts
	End Function

End Class
