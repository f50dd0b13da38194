' Part of the stand-in for the maker's FenbeNix.Common library: code-to-text lookups of the
' trading system for the print engines.
Namespace FenbeNix.Common

    Public Class clsProactisLookups

        ' strLookup "D" reads document statuses, anything else item statuses. An unknown code comes
        ' back as it was.
        Public Shared Function GetProactisStatusDescription(dl As clsDatabaseLogon, strStatus As String, strLookup As String) As String
            Return Lookup(dl, "SELECT DESCRIPTION FROM DSDBA." & If(strLookup = "D", "DOC_STATUS", "DOC_ITEM_STATUS") & " WHERE STATUS = @Code", strStatus)
        End Function

        Public Shared Function GetProactisUoMDescription(dl As clsDatabaseLogon, strUoMCode As String) As String
            Return Lookup(dl, "SELECT DESCRIPTION FROM DSDBA.UNITS_OF_MEASURE WHERE UOM_CODE = @Code", strUoMCode)
        End Function

        Private Shared Function Lookup(dl As clsDatabaseLogon, strSQL As String, strCode As String) As String
            Dim dt As DataTable = GetTable(dl.ConnectString, strSQL, "@Code", strCode)
            Return If(dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)), strCode, dt.Rows(0)(0).ToString)
        End Function

    End Class

End Namespace
