' Stand-in for the maker's FenbeNix.Common lookups on the trading (DSDBA, PCSDBA) and ledger
' (SQSDBA) tables (not available here).
Namespace FenbeNix.Common

    Public Class clsTaltavelLookups

        Public Shared Function GetLocationDescription(dl As clsDatabaseLogon, strLocation As String) As String
            Return ssQueryValue(dl.ConnectString, "SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS WHERE COMPANY = @P0 AND STOCK_LOCATION = @P1",
                                dl.CompanyCode, strLocation)
        End Function

        ' The company's invoice ("I") or main home address, 0 when none is set.
        Public Shared Function GetDefaultHomeAddressID(dl As clsDatabaseLogon, strType As String) As Integer
            Dim strId As String = ssQueryValue(dl.ConnectString, "SELECT " & If(strType = "I", "INV_ADDRESS_ID", "ADDRESS_ID") &
                                               " FROM DSDBA.COMPANIES WHERE COMPANY = @P0", dl.CompanyCode)
            Return If(IsNumeric(strId), CInt(strId), 0)
        End Function

        ' One row per tax code and rate of the document: TAX_CODE, TAX_RATE, GOODS_VALUE, VAT_VALUE.
        Public Shared Function GetDocumentVATAnalysis(dl As clsDatabaseLogon, strDocumentNo As String) As DataTable
            Return ssQuery(dl.ConnectString, "SELECT ISNULL(TAX_CODE,'') AS TAX_CODE, ISNULL(TAX_RATE,0) AS TAX_RATE," &
                           " SUM(ISNULL(HOME_NET_VALUE,0)) AS GOODS_VALUE, SUM(ISNULL(VAT_VALUE,0)) AS VAT_VALUE" &
                           " FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = @P0 GROUP BY TAX_CODE, TAX_RATE ORDER BY TAX_CODE, TAX_RATE",
                           strDocumentNo)
        End Function

        ' The batches a document line is split into (BATCH_NO, QUANTITY).
        Public Shared Function GetItemSplitsAsDataset(dl As clsDatabaseLogon, strDocumentNo As String, strItemId As String,
                                                      intReplicaItemSeq As Integer, blnUnused As Boolean) As DataSet
            Dim ds As New DataSet("dsLookup")
            ds.Tables.Add(ssQuery(dl.ConnectString, "SELECT BATCH_NO, QUANTITY FROM DSDBA.DOC_ITEM_BATCHES" &
                                  " WHERE DOCUMENT_NO = @P0 AND ITEM_ID = @P1 AND REPLICA_ITEM_SEQ = @P2 ORDER BY BATCH_NO",
                                  strDocumentNo, strItemId, intReplicaItemSeq))
            Return ds
        End Function

        Public Shared Function GetQuotationClauses(dl As clsDatabaseLogon, strQuotationNo As String, intRevisionNo As Integer) As DataSet
            Dim ds As New DataSet("dsLookup")
            ds.Tables.Add(ssQuery(dl.ConnectString, "SELECT CLAUSE_TEXT FROM PCSDBA.D_QUOTATION_CLAUSES" &
                                  " WHERE QUOTATION_NO = @P0 AND REVISION_NO = @P1 ORDER BY CLAUSE_SEQ", strQuotationNo, intRevisionNo))
            Return ds
        End Function

        ' blnExternalOnly leaves out the comments kept for internal use.
        Public Shared Function GetQuotationComments(dl As clsDatabaseLogon, strQuotationNo As String, intRevisionNo As Integer,
                                                    blnExternalOnly As Boolean) As DataSet
            Dim ds As New DataSet("dsLookup")
            ds.Tables.Add(ssQuery(dl.ConnectString, "SELECT COMMENT FROM PCSDBA.D_QUOTATION_COMMENTS" &
                                  " WHERE QUOTATION_NO = @P0 AND REVISION_NO = @P1" & If(blnExternalOnly, " AND IS_EXTERNAL = 'Y'", "") &
                                  " ORDER BY COMMENT_SEQ", strQuotationNo, intRevisionNo))
            Return ds
        End Function

        ' The column strField of the document's account: from the ledger's name and address
        ' (blnFinancialSystem) or from the trading account; "" when there is none.
        Public Shared Function GetAccountDataFromDocument(dl As clsDatabaseLogon, strDocumentNo As String, strField As String,
                                                          blnFinancialSystem As Boolean, blnTrading As Boolean, strUnused As String) As String
            If blnFinancialSystem Then
                Return ssQueryValue(dl.ConnectString, "SELECT N." & strField & " FROM SQSDBA.M_NAMEACCOUNT N" &
                                    " INNER JOIN DSDBA.DOCUMENTS D ON D.LEDGER = N.LEDGER AND D.ACCOUNT = N.ACCOUNT" &
                                    " WHERE D.DOCUMENT_NO = @P0 ORDER BY N.DEFAULTADDRESS DESC", strDocumentNo)
            End If
            Return ssQueryValue(dl.ConnectString, "SELECT A." & strField & " FROM DSDBA.ACCOUNTS A" &
                                " INNER JOIN DSDBA.DOCUMENTS D ON D.COMPANY = A.COMPANY AND D.LEDGER = A.LEDGER AND D.ACCOUNT = A.ACCOUNT" &
                                " WHERE D.DOCUMENT_NO = @P0", strDocumentNo)
        End Function

        Public Shared Function GetQuotationCurrency(dl As clsDatabaseLogon, strQuotationNo As String, intRevisionNo As Integer) As String
            Return ssQueryValue(dl.ConnectString, "SELECT DOCUMENT_CURRENCY FROM PCSDBA.M_QUOTATIONS WHERE QUOTATION_NO = @P0 AND REVISION_NO = @P1",
                                strQuotationNo, intRevisionNo)
        End Function

        ' Which kinds of print the document type has print types for: Excel and report types in
        ' PCSDBA, text, Word and the other (XML, HTML) types in DSDBA, told apart by the extension
        ' of their print format.
        Public Shared Sub GetPrintOptionsInUse(dl As clsDatabaseLogon, strDocumentType As String, ByRef blnExcel As Boolean,
                                               ByRef blnReport As Boolean, ByRef blnText As Boolean, ByRef blnWord As Boolean,
                                               ByRef blnGeneralUDO As Boolean)
            Dim dtPX As DataTable = clsTaltavelPopulate.GetPrintTypes(dl, True, strDocumentType)
            Dim dtDS As DataTable = clsTaltavelPopulate.GetPrintTypes(dl, False, strDocumentType)
            blnExcel = HasFormat(dtPX, "XLS", False)
            blnReport = HasFormat(dtPX, "RDLC", False)
            blnText = HasFormat(dtDS, "TXT", False)
            blnWord = HasFormat(dtDS, "RTF", False)
            blnGeneralUDO = HasFormat(dtDS, "", True)
        End Sub

        Private Shared Function HasFormat(dtPrintTypes As DataTable, strFormat As String, blnGeneralUDO As Boolean) As Boolean
            For Each dr As DataRow In dtPrintTypes.Rows
                If clsTaltavelPopulate.IsFormat(dr("FORMAT_EXTENSION"), strFormat, blnGeneralUDO) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
