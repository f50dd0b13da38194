''' <summary>
''' Builds the data behind printed account statements from SQL Server. One query returns the
''' statement lines with name, address and currency details, and the other sums the same lines into
''' age buckets. Both take ledger, account, transaction type and currency filters, the company code
''' from dl, and the same optional as-at date and nominal filter, so their WHERE clauses must stay
''' in step for the totals to match the lines. Each opens its own connection from dl.ConnectString
''' and returns the filled table. It returns Nothing when no rows come back, or when the query fails
''' after showing a warning box.
''' </summary>
Public Class clsPrintDatasets

    ''' <summary>
    ''' Returns the statement lines ordered by account, then document date. The default dtAsAtDate,
    ''' a time-only literal, equals the Date default and means no as-at date, and an empty
    ''' strNominal means no nominal filter. A failure in Open lies outside the Try and reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function GetStatementPrintDataTable(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal strLedger As String, ByVal strAccount As String, _
                                                      ByVal strTranType As String, ByVal strHomeCurrency As String, _
                                                      ByVal strCurrency As String, ByVal strExcludeStatus As String, _
                                                      Optional ByVal dtAsAtDate As Date = #12:00:00 AM#, Optional strNominal As String = "") As DataTable


        Dim vRtn As DataTable = Nothing

        Dim cnSQL As New SqlClient.SqlConnection()
        cnSQL.ConnectionString = dl.ConnectString
        cnSQL.Open()

        Try
            Dim strNominalValue As String = ""

            Dim strSQL As String = "SELECT A.ACCOUNT AS ACCOUNT," & vbCrLf
            strSQL = strSQL & " A.TITLE AS ACCOUNT_TITLE," & vbCrLf
            strSQL = strSQL & " ISNULL(N.EMAILADDRESS, 'NO EMAIL IN DREAM') AS DREAM_EMAIL," & vbCrLf
            strSQL = strSQL & " '' AS SUDDEN_EMAIL," & vbCrLf
            strSQL = strSQL & " ISNULL(N.FAXNO,'NO FAX NO ON FILE') AS FAXNO," & vbCrLf
            strSQL = strSQL & " ISNULL(N.CONTACT, N.ADDRESSNAME) AS CONTACT," & vbCrLf
            strSQL = strSQL & " ISNULL(N.SALUTATION, 'SIRS') AS SALUTATION," & vbCrLf

            ' Status 'Z' lines are reported by their unallocated share. Example: VALUE 100,
            ' ACCCURRENCY 120 and UNALLOCATED 60 give a ratio of 0.5, so HOME_VALUE is 50,
            ' ACC_VALUE is 60, and the description ends with the original value 100.
            strSQL = strSQL & " CASE D.DETAILSTATUS WHEN 'Z' THEN D.DESCRIPTION + ' (ORIG VALUE: ' + CAST(D.VALUE AS VARCHAR) + ')' ELSE D.DESCRIPTION END AS LINE_DESCRIPTION," & vbCrLf
            strSQL = strSQL & " CASE D.DETAILSTATUS WHEN 'Z' THEN D.VALUE * (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.VALUE END AS HOME_VALUE," & vbCrLf
            strSQL = strSQL & " CASE D.DETAILSTATUS WHEN 'Z' THEN D.ACCCURRENCY * (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.ACCCURRENCY END AS ACC_VALUE," & vbCrLf

            strSQL = strSQL & " D.DOCDATE," & vbCrLf
            strSQL = strSQL & " D.DUEDATE," & vbCrLf
            ' The account's currency is used unless it is NULL or empty, in which case
            ' @HOMECURRENCY is shown. Without a matching currency row, the title and symbol fall
            ' back to fixed text.
            strSQL = strSQL & " CASE ISNULL(A.CURRENCY,@HOMECURRENCY) WHEN '' THEN @HOMECURRENCY ELSE ISNULL(A.CURRENCY,@HOMECURRENCY) END AS CURRENCY," & vbCrLf
            strSQL = strSQL & " ISNULL(C.TITLE,'STERLING') AS CURRENCYTITLE," & vbCrLf
            strSQL = strSQL & " ISNULL(C.SYMBOL,'£') AS SYMBOL," & vbCrLf

            strSQL = strSQL & " N.ADDRESSNAME AS ADDRESS_NAME," & vbCrLf
            strSQL = strSQL & " N.ADDRESS1," & vbCrLf
            strSQL = strSQL & " N.ADDRESS2," & vbCrLf
            strSQL = strSQL & " N.ADDRESS3," & vbCrLf
            strSQL = strSQL & " N.POSTTOWN AS POST_TOWN," & vbCrLf
            strSQL = strSQL & " N.COUNTY," & vbCrLf
            strSQL = strSQL & " N.COUNTRY," & vbCrLf
            ' Under SQL Server's default setting, + with a NULL yields NULL, so a missing half of
            ' the postcode makes the whole POST_CODE NULL.
            strSQL = strSQL & " N.POSTCODE1 + ' ' + N.POSTCODE2 AS POST_CODE," & vbCrLf


            strSQL = strSQL & " D.DOCTYPE," & vbCrLf
            strSQL = strSQL & " D.DOCNUM," & vbCrLf

            strSQL = strSQL & " ISNULL(PD.REFERENCE_6,'') AS 'REFERENCE_6'" & vbCrLf

            strSQL = strSQL & " FROM SQSDBA.M_DOCUMENT M" & vbCrLf

            ' The inner joins drop any detail line without a matching account, name-account or
            ' period row. The currency and DSDBA joins are outer joins and keep the line.
            strSQL = strSQL & " INNER JOIN SQSDBA.D_DETAILS D" & vbCrLf
            strSQL = strSQL & " ON M.COMPANYCODE = D.COMPANYCODE" & vbCrLf
            strSQL = strSQL & " AND M.DOCTYPE = D.DOCTYPE" & vbCrLf
            strSQL = strSQL & " AND M.DOCNUM = D.DOCNUM" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.M_ACCOUNT A" & vbCrLf
            strSQL = strSQL & " ON A.LEDGER = D.LEDGER" & vbCrLf
            strSQL = strSQL & " AND A.ACCOUNT = D.ACCOUNT" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.M_NAMEACCOUNT N" & vbCrLf
            strSQL = strSQL & " ON A.LEDGER = N.LEDGER" & vbCrLf
            strSQL = strSQL & " AND A.ACCOUNT = N.ACCOUNT" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.M_PERIOD P" & vbCrLf
            strSQL = strSQL & " ON D.YEARCODE = P.YEARCODE" & vbCrLf
            strSQL = strSQL & " AND D.PERIOD = P.PERIOD" & vbCrLf
            strSQL = strSQL & " AND D.COMPANYCODE = P.COMPANYCODE" & vbCrLf

            strSQL = strSQL & " LEFT OUTER JOIN SQSDBA.M_CURRENCY C" & vbCrLf
            strSQL = strSQL & " ON A.CURRENCY = C.CURRENCY" & vbCrLf

            strSQL = strSQL & " LEFT OUTER JOIN DSDBA.ACCOUNTS DA" & vbCrLf
            strSQL = strSQL & " ON A.LEDGER = DA.LEDGER" & vbCrLf
            strSQL = strSQL & " AND A.ACCOUNT = DA.ACCOUNT" & vbCrLf


            strSQL = strSQL & " LEFT JOIN DSDBA.DOCUMENTS PD" & vbCrLf
            strSQL = strSQL & " ON PD.COMPANY = D.COMPANYCODE" & vbCrLf
            ' Document numbers are matched as text built from type and number: DOCTYPE 'INV' and
            ' DOCNUM 123 give 'INV123'.
            strSQL = strSQL & " AND PD.DOCUMENT_NO = D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR)" & vbCrLf

            strSQL = strSQL & " WHERE D.LEDGER = @LEDGER" & vbCrLf
            strSQL = strSQL & " AND D.ACCOUNT = @ACCOUNT" & vbCrLf
            strSQL = strSQL & " AND D.COMPANYCODE = @COMPANYCODE" & vbCrLf
            strSQL = strSQL & " AND D.TRANTYPE = @TRANTYPE" & vbCrLf
            ' The test uses the document's currency and reads NULL as the home currency. Asking
            ' for the home currency therefore also returns documents with no currency set.
            strSQL = strSQL & " AND ISNULL(M.CURRENCY,@HOMECURRENCY) = @CURRENCY" & vbCrLf

            ' With an as-at date, documents dated after it are left out, and a 'P' line is kept
            ' only when its HIGHDATE is later than that date. @EXCLUDESTATUS is then not
            ' referenced. The date goes into the SQL text with the current culture's full month
            ' name, which the server must be able to read.
            If dtAsAtDate <> #12:00:00 AM# Then
                strSQL = strSQL & " AND D.DOCDATE <= '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'" & vbCrLf
                strSQL = strSQL & " AND (D.DETAILSTATUS <> 'P'" & vbCrLf
                strSQL = strSQL & " OR (D.DETAILSTATUS IN ('P','Z')" & vbCrLf
                strSQL = strSQL & " AND D.HIGHDATE > '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'))" & vbCrLf
            Else
                strSQL = strSQL & " AND D.DETAILSTATUS <> @EXCLUDESTATUS" & vbCrLf
            End If

            ' A leading 'v' switches to a suffix match on the rest: 'v2200' becomes LIKE '%2200'
            ' and matches any nominal ending in 2200. Any other value must equal the nominal
            ' exactly.
            If strNominal <> "" Then
                Select Case Left(strNominal, 1)
                    Case "v"  '## Get by VAT Nominal
                        strSQL = strSQL & " AND D.NOMINAL LIKE '%' + @NOMINAL" & vbCrLf
                        strNominalValue = Mid(strNominal, 2)
                    Case Else
                        strSQL = strSQL & " AND D.NOMINAL = @NOMINAL" & vbCrLf
                        strNominalValue = strNominal
                End Select
            End If
            strSQL = strSQL & " ORDER BY A.ACCOUNT, D.DOCDATE"

            Dim sCmd As New SqlClient.SqlCommand(strSQL, cnSQL)
            ' Every parameter is added even when the built SQL does not reference it, and SQL
            ' Server accepts declared parameters that go unused.
            sCmd.Parameters.AddWithValue("@HOMECURRENCY", If(strHomeCurrency, ""))
            sCmd.Parameters.AddWithValue("@LEDGER", If(strLedger, ""))
            sCmd.Parameters.AddWithValue("@ACCOUNT", If(strAccount, ""))
            sCmd.Parameters.AddWithValue("@COMPANYCODE", If(dl.CompanyCode, ""))
            sCmd.Parameters.AddWithValue("@TRANTYPE", If(strTranType, ""))
            sCmd.Parameters.AddWithValue("@CURRENCY", If(strCurrency, ""))
            sCmd.Parameters.AddWithValue("@EXCLUDESTATUS", If(strExcludeStatus, ""))
            sCmd.Parameters.AddWithValue("@NOMINAL", If(strNominalValue, ""))
            Dim sDA As New SqlClient.SqlDataAdapter
            Dim sDS As New DataSet("dsLookup")

            sDA.SelectCommand = sCmd
            sDA.Fill(sDS, "Lookup")

            ' An empty result returns Nothing rather than an empty table, so callers get Nothing
            ' in both the no-data and the error case.
            If sDS.Tables(0).Rows.Count > 0 Then
                vRtn = sDS.Tables(0)
            End If
            sDA = Nothing
            sDS = Nothing

        Catch ex As Exception
            MessageBox.Show("Error getting statement data: " & vbCrLf & ex.Message, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        cnSQL.Close()
        Return vRtn

    End Function

    ''' <summary>
    ''' Returns one row per age bucket with summed home and account balances. Buckets without
    ''' documents have no row, and with no ORDER BY the rows come back in no guaranteed order. Its
    ''' filters mirror GetStatementPrintDataTable so the totals agree with the printed lines.
    ''' </summary>
    Public Shared Function GetStatementPrintAgeingDataTable(ByVal dl As FenbeNix.Common.clsDatabaseLogon, dtStatementDate As Date, ByVal strLedger As String, ByVal strAccount As String, _
                                                       ByVal strTranType As String, ByVal strHomeCurrency As String, _
                                                       ByVal strCurrency As String, ByVal strExcludeStatus As String, _
                                                       Optional ByVal dtAsAtDate As Date = #12:00:00 AM#, Optional strNominal As String = "") As DataTable


        Dim vRtn As DataTable = Nothing

        Dim cnSQL As New SqlClient.SqlConnection()
        cnSQL.ConnectionString = dl.ConnectString
        cnSQL.Open()

        Try
            Dim strNominalValue As String = ""

            ' The balances use the same unallocated scaling for status 'Z' as the line query, so a
            ' bucket's HOME_BALANCE equals the sum of the HOME_VALUE of the lines it covers.
            Dim strSQL As String = "SELECT SUM(CASE D.DETAILSTATUS WHEN 'Z' THEN D.VALUE *" & vbCrLf
            strSQL = strSQL & " (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.VALUE END) AS HOME_BALANCE," & vbCrLf
            strSQL = strSQL & " SUM(CASE D.DETAILSTATUS WHEN 'Z' THEN D.ACCCURRENCY *" & vbCrLf
            strSQL = strSQL & " (D.UNALLOCATED/D.ACCCURRENCY) ELSE D.ACCCURRENCY END) AS ACC_BALANCE," & vbCrLf
            ' The statement date is repeated as a column on every bucket row.
            strSQL = strSQL & " CONVERT(DATETIME,'" & Format(dtStatementDate, "dd MMMM yyyy") & "', 103) AS STATEMENT_DATE," & vbCrLf

            ' DATEDIFF(MONTH) counts month boundaries crossed, not elapsed days. A document dated
            ' the last day of a month, against a statement date on the next month's first day,
            ' gives 1 and lands in 'C'. 'A' holds documents dated after the statement date, 'B'
            ' the same month, 'C' to 'F' one to four months back, 'G' a NULL date, and 'H' five or
            ' more months back.
            strSQL = strSQL & " CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 1 THEN 'C'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 2 THEN 'D'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 3 THEN 'E'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 4 THEN 'F'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') IS NULL THEN 'G'" & vbCrLf
            strSQL = strSQL & " ELSE 'H' END AS DEBT_CATEGORY" & vbCrLf

            ' No name-account or currency join appears here, because only the sums and the bucket
            ' are returned.
            strSQL = strSQL & " FROM SQSDBA.M_DOCUMENT M" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.D_DETAILS D" & vbCrLf
            strSQL = strSQL & " ON M.COMPANYCODE = D.COMPANYCODE" & vbCrLf
            strSQL = strSQL & " AND M.DOCTYPE = D.DOCTYPE" & vbCrLf
            strSQL = strSQL & " AND M.DOCNUM = D.DOCNUM" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.M_ACCOUNT A" & vbCrLf
            strSQL = strSQL & " ON A.LEDGER = D.LEDGER" & vbCrLf
            strSQL = strSQL & " AND A.ACCOUNT = D.ACCOUNT" & vbCrLf

            strSQL = strSQL & " INNER JOIN SQSDBA.M_PERIOD P" & vbCrLf
            strSQL = strSQL & " ON D.YEARCODE = P.YEARCODE" & vbCrLf
            strSQL = strSQL & " AND D.PERIOD = P.PERIOD" & vbCrLf
            strSQL = strSQL & " AND D.COMPANYCODE = P.COMPANYCODE" & vbCrLf

            strSQL = strSQL & " WHERE D.LEDGER = @LEDGER" & vbCrLf
            strSQL = strSQL & " AND D.ACCOUNT = @ACCOUNT" & vbCrLf
            strSQL = strSQL & " AND D.COMPANYCODE = @COMPANYCODE" & vbCrLf
            strSQL = strSQL & " AND D.TRANTYPE = @TRANTYPE" & vbCrLf
            strSQL = strSQL & " AND ISNULL(M.CURRENCY,@HOMECURRENCY) = @CURRENCY" & vbCrLf


            If dtAsAtDate <> #12:00:00 AM# Then
                strSQL = strSQL & " AND D.DOCDATE <= '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'" & vbCrLf
                strSQL = strSQL & " AND (D.DETAILSTATUS <> 'P'" & vbCrLf
                strSQL = strSQL & " OR (D.DETAILSTATUS IN ('P','Z')" & vbCrLf
                strSQL = strSQL & " AND D.HIGHDATE > '" & Format(dtAsAtDate, "dd MMMM yyyy") & "'))" & vbCrLf
            Else
                strSQL = strSQL & " AND D.DETAILSTATUS <> @EXCLUDESTATUS" & vbCrLf
            End If

            If strNominal <> "" Then
                Select Case Left(strNominal, 1)
                    Case "v"  '## Get by VAT Nominal
                        strSQL = strSQL & " AND D.NOMINAL LIKE '%' + @NOMINAL" & vbCrLf
                        strNominalValue = Mid(strNominal, 2)
                    Case Else
                        strSQL = strSQL & " AND D.NOMINAL = @NOMINAL" & vbCrLf
                        strNominalValue = strNominal
                End Select
            End If

            ' SQL Server cannot group by a SELECT alias, so the whole CASE is repeated here; any
            ' change to the buckets must be made in both places.
            strSQL = strSQL & " GROUP BY CASE WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') < 0 THEN 'A'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 0 THEN 'B'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 1 THEN 'C'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 2 THEN 'D'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 3 THEN 'E'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') = 4 THEN 'F'" & vbCrLf
            strSQL = strSQL & " WHEN DATEDIFF(MONTH,D.DOCDATE,'" & Format(dtStatementDate, "dd MMMM yyyy") & "') IS NULL THEN 'G'" & vbCrLf
            strSQL = strSQL & " ELSE 'H' END"

            Dim sCmd As New SqlClient.SqlCommand(strSQL, cnSQL)
            sCmd.Parameters.AddWithValue("@HOMECURRENCY", If(strHomeCurrency, ""))
            sCmd.Parameters.AddWithValue("@LEDGER", If(strLedger, ""))
            sCmd.Parameters.AddWithValue("@ACCOUNT", If(strAccount, ""))
            sCmd.Parameters.AddWithValue("@COMPANYCODE", If(dl.CompanyCode, ""))
            sCmd.Parameters.AddWithValue("@TRANTYPE", If(strTranType, ""))
            sCmd.Parameters.AddWithValue("@CURRENCY", If(strCurrency, ""))
            sCmd.Parameters.AddWithValue("@EXCLUDESTATUS", If(strExcludeStatus, ""))
            sCmd.Parameters.AddWithValue("@NOMINAL", If(strNominalValue, ""))
            Dim sDA As New SqlClient.SqlDataAdapter
            Dim sDS As New DataSet("dsLookup")

            sDA.SelectCommand = sCmd
            sDA.Fill(sDS, "Lookup")

            If sDS.Tables(0).Rows.Count > 0 Then
                vRtn = sDS.Tables(0)
            End If
            sDA = Nothing
            sDS = Nothing

        Catch ex As Exception
            MessageBox.Show("Error getting aged statement data: " & vbCrLf & ex.Message, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        cnSQL.Close()
        Return vRtn

    End Function
End Class
