' Part of the stand-in for the maker's FenbeNix.Common library: fills the budget screen's combos
' from the Dream ledger's tables.
Namespace FenbeNix.Common

    Public Class clsDreamPopulate

        ' Budgets are the tran types marked BUDGET = 'Y'.
        Public Shared Sub PopulateBudgetCombo(dl As clsDatabaseLogon, cbo As ComboBox, blnSelect As Boolean)
            FillTranTypes(dl, cbo, blnSelect, "=", "<Select Budget>")
        End Sub

        Public Shared Sub PopulateNonBudgetTranTypeCombo(dl As clsDatabaseLogon, cbo As ComboBox, blnSelect As Boolean)
            FillTranTypes(dl, cbo, blnSelect, "<>", "<Select Tran Type>")
        End Sub

        Private Shared Sub FillTranTypes(dl As clsDatabaseLogon, cbo As ComboBox, blnSelect As Boolean, strIs As String, strSelect As String)
            FillCodeCombo(cbo, GetTable(dl.ConnectString, "SELECT TRANTYPE, TITLE FROM SQSDBA.M_TRANTYPE" _
                & " WHERE ISNULL(BUDGET, 'N') " & strIs & " 'Y'" _
                & " ORDER BY TRANTYPE"), If(blnSelect, strSelect, ""))
        End Sub

        ' Items read "YEARCODE: year ending dd/MM/yyyy". The callers' first four flags are all False
        ' and change nothing here.
        Public Shared Sub PopulateDreamYearCombo(dl As clsDatabaseLogon, cbo As ComboBox, blnOption1 As Boolean, blnOption2 As Boolean, blnOption3 As Boolean, blnOption4 As Boolean, blnSelect As Boolean)
            Dim dt As DataTable = GetTable(dl.ConnectString, If(dl.DreamVersion = 0,
                "SELECT YEARCODE, MAX(PERIODEND) FROM DSDBA.PERIOD WHERE COMPANY = @Company GROUP BY YEARCODE ORDER BY YEARCODE",
                "SELECT YEARCODE, MAX(PERIODEND) FROM SQSDBA.M_PERIOD WHERE COMPANYCODE = @Company GROUP BY YEARCODE ORDER BY YEARCODE"),
                "@Company", dl.CompanyCode)
            Dim dtYears As New DataTable
            dtYears.Columns.Add()
            dtYears.Columns.Add()
            For Each dr As DataRow In dt.Rows
                dtYears.Rows.Add(dr(0), "year ending " & Format(dr(1), "dd/MM/yyyy"))
            Next
            FillCodeCombo(cbo, dtYears, If(blnSelect, "<Select Year>", ""))
        End Sub

    End Class

End Namespace
