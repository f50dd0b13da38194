' Part of the stand-in for the maker's FenbeNix.Common library: data sets of the trading system.
Namespace FenbeNix.Common

    Public Class clsProactisDatasets

        ' The account diary: DSDBA.ACCOUNT_COMMENTS of one account, newest first when asked.
        Public Shared Function GetDiaryEntries(strConnect As String, strCompany As String, strLedger As String, strAccount As String, blnNewestFirst As Boolean) As DataSet
            Dim ds As New DataSet("dsDiary")
            ds.Tables.Add(GetTable(strConnect, "SELECT COMMENT_DATE, USERID, COMMENTS FROM DSDBA.ACCOUNT_COMMENTS" _
                & " WHERE COMPANY = @Company AND LEDGER = @Ledger AND ACCOUNT = @Account ORDER BY COMMENT_DATE" & If(blnNewestFirst, " DESC", ""),
                "@Company", strCompany, "@Ledger", strLedger, "@Account", strAccount))
            Return ds
        End Function

    End Class

End Namespace
