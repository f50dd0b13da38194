' Part of the stand-in for the maker's FenbeNix.Common library: writes comments that the trading
' system keeps on documents and in the account diary.
Namespace FenbeNix.Common

    Public Class clsProactisComments

        ' A dunning comment on the document (label = first four characters of the number, as the
        ' print engine reads it back), stamped with date and user; none for a number it can't read.
        Public Shared Sub AddDunningComment(dl As clsDatabaseLogon, strDocumentNo As String, strComment As String)
            If Not IsNumeric(Mid(strDocumentNo, 5)) Then Exit Sub
            Dim args() As Object = {"@Company", dl.CompanyCode, "@Label", Left(strDocumentNo, 4), "@Number", CInt(Mid(strDocumentNo, 5))}
            Dim intSeq As Integer = GetTable(dl.ConnectString, "SELECT ISNULL(MAX(COMMENT_SEQ), 0) + 1 FROM PCSDBA.D_DOCUMENT_COMMENTS" _
                & " WHERE COMPANY = @Company AND DOCUMENT_LABEL = @Label AND DOCUMENT_NO = @Number", args).Rows(0)(0)
            Execute(dl.ConnectString, "INSERT INTO PCSDBA.D_DOCUMENT_COMMENTS (COMPANY, DOCUMENT_LABEL, DOCUMENT_NO, COMMENT_SEQ, COMMENT_TYPE, COMMENTS)" _
                & " VALUES (@Company, @Label, @Number, @Seq, 'D', @Comments)",
                args.Concat({"@Seq", intSeq, "@Comments", Format(Now, "dd/MM/yyyy HH:mm") & " " & dl.UserName & ": " & strComment}).ToArray)
        End Sub

        ' Notes a produced statement in the account diary.
        Public Shared Sub AddStatementComment(dl As clsDatabaseLogon, strMethod As String, strSentTo As String, dtStatement As Date, dtAsAt As Date, strLedger As String, strAccount As String, strCurrency As String, strFile As String)
            AddAccountComment(dl, strLedger, strAccount, "Statement dated " & Format(dtStatement, "dd/MM/yyyy") _
                & If(dtAsAt = Date.MinValue, "", " as at " & Format(dtAsAt, "dd/MM/yyyy")) & " in " & strCurrency _
                & " (" & strMethod & ") for " & strSentTo & ": " & strFile)
        End Sub

        ' A diary row stamped now, to the second, so that its date text finds it again.
        Friend Shared Function AddAccountComment(dl As clsDatabaseLogon, strLedger As String, strAccount As String, strComment As String) As Boolean
            Dim dtNow As Date = Now
            Return Execute(dl.ConnectString, "INSERT INTO DSDBA.ACCOUNT_COMMENTS (COMPANY, LEDGER, ACCOUNT, COMMENT_DATE, USERID, COMMENTS)" _
                & " VALUES (@Company, @Ledger, @Account, @Date, @User, @Comments)",
                "@Company", dl.CompanyCode, "@Ledger", strLedger, "@Account", strAccount,
                "@Date", dtNow.AddTicks(-(dtNow.Ticks Mod TimeSpan.TicksPerSecond)), "@User", dl.UserName, "@Comments", strComment) = 1
        End Function

    End Class

End Namespace
