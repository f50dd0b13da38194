' Stand-in for the maker's FenbeNix.Common audit and history logging (not available here): audit
' entries in PCSDBA.D_OBJECT_AUDIT, a document's electronic-trading history from
' PCSDBA.D_DOCUMENT_EHISTORY.
Namespace FenbeNix.Common

    Public Class clsLogging

        ' Records that the user used object strObjectCode of kind strObjectType (R: a report); a
        ' failure is written to strLogFile instead.
        Public Shared Sub AddObjectAuditEntry(dl As clsDatabaseLogon, strObjectType As String, strObjectCode As String,
                                              strLogFile As String, blnUnused As Boolean)
            Try
                ssExecute(dl.ConnectString, "INSERT INTO PCSDBA.D_OBJECT_AUDIT (AUDIT_DATE, COMPANY, USERID, OBJECT_TYPE, OBJECT_CODE)" &
                          " VALUES (@P0, @P1, @P2, @P3, @P4)", Now, dl.CompanyCode, dl.UserName, strObjectType, strObjectCode)
            Catch ex As Exception
                If strLogFile <> "" Then IO.File.AppendAllText(strLogFile, Format(Now, "dd/MM/yy HH:mm") & " Audit entry failed: " & ex.Message & vbCrLf)
            End Try
        End Sub

        ' The document's electronic messages, oldest first, received (I), sent (O) or both (B);
        ' Nothing when there are none.
        Public Shared Function GetDocumenteHistory(dl As clsDatabaseLogon, strDocumentNo As String, strDirection As String,
                                                   blnUnused As Boolean) As DataTable
            Dim dt As DataTable = ssQuery(dl.ConnectString, "SELECT EVENT_DATE, DIRECTION, ELECTRONIC_DOC_TAG, DETAILS" &
                " FROM PCSDBA.D_DOCUMENT_EHISTORY WHERE DOCUMENT_NO = @P0" & If(strDirection = "B", "", " AND DIRECTION = @P1") &
                " ORDER BY EVENT_DATE", strDocumentNo, strDirection)
            Return If(dt.Rows.Count = 0, Nothing, dt)
        End Function

    End Class

    Public Class clsPeppersConstants
        ' The licensee that the item attribute tags and columns are kept for.
        Public Const LicenceName As String = "Peppers"
    End Class

    Public Class clsCommonUDO

        ' A copy of the clauses in which each <<COLUMN>> tag in CLAUSE_TEXT holds that row's value.
        Public Shared Function ReplaceClauseTags(dtClauses As DataTable) As DataTable
            Dim dt As DataTable = dtClauses.Copy()
            For Each dr As DataRow In dt.Rows
                For Each dc As DataColumn In dt.Columns
                    dr("CLAUSE_TEXT") = Replace(Convert.ToString(dr("CLAUSE_TEXT")), "<<" & dc.ColumnName & ">>", Convert.ToString(dr(dc)), 1, -1, CompareMethod.Text)
                Next
            Next
            Return dt
        End Function

    End Class

End Namespace
