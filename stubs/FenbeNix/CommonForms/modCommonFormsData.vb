' Part of the stand-in for the maker's FenbeNix.Common library: the SqlClient plumbing that the
' populate, lookup, comment, dialog and ledger classes in this folder share.
Imports System.Data.SqlClient

Namespace FenbeNix.Common

    Friend Module modCommonFormsData

        ' Runs strSQL with the @name/value pairs in args and returns the rows.
        Friend Function GetTable(strConnect As String, strSQL As String, ParamArray args() As Object) As DataTable
            Using cn As New SqlConnection(strConnect), cmd As SqlCommand = NewCommand(cn, strSQL, args)
                Dim dt As New DataTable("Lookup")
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function

        ' Runs strSQL with the @name/value pairs in args and returns the rows it changed.
        Friend Function Execute(strConnect As String, strSQL As String, ParamArray args() As Object) As Integer
            Using cn As New SqlConnection(strConnect), cmd As SqlCommand = NewCommand(cn, strSQL, args)
                cn.Open()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function NewCommand(cn As SqlConnection, strSQL As String, args() As Object) As SqlCommand
            Dim cmd As New SqlCommand(strSQL, cn)
            For i As Integer = 0 To args.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        ' Binds "CODE: title" items to cbo from the rows' first two columns (code, title). Column 1
        ' of each item holds the code, which is also SelectedValue; the optional first entry
        ' strSelect has the code "XXXX".
        Friend Sub FillCodeCombo(cbo As ComboBox, dt As DataTable, strSelect As String)
            Dim dtItems As New DataTable
            dtItems.Columns.Add("DESCRIPTION")
            dtItems.Columns.Add("CODE")
            If strSelect <> "" Then dtItems.Rows.Add(strSelect, "XXXX")
            For Each dr As DataRow In dt.Rows
                dtItems.Rows.Add(dr(0).ToString & ": " & dr(1).ToString, dr(0).ToString)
            Next
            cbo.DataSource = Nothing
            cbo.DataSource = dtItems
            cbo.DisplayMember = "DESCRIPTION"
            cbo.ValueMember = "CODE"
        End Sub

    End Module

End Namespace
