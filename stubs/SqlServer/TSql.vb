' Stand-in for Microsoft SQL Server (not available here): the T-SQL forms of the program's SQL,
' rewritten for PostgreSQL. ISNULL, LEN, ISNUMERIC, FLOOR of text, DATEADD, DATEDIFF, CONVERT(DATETIME, ...)
' and + between strings are PostgreSQL functions and an operator in functions.sql beside this file.
Public Module TSql

    Private ReadOnly SelectEnd As New Regex("\G(FROM|UNION|WHERE|ORDER|GROUP|INTO|HAVING)\b", RegexOptions.IgnoreCase)

    ' The statements of a batch: split at semicolons and around SET <option> ON|OFF and
    ' USE <database> (SqlClient appends its SET options without a semicolon); USE is dropped.
    Public Function Split(strBatch As String) As List(Of String)
        Dim lits As New List(Of String)
        Dim s = Regex.Replace(Mask(strBatch, lits), "\b(SET\s+\w+\s+(ON|OFF)\b|USE\s+\w+)", ";$1;", RegexOptions.IgnoreCase)
        Return s.Split(";"c).Select(Function(x) Unmask(x.Trim(), lits)).
            Where(Function(x) x <> "" AndAlso Not Regex.IsMatch(x, "^USE\s", RegexOptions.IgnoreCase)).ToList()
    End Function

    ' One statement for PostgreSQL; names gets the select list's column names as spelled ("" for an
    ' unnamed expression, Nothing for *), or Nothing when the statement is no SELECT.
    Public Function ToPostgres(strStmt As String, ByRef names As List(Of String)) As String
        Dim lits As New List(Of String)
        Dim s = Mask(strStmt, lits)
        names = SelectNames(s, lits)
        s = Regex.Replace(s, "\[(\w+)\]", "$1")
        s = Regex.Replace(s, "\b(FROM|JOIN|UPDATE|INTO)\s+\w+\.(\w+\.\w+)", "$1 $2", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\(\s*index\s*=\s*\w+\s*\)", "", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\b(DATEADD|DATEDIFF)\s*\(\s*(\w+)\s*,", "$1('$2',", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bCONVERT\s*\(\s*DATETIME\s*,", "convert_datetime(", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bAS\s+\x01(\d+)\x01", Function(m) "AS """ & lits(CInt(m.Groups(1).Value)).Trim("'"c).ToLower() & """", RegexOptions.IgnoreCase)
        Return Unmask(Top(s), lits)
    End Function

    ' String literals become \x01n\x01 so that no rule looks inside them; comments are dropped.
    Private Function Mask(s As String, lits As List(Of String)) As String
        Return Regex.Replace(s, "'(?:[^']|'')*'|--[^\n]*|/\*.*?\*/", Function(m)
                                                                         If Not m.Value.StartsWith("'") Then Return " "
                                                                         lits.Add(m.Value)
                                                                         Return ChrW(1) & (lits.Count - 1) & ChrW(1)
                                                                     End Function, RegexOptions.Singleline)
    End Function

    Private Function Unmask(s As String, lits As List(Of String)) As String
        Return Regex.Replace(s, "\x01(\d+)\x01", Function(m) lits(CInt(m.Groups(1).Value)))
    End Function

    ' SELECT [DISTINCT] TOP n ... becomes SELECT ... LIMIT n at the end of its (sub)query.
    Private Function Top(s As String) As String
        Dim m = Regex.Match(s, "\bSELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
        If Not m.Success Then Return s
        Dim depth = 0, i = m.Index + m.Length
        While i < s.Length
            If s(i) = "("c Then depth += 1
            If s(i) = ")"c Then depth -= 1
            If depth < 0 Then Exit While
            i += 1
        End While
        s = s.Insert(i, " LIMIT " & m.Groups(2).Value & " ")
        Return Top(s.Remove(m.Index, m.Length).Insert(m.Index, "SELECT " & m.Groups(1).Value))
    End Function

    Private Function SelectNames(s As String, lits As List(Of String)) As List(Of String)
        Dim m = Regex.Match(s, "^\s*SELECT\s+(DISTINCT\s+)?(TOP\s+\d+\s+)?", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Dim names As New List(Of String)
        Dim depth = 0, start = m.Length
        For i = start To s.Length
            If i = s.Length OrElse depth = 0 AndAlso (s(i) = ","c OrElse Not (Char.IsLetterOrDigit(s(i - 1)) OrElse s(i - 1) = "_"c) AndAlso SelectEnd.IsMatch(s, i)) Then
                names.Add(ColumnName(s.Substring(start, i - start).Trim(), lits))
                If i = s.Length OrElse s(i) <> ","c Then Exit For
                start = i + 1
            ElseIf s(i) = "("c Then
                depth += 1
            ElseIf s(i) = ")"c Then
                depth -= 1
            End If
        Next
        Return names
    End Function

    ' The name SQL Server gives a select-list item: its alias, else the column it names, else none.
    Private Function ColumnName(strItem As String, lits As List(Of String)) As String
        If strItem.EndsWith("*") Then Return Nothing
        Dim m = Regex.Match(strItem, "\bAS\s+\x01(\d+)\x01$", RegexOptions.IgnoreCase)
        If m.Success Then Return lits(CInt(m.Groups(1).Value)).Trim("'"c)
        m = Regex.Match(strItem, "(?:^(?:\[?\w+\]?\.)*|[\w)\]\x01]\s+(?:AS\s+)?)\[?([A-Za-z_]\w*)\]?$", RegexOptions.IgnoreCase)
        If m.Success AndAlso Not Regex.IsMatch(m.Groups(1).Value, "^(NULL|END)$", RegexOptions.IgnoreCase) Then Return m.Groups(1).Value
        Return ""
    End Function

End Module
