' The database as the program reaches it: SqlClient on the logon's ConnectString.
Public Class DatabaseTests

    ''' <summary>
    ''' Each test reads the sample account's open items and a document's print count through the
    ''' program's own library calls, then checks them against what the database itself holds.
    ''' </summary>
    <Fact>
    Public Sub StatementLinesAreTheAccountsOpenItems()
        ' The statement rows come back in no set order, so each home value is rounded to two
        ' places and the values are sorted descending before they are compared with the three
        ' expected items.
        Dim dt As DataTable = clsUDO.GetStatementPrintDataTable(Logon(), "SL", "ACME01", "ACT", "GBP", "GBP", "P")
        Assert.Equal({1200D, 200D, -120D}, dt.Rows.Cast(Of DataRow).Select(Function(r) Math.Round(CDec(r("HOME_VALUE")), 2)).OrderByDescending(Function(v) v).ToArray)
    End Sub

    <Fact>
    Public Sub SetDocumentAsPrintedCountsOneCopy()
        ' The count is read before the call rather than fixed, since each run adds one copy;
        ' ISNULL makes a document never printed count from zero.
        Dim intBefore As Integer = CInt(Scalar("SELECT ISNULL(COPIES_PRINTED, 0) FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @P0", "SINV1002"))
        Assert.True(clsUDO.SetDocumentAsPrinted(Logon(), "MAIN", "SINV1002"))
        Assert.Equal(intBefore + 1, CInt(Scalar("SELECT COPIES_PRINTED FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @P0", "SINV1002")))
    End Sub

End Class
