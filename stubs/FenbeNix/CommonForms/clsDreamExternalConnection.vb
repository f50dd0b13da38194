' Stand-in for the external posting interface of the Dream ledger, a host program that can't be
' had here. It keeps the document being input and, on Post, records it and its lines in the
' ledger's tables SQSDBA.M_DOCUMENT and SQSDBA.D_DETAILS, which the program reads back, and keeps
' the balances SQSDBA.M_NPBAL and SQSDBA.M_APBAL.
Imports System.Data.SqlClient

Namespace FenbeNix.Common

    Public Class clsDreamExternalConnection

        Public Property DreamCompany As String = ""
        Public Property DreamUserName As String = ""
        Public Property DreamPassword As String = ""
        Public Property DreamDatabaseName As String = ""
        ' A SqlClient data source: "host" or "host,port".
        Public Property DreamServerName As String = ""
        Public Property DreamVersion As Integer

        Private mcn As SqlConnection
        Private mdtDocument As DataTable                ' the started document's lines; Nothing when none
        Private mstrDocType, mstrTranType, mstrYear, mstrPeriod As String
        Private mdtDate As Date
        Private mintDocNum As Integer

        ' Logs on to the ledger's database; 0 on failure.
        Public Function ConnectExternal() As Integer
            DisconnectExternal()
            Try
                mcn = New SqlConnection("Data Source=" & DreamServerName & ";Initial Catalog=" & DreamDatabaseName & ";User ID=" & DreamUserName & ";Password=" & DreamPassword & ";Pooling=False")
                mcn.Open()
                Return 1
            Catch ex As Exception
                mcn = Nothing
                Return 0
            End Try
        End Function

        Public Sub DisconnectExternal()
            If mcn IsNot Nothing Then mcn.Close()
            mcn = Nothing
        End Sub

        Public Sub StartInput()
            mdtDocument = Nothing
        End Sub

        Public Sub StopInput()
            mdtDocument = Nothing
        End Sub

        ' The posting options (warnings, closed periods and the like) have no effect here.
        Public Sub SetOptions(blnOption As Boolean, strOption As String, objOption As Object)
        End Sub

        ' Takes the document's lines off the balances and deletes it.
        Public Sub DeleteDocument(strDocType As String, intDocNum As Integer)
            Dim args() As Object = {"@Company", DreamCompany, "@DocType", strDocType, "@DocNum", intDocNum}
            AddToBalances(Nothing, args, -1)
            For Each strTable As String In {"D_DETAILS", "M_DOCUMENT"}
                Run(Nothing, "DELETE FROM SQSDBA." & strTable & " WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType AND DOCNUM = @DocNum", args)
            Next
        End Sub

        ' intDocNum 0 takes the next free number of the document type on Post.
        Public Function StartDocument(strDocType As String, strTranType As String, dtDocDate As Date, intDocNum As Integer, strYear As String, strPeriod As String) As Boolean
            If mcn Is Nothing Then Return False
            mstrDocType = strDocType : mstrTranType = strTranType : mdtDate = dtDocDate
            mintDocNum = intDocNum : mstrYear = strYear : mstrPeriod = strPeriod
            mdtDocument = New DataTable
            mdtDocument.Columns.Add("DESCRIPTION")
            mdtDocument.Columns.Add("VALUE", GetType(Double))
            mdtDocument.Columns.Add("ACCCURRENCY", GetType(Double))
            mdtDocument.Columns.Add("NOMINAL")
            mdtDocument.Columns.Add("ACCOUNT")
            Return True
        End Function

        ' dblAmount is in home currency; with a rate the account currency value is dblAmount *
        ' dblExchangeRate. An account line goes to the nominal's ledger. The ledger keeps no
        ' reference, contra account, own tran type or the other options.
        Public Sub AddLine(intLine As Integer, strDescription As String, dblAmount As Double, intOption1 As Integer, dblExchangeRate As Double,
                           strNominal As String, strAccount As String, strContraAccount As String, intOption2 As Integer, strReference As String,
                           strOption1 As String, strOption2 As String, objOption As Object, strTranType As String)
            mdtDocument.Rows.Add(strDescription, dblAmount, If(dblExchangeRate = 0, dblAmount, dblAmount * dblExchangeRate),
                                 strNominal, If(strAccount = "", DBNull.Value, CObj(strAccount)))
        End Sub

        ' "" when the started document can be posted, else why not.
        Public Function Validate() As String
            If mdtDocument Is Nothing Then Return "No document has been started"
            If mdtDocument.Rows.Count = 0 Then Return "The document has no lines"
            If mdtDocument.Select("ISNULL(NOMINAL, '') = ''").Length > 0 Then Return "A line has no nominal"
            Dim dblTotal As Double = mdtDocument.Compute("SUM(VALUE)", "")
            If Math.Round(dblTotal, 2) <> 0 Then Return "The document does not balance by " & Format(dblTotal, "0.00")
            Return ""
        End Function

        ' Records the document and its lines, open ("O") for allocation; the posted reference
        ' (document type and number), or "" when it can't be posted.
        Public Function Post() As String
            If Validate() <> "" Then Return ""
            Using tr As SqlTransaction = mcn.BeginTransaction
                Dim cmd As SqlCommand = NewCommand(mcn, "SELECT ISNULL(MAX(DOCNUM), 0) + 1 FROM SQSDBA.M_DOCUMENT WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType",
                                                   {"@Company", DreamCompany, "@DocType", mstrDocType})
                cmd.Transaction = tr
                Dim intDocNum As Integer = If(mintDocNum > 0, mintDocNum, CInt(cmd.ExecuteScalar))
                Dim args() As Object = {"@Company", DreamCompany, "@DocType", mstrDocType, "@DocNum", intDocNum}
                Run(tr, "INSERT INTO SQSDBA.M_DOCUMENT (COMPANYCODE, DOCTYPE, DOCNUM) VALUES (@Company, @DocType, @DocNum)", args)
                For i As Integer = 0 To mdtDocument.Rows.Count - 1
                    Dim dr As DataRow = mdtDocument.Rows(i)
                    Run(tr, "INSERT INTO SQSDBA.D_DETAILS (COMPANYCODE, DOCTYPE, DOCNUM, DETAILLINE, TRANTYPE, YEARCODE, PERIOD, DOCDATE, DUEDATE," _
                        & " NOMINAL, ACCOUNT, DESCRIPTION, VALUE, ACCCURRENCY, UNALLOCATED, DETAILSTATUS)" _
                        & " VALUES (@Company, @DocType, @DocNum, @Line, @TranType, @Year, @Period, @DocDate, @DocDate," _
                        & " @Nominal, @Account, @Description, @Value, @AccValue, @AccValue, 'O')",
                        args.Concat({"@Line", i + 1, "@TranType", mstrTranType, "@Year", mstrYear, "@Period", mstrPeriod, "@DocDate", mdtDate,
                                     "@Nominal", dr("NOMINAL"), "@Account", dr("ACCOUNT"), "@Description", dr("DESCRIPTION"),
                                     "@Value", dr("VALUE"), "@AccValue", dr("ACCCURRENCY")}).ToArray)
                Next
                Run(tr, "UPDATE SQSDBA.D_DETAILS SET LEDGER = (SELECT N.LEDGER FROM SQSDBA.M_NOMINAL N WHERE N.COMPANYCODE = D_DETAILS.COMPANYCODE AND N.NOMINAL = D_DETAILS.NOMINAL)" _
                    & " WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType AND DOCNUM = @DocNum AND ACCOUNT IS NOT NULL", args)
                AddToBalances(tr, args, 1)
                tr.Commit()
                mdtDocument = Nothing
                Return mstrDocType & intDocNum
            End Using
        End Function

        ' Adds (intSign 1) or takes off (-1) each line of the document in its nominal's balance
        ' (M_NPBAL) and, for a line on a ledger's account, the account's (M_APBAL), for the line's
        ' year, period and transaction type; a missing balance row is made.
        Private Sub AddToBalances(tr As SqlTransaction, args() As Object, intSign As Integer)
            Dim cmd As SqlCommand = NewCommand(mcn, "SELECT NOMINAL, LEDGER, ACCOUNT, YEARCODE, PERIOD, TRANTYPE, VALUE FROM SQSDBA.D_DETAILS" _
                & " WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType AND DOCNUM = @DocNum", args)
            cmd.Transaction = tr
            Dim dtLines As New DataTable
            Using rdr As SqlDataReader = cmd.ExecuteReader
                dtLines.Load(rdr)
            End Using
            For Each dr As DataRow In dtLines.Rows
                Dim lineArgs() As Object = {"@Company", DreamCompany, "@Nominal", dr("NOMINAL"), "@Ledger", dr("LEDGER"), "@Account", dr("ACCOUNT"),
                                            "@Year", dr("YEARCODE"), "@Period", dr("PERIOD"), "@TranType", dr("TRANTYPE"), "@Value", intSign * CDbl(dr("VALUE"))}
                For Each blnAccount As Boolean In If(IsDBNull(dr("LEDGER")) OrElse IsDBNull(dr("ACCOUNT")), {False}, {False, True})
                    Dim strTable As String = If(blnAccount, "SQSDBA.M_APBAL", "SQSDBA.M_NPBAL")
                    If Run(tr, "UPDATE " & strTable & " SET BALANCE = BALANCE + @Value WHERE COMPANYCODE = @Company AND NOMINAL = @Nominal" _
                           & If(blnAccount, " AND LEDGER = @Ledger AND ACCOUNT = @Account", "") & " AND YEARCODE = @Year AND PERIOD = @Period AND TRANTYPE = @TranType", lineArgs) = 0 Then
                        Run(tr, "INSERT INTO " & strTable & " (COMPANYCODE, NOMINAL, " & If(blnAccount, "LEDGER, ACCOUNT, ", "") & "YEARCODE, PERIOD, TRANTYPE, BALANCE)" _
                            & " VALUES (@Company, @Nominal, " & If(blnAccount, "@Ledger, @Account, ", "") & "@Year, @Period, @TranType, @Value)", lineArgs)
                    End If
                Next
            Next
        End Sub

        ' The number of rows changed.
        Private Function Run(tr As SqlTransaction, strSQL As String, ParamArray args() As Object) As Integer
            Dim cmd As SqlCommand = NewCommand(mcn, strSQL, args)
            cmd.Transaction = tr
            Return cmd.ExecuteNonQuery()
        End Function

    End Class

End Namespace
