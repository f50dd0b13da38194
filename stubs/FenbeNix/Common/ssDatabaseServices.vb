' Stand-in for the maker's FenbeNix.Common database services (not available here): queries on
' the logon's ConnectString through SqlClient.
Namespace FenbeNix.Common

    Public Module ssDatabaseServices

        ' Runs strSQL and returns its rows, Nothing on failure with the reason in strError.
        Public Function ssGetDataset(dl As clsDatabaseLogon, ByRef strError As String, strSQL As String,
                                     Optional strDataSetName As String = "", Optional strTableName As String = "",
                                     Optional intTimeout As Integer = 0) As DataSet
            Try
                Dim ds As New DataSet(If(strDataSetName = "", "dsLookup", strDataSetName))
                Using cn As New SqlClient.SqlConnection(dl.ConnectString), da As New SqlClient.SqlDataAdapter(strSQL, cn)
                    If intTimeout > 0 Then da.SelectCommand.CommandTimeout = intTimeout
                    da.Fill(ds, If(strTableName = "", "Lookup", strTableName))
                End Using
                strError = ""
                Return ds
            Catch ex As Exception
                strError = ex.Message
                Return Nothing
            End Try
        End Function

        Public Function ssGetDataTable(dl As clsDatabaseLogon, ByRef strError As String, strSQL As String,
                                       Optional blnUnused As Boolean = False) As DataTable
            Dim ds As DataSet = ssGetDataset(dl, strError, strSQL)
            Return If(ds Is Nothing, Nothing, ds.Tables(0))
        End Function

        ' strTable is "schema.table"; names are compared in lower case, as the database keeps them.
        Public Function ssTableExists(dl As clsDatabaseLogon, strTable As String) As Boolean
            Dim astrName() As String = strTable.ToLower().Split("."c)
            Return ssQuery(dl.ConnectString, "SELECT 1 AS FOUND FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = @P0 AND TABLE_NAME = @P1",
                           astrName(0), astrName(1)).Rows.Count > 0
        End Function

        Public Function ssFieldExists(dl As clsDatabaseLogon, strTable As String, strField As String) As Boolean
            Dim astrName() As String = strTable.ToLower().Split("."c)
            Return ssQuery(dl.ConnectString, "SELECT 1 AS FOUND FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = @P0 AND TABLE_NAME = @P1 AND COLUMN_NAME = @P2",
                           astrName(0), astrName(1), strField.ToLower()).Rows.Count > 0
        End Function

        ' The stand-in's own helpers: strSQL with its values as @P0, @P1 ... in order.
        Friend Function ssQuery(strConnect As String, strSQL As String, ParamArray avarValues() As Object) As DataTable
            Return GetTable(strConnect, strSQL, ssNamedValues(avarValues))
        End Function

        ' The first column of the first row as text, "" when there is none.
        Friend Function ssQueryValue(strConnect As String, strSQL As String, ParamArray avarValues() As Object) As String
            Dim dt As DataTable = ssQuery(strConnect, strSQL, avarValues)
            Return If(dt.Rows.Count = 0, "", Convert.ToString(dt.Rows(0)(0)))
        End Function

        Friend Sub ssExecute(strConnect As String, strSQL As String, ParamArray avarValues() As Object)
            Execute(strConnect, strSQL, ssNamedValues(avarValues))
        End Sub

        ' The values as the @P0, @P1 ... name/value pairs GetTable and Execute take; Nothing is "".
        Private Function ssNamedValues(avarValues() As Object) As Object()
            Return avarValues.SelectMany(Function(v, i) New Object() {"@P" & i, If(v, "")}).ToArray
        End Function

    End Module

End Namespace
