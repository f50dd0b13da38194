' Part of the stand-in for the maker's FenbeNix.Common library: fills combos from the trading
' system's tables.
Namespace FenbeNix.Common

    Public Class clsProactisPopulate

        ' Items read "NOMINAL: title", of strType ("B" balance sheet, "T" trading; "" = all). The
        ' callers' other arguments are always False or "" and change nothing here.
        Public Shared Sub PopulateNominalCombo(dl As clsDatabaseLogon, cbo As ComboBox, blnSelect As Boolean, strType As String, strOption1 As String, blnOption As Boolean, strOption2 As String, strOption3 As String)
            FillCodeCombo(cbo, GetTable(dl.ConnectString, "SELECT NOMINAL, TITLE FROM DSDBA.NOMINALS" _
                & " WHERE COMPANY = @Company AND (@Type = '' OR NOMINAL_TYPE = @Type) ORDER BY NOMINAL",
                "@Company", dl.CompanyCode, "@Type", strType), If(blnSelect, "<Select Nominal>", ""))
        End Sub

    End Class

End Namespace
