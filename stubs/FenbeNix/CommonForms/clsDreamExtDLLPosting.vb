' Part of the stand-in for the Dream ledger's external posting interface (a host program that
' can't be had here): allocation and due date changes, done on the ledger's tables.
Namespace FenbeNix.Common

    Public Class clsDreamExtDLLPosting

        ' The ledger's program folder: this stand-in lives with the program.
        Public Shared Function GetDreamPath(blnOption As Boolean) As String
            Return AppDomain.CurrentDomain.BaseDirectory
        End Function

        ' Allocates the account's open debits against its open credits of the company's default
        ' tran type, oldest first: a line used up becomes "P" (allocated today), one used in part
        ' "Z" with what is left. Returns the message for the user; blnCreated tells whether
        ' anything was allocated. The callers' last argument is always "" and changes nothing.
        Public Shared Function CreateAllocationByQuery(ByRef blnCreated As Boolean, dl As clsDatabaseLogon, strLedger As String, strAccount As String, strOption As String) As String
            Dim dt As DataTable = GetTable(dl.ConnectString, "SELECT DOCTYPE, DOCNUM, DETAILLINE, UNALLOCATED FROM SQSDBA.D_DETAILS" _
                & " WHERE COMPANYCODE = @Company AND LEDGER = @Ledger AND ACCOUNT = @Account AND TRANTYPE = @TranType AND DETAILSTATUS <> 'P'" _
                & " AND UNALLOCATED <> 0 ORDER BY DOCDATE, DOCTYPE, DOCNUM, DETAILLINE",
                "@Company", dl.CompanyCode, "@Ledger", strLedger, "@Account", strAccount, "@TranType", dl.DefaultTranType)
            Dim decDebits, decCredits As Decimal
            For Each dr As DataRow In dt.Rows
                If dr("UNALLOCATED") > 0 Then decDebits += dr("UNALLOCATED") Else decCredits -= dr("UNALLOCATED")
            Next
            Dim decAllocate As Decimal = Math.Min(decDebits, decCredits)
            blnCreated = decAllocate > 0
            If Not blnCreated Then Return "There is nothing to allocate on account " & strAccount & "."
            Dim decLeft() As Decimal = {decAllocate, decAllocate}        ' still to take from credits (0) and debits (1)
            Dim intItems As Integer = 0
            For Each dr As DataRow In dt.Rows
                Dim decOpen As Decimal = dr("UNALLOCATED")
                Dim intSide As Integer = If(decOpen > 0, 1, 0)
                Dim decTake As Decimal = Math.Min(Math.Abs(decOpen), decLeft(intSide))
                If decTake = 0 Then Continue For
                decLeft(intSide) -= decTake
                Dim decRest As Decimal = decOpen - Math.Sign(decOpen) * decTake
                intItems += 1
                Execute(dl.ConnectString, "UPDATE SQSDBA.D_DETAILS SET UNALLOCATED = @Rest, DETAILSTATUS = @Status, HIGHDATE = @Today" _
                    & " WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType AND DOCNUM = @DocNum AND DETAILLINE = @Line",
                    "@Rest", decRest, "@Status", If(decRest = 0, "P", "Z"), "@Today", Today, "@Company", dl.CompanyCode,
                    "@DocType", dr("DOCTYPE"), "@DocNum", dr("DOCNUM"), "@Line", dr("DETAILLINE"))
            Next
            Return "Allocated " & Format(decAllocate, "0.00") & " over " & intItems & " items on account " & strAccount & "."
        End Function

        ' Sets the due date of the ledger document strDocumentNo (type then number, e.g. "SI123");
        ' False when no date was chosen or no such document.
        Public Shared Function ChangeDreamDocument(dl As clsDatabaseLogon, strDocumentNo As String, dtDue As Date, strDebugLog As String) As Boolean
            Dim strDocType As String = strDocumentNo.TrimEnd("0123456789".ToCharArray)
            If dtDue = Date.MinValue OrElse Not IsNumeric(Mid(strDocumentNo, Len(strDocType) + 1)) Then Return False
            Return Execute(dl.ConnectString, "UPDATE SQSDBA.D_DETAILS SET DUEDATE = @Due WHERE COMPANYCODE = @Company AND DOCTYPE = @DocType AND DOCNUM = @DocNum",
                "@Due", dtDue, "@Company", dl.CompanyCode, "@DocType", strDocType, "@DocNum", CInt(Mid(strDocumentNo, Len(strDocType) + 1))) > 0
        End Function

    End Class

End Namespace
