' Stand-in for Microsoft Excel: ranges of cells. A range is a rectangle of one worksheet; values,
' formulas, number formats, Locked, comments, column widths, row heights and hidden rows and
' columns are kept on the sheet, the other formats on the range object itself.
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Friend Class Cell
        Friend V As Object, F As String, FR As Boolean
        Friend P As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend Function Clone() As Cell
            Return New Cell With {.V = V, .F = F, .FR = FR, .P = New Dictionary(Of String, Object)(P, StringComparer.OrdinalIgnoreCase)}
        End Function
    End Class

    Public Class Range
        Implements IEnumerable
        Friend Const MaxRow = 1048576, MaxCol = 16384
        Friend S As Worksheet, R1, C1, R2, C2, Kind As Integer ' Kind: 0 cells, 1 rows, 2 columns
        ''' <summary>
        ''' These formats belong only to this Range object, so a new Range over the same cells sees
        ''' the defaults again, whereas in Excel they belong to the cells.
        ''' </summary>
        Public Font As New Font, Interior As New Interior, Validation As New Validation
        Public HorizontalAlignment, VerticalAlignment, WrapText, Orientation, AddIndent, ShrinkToFit, MergeCells, FormulaHidden, Style, OutlineLevel As Object
        Private mBorders As New Dictionary(Of Integer, Border)

        Friend Sub New(sheet As Worksheet, rA As Integer, cA As Integer, rB As Integer, cB As Integer, Optional k As Integer = 0)
            S = sheet : R1 = Math.Min(rA, rB) : R2 = Math.Max(rA, rB) : C1 = Math.Min(cA, cB) : C2 = Math.Max(cA, cB) : Kind = k
        End Sub

        Private ReadOnly Property FullRows As Boolean
            Get
                Return C1 = 1 AndAlso C2 = MaxCol
            End Get
        End Property

        Private ReadOnly Property FullCols As Boolean
            Get
                Return R1 = 1 AndAlso R2 = MaxRow
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Public ReadOnly Property Count As Object
            Get
                Return If(Kind = 1, R2 - R1 + 1, If(Kind = 2, C2 - C1 + 1, CLng(R2 - R1 + 1) * (C2 - C1 + 1)))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(S, R1, C1, R2, C2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(S, R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(S, R1, C1, R2, C2, 2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(S, R1, 1, R2, MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(S, 1, C1, MaxRow, C2, 2)
            End Get
        End Property

        ' Cells(r, c), Rows(i), Columns(i), Rows("3:7"), Columns("B:D"); setting it sets the value.
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If TypeOf RowIndex Is String Then
                    Dim a = S.Range(RowIndex)
                    Return New Range(S, a.R1, a.C1, a.R2, a.C2, Kind)
                End If
                Dim i = CInt(RowIndex) - 1
                If Kind = 1 Then Return New Range(S, R1 + i, C1, R1 + i, C2, 1)
                If Kind = 2 Then Return New Range(S, R1, C1 + i, R2, C1 + i, 2)
                If ColumnIndex Is Nothing Then Return New Range(S, R1 + i \ (C2 - C1 + 1), C1 + i Mod (C2 - C1 + 1), R1 + i \ (C2 - C1 + 1), C1 + i Mod (C2 - C1 + 1))
                Return New Range(S, R1 + i, C1 + CInt(ColumnIndex) - 1, R1 + i, C1 + CInt(ColumnIndex) - 1)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public Property Value As Object
            Get
                ' For a multi-cell range this returns only the upper-left value, where Excel
                ' returns a two-dimensional array.
                Return S.GetCell(R1, C1)?.V
            End Get
            Set(v As Object)
                If TypeOf v Is Range Then v = CType(v, Range).Value
                For r = R1 To R2
                    For c = C1 To C2
                        S.Put(r, c, v)
                    Next
                Next
            End Set
        End Property

        Public WriteOnly Property FormulaR1C1 As Object
            Set(v As Object)
                Value = v
                If CStr(v).StartsWith("=") Then
                    For Each kv In S.CellsIn(R1, C1, R2, C2)
                        kv.Value.FR = True
                    Next
                End If
            End Set
        End Property

        ' The displayed string: the value shown through the number format.
        Public ReadOnly Property Text As Object
            Get
                Dim v = Value, f = CStr(GetP("NumberFormat", "General"))
                If v Is Nothing Then Return ""
                If TypeOf v Is String Then Return v
                If TypeOf v Is Boolean Then Return UCase(CStr(v))
                If TypeOf v Is Date AndAlso f = "General" Then Return CDate(v).ToShortDateString()
                Return New ExcelNumberFormat.NumberFormat(f).Format(v, Globalization.CultureInfo.CurrentCulture)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return GetP("NumberFormat", "General")
            End Get
            Set(v As Object)
                SetP("NumberFormat", v)
            End Set
        End Property

        Public Property Locked As Object
            Get
                Return GetP("Locked", True)
            End Get
            Set(v As Object)
                SetP("Locked", CBool(v))
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Return GetP("ColumnWidth", 8.43)
            End Get
            Set(v As Object)
                SetP("ColumnWidth", CDbl(v))
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Return GetP("RowHeight", 15.0)
            End Get
            Set(v As Object)
                SetP("RowHeight", CDbl(v))
            End Set
        End Property

        ' Only whole rows or whole columns hide.
        Public Property Hidden As Object
            Get
                ' A range that is not whole rows is treated as its columns, so a partial range
                ' hides those columns, where Excel raises an error instead.
                Return S.IsHidden(FullRows, If(FullRows, R1, C1))
            End Get
            Set(v As Object)
                For i = If(FullRows, R1, C1) To If(FullRows, R2, C2)
                    S.Props(FullRows, i)("Hidden") = CBool(v)
                Next
            End Set
        End Property

        Public ReadOnly Property Comment As Comment
            Get
                Return GetP("Comment", Nothing)
            End Get
        End Property

        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            If S.GetCell(R1, C1)?.P.ContainsKey("Comment") Then Throw New InvalidOperationException("The cell already has a comment.")
            Dim c As New Comment
            If Text IsNot Nothing Then c.Text(Text)
            SetP("Comment", c)
            Return c
        End Function

        Public ReadOnly Property Borders(Index As Object) As Border
            Get
                If Not mBorders.ContainsKey(CInt(Index)) Then mBorders(CInt(Index)) = New Border
                Return mBorders(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Left As Object
            Get
                ' Every column counts as 48 points and every row as 15, ignoring any set
                ' ColumnWidth or RowHeight, unlike Excel's real positions.
                Return (C1 - 1) * 48.0
            End Get
        End Property

        Public ReadOnly Property Top As Object
            Get
                Return (R1 - 1) * 15.0
            End Get
        End Property

        Public ReadOnly Property Width As Object
            Get
                Return (C2 - C1 + 1) * 48.0
            End Get
        End Property

        Public ReadOnly Property Height As Object
            Get
                Return (R2 - R1 + 1) * 15.0
            End Get
        End Property

        Public Sub [Select]()
            S.Sel = Me
            S.Act = New Range(S, R1, C1, R1, C1)
        End Sub

        ' A cell inside the selection becomes the active cell; anything else is selected.
        Public Sub Activate()
            If R1 = R2 AndAlso C1 = C2 AndAlso R1 >= S.Sel.R1 AndAlso R1 <= S.Sel.R2 AndAlso C1 >= S.Sel.C1 AndAlso C1 <= S.Sel.C2 Then S.Act = Me Else [Select]()
        End Sub

        Public Sub ClearContents()
            For Each kv In S.CellsIn(R1, C1, R2, C2)
                kv.Value.V = Nothing
                kv.Value.F = Nothing
            Next
        End Sub

        Public Sub Clear()
            S.Remove(R1, C1, R2, C2)
        End Sub

        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            If Sideways(Shift, XlDirection.xlToRight) Then S.Shift(False, C1, R1, R2, C2 - C1 + 1) Else S.Shift(True, R1, C1, C2, R2 - R1 + 1)
        End Sub

        Public Sub Delete(Optional Shift As Object = Nothing)
            S.Remove(R1, C1, R2, C2)
            If Sideways(Shift, -4159) Then S.Shift(False, C2 + 1, R1, R2, C1 - C2 - 1) Else S.Shift(True, R2 + 1, C1, C2, R1 - R2 - 1) ' -4159 = xlToLeft
        End Sub

        Private Function Sideways(shift As Object, dir As Integer) As Boolean
            Return If(Arg(shift, Nothing) Is Nothing, FullCols AndAlso Not FullRows, CInt(shift) = dir)
        End Function

        Public Sub Copy(Optional Destination As Object = Nothing)
            S.WB.App.Clip = Me
            S.WB.App.ClipCells = S.CellsIn(R1, C1, R2, C2).ToDictionary(Function(kv) Worksheet.Key(CInt(kv.Key >> 15) - R1, CInt(kv.Key And 32767) - C1), Function(kv) kv.Value.Clone())
            If Destination IsNot Nothing Then S.WB.App.Paste(Destination, False)
        End Sub

        Public Sub PasteSpecial(Optional Paste As Object = Nothing, Optional Operation As Object = Nothing, Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing)
            ' Operation, SkipBlanks and Transpose are ignored here, though Excel applies them.
            S.WB.App.Paste(Me, CInt(Arg(Paste, 0)) = XlPasteType.xlPasteValues)
        End Sub

        ' Keeps only the upper-left value, as Excel does.
        Public Sub Merge(Optional Across As Object = Nothing)
            For Each kv In S.CellsIn(R1, C1, R2, C2)
                If kv.Key <> Worksheet.Key(R1, C1) Then kv.Value.V = Nothing
            Next
            ' Across is ignored, so the whole block becomes one merge, while Excel merges each row
            ' separately.
            MergeCells = True
        End Sub

        ' Column widths follow the longest text in the range; row heights stay as they are.
        Public Sub AutoFit()
            If Kind = 1 OrElse FullRows Then Return
            Dim w As New Dictionary(Of Integer, Integer)
            For Each kv In S.CellsIn(R1, C1, R2, C2)
                Dim c = CInt(kv.Key And 32767), n = CStr(New Range(S, CInt(kv.Key >> 15), c, CInt(kv.Key >> 15), c).Text).Length
                If Not w.ContainsKey(c) OrElse w(c) < n Then w(c) = n
            Next
            For Each kv In w
                S.Props(False, kv.Key)("ColumnWidth") = Math.Max(kv.Value + 1.0, 8.43)
            Next
        End Sub

        Public ReadOnly Property [End](Direction As Object) As Range
            Get
                Dim dr = 0, dc = 0
                Select Case CInt(Direction)
                    Case XlDirection.xlDown : dr = 1
                    Case XlDirection.xlUp : dr = -1
                    Case XlDirection.xlToRight : dc = 1
                    Case Else : dc = -1
                End Select
                Dim r = R1, c = C1, lastR = S.LastRow, lastC = S.LastCol
                Dim filled = Function(rr As Integer, cc As Integer) rr >= 1 AndAlso cc >= 1 AndAlso If(S.GetCell(rr, cc)?.V, S.GetCell(rr, cc)?.F) IsNot Nothing
                If filled(r, c) AndAlso filled(r + dr, c + dc) Then
                    While filled(r + dr, c + dc)
                        r += dr : c += dc
                    End While
                Else
                    Do
                        r += dr : c += dc
                        If r < 1 OrElse c < 1 OrElse r > lastR OrElse c > lastC Then
                            r = If(dr = 0, r, If(dr > 0, MaxRow, 1)) : c = If(dc = 0, c, If(dc > 0, MaxCol, 1))
                            Exit Do
                        End If
                    Loop Until filled(r, c)
                End If
                Return New Range(S, r, c, r, c)
            End Get
        End Property

        Public Function SpecialCells(Type As Object, Optional Value As Object = Nothing) As Range
            ' Excel supports many other cell types, but this stub throws for every type except the
            ' last cell.
            If CInt(Type) <> XlCellType.xlCellTypeLastCell Then Throw New NotSupportedException("SpecialCells " & CStr(Type))
            Return New Range(S, S.LastRow, S.LastCol, S.LastRow, S.LastCol)
        End Function

        ' The next matching cell after After (or before it, searching backwards), wrapping round;
        ' Nothing when no cell matches.
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional SearchDirection As Object = Nothing, Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing) As Range
            ' LookIn, MatchByte and SearchFormat are ignored, and a formula cell is searched by
            ' its formula. LookAt and MatchCase default afresh on each call, while Excel keeps the
            ' previous call's settings.
            Dim rx = Pattern(What, LookAt, MatchCase), byCols = CInt(Arg(SearchOrder, 1)) = XlSearchOrder.xlByColumns
            Dim order = Function(r As Long, c As Long) If(byCols, (c << 21) + r, (r << 15) + c)
            Dim hits = (From kv In S.CellsIn(R1, C1, R2, C2) Let t = Searched(kv.Value) Where t <> "" AndAlso rx.IsMatch(t)
                        Select k = order(kv.Key >> 15, kv.Key And 32767), kv.Key Order By k).ToList()
            If hits.Count = 0 Then Return Nothing
            Dim a = If(TypeOf Arg(After, Nothing) Is Range, CType(After, Range), New Range(S, R1, C1, R1, C1)), ak = order(a.R1, a.C1)
            Dim hit = If(CInt(Arg(SearchDirection, 1)) = XlSearchDirection.xlPrevious,
                If(hits.LastOrDefault(Function(h) h.k < ak), hits.Last), If(hits.FirstOrDefault(Function(h) h.k > ak), hits.First))
            Return New Range(S, CInt(hit.Key >> 15), CInt(hit.Key And 32767), CInt(hit.Key >> 15), CInt(hit.Key And 32767))
        End Function

        ' Replaces What (with * and ? wildcards) inside the text of every cell of the range.
        Public Function Replace(What As Object, Replacement As Object, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing, Optional ReplaceFormat As Object = Nothing) As Boolean
            ' SearchOrder, MatchByte and the format arguments are ignored, unlike in Excel.
            Dim rx = Pattern(What, LookAt, MatchCase), repl = Convert.ToString(Replacement)
            For Each kv In S.CellsIn(R1, C1, R2, C2).ToList()
                Dim t = Searched(kv.Value)
                If t <> "" AndAlso rx.IsMatch(t) Then S.Put(CInt(kv.Key >> 15), CInt(kv.Key And 32767), rx.Replace(t, Function(m) repl))
            Next
            Return True
        End Function

        Private Shared Function Searched(c As Cell) As String
            Return If(c.F, If(TypeOf c.V Is String, CStr(c.V), Convert.ToString(c.V)))
        End Function

        Private Shared Function Pattern(what As Object, lookAt As Object, matchCase As Object) As Regex
            Dim p = Regex.Escape(CStr(what)).Replace("\*", ".*?").Replace("\?", ".")
            If CInt(Arg(lookAt, XlLookAt.xlPart)) <> XlLookAt.xlPart Then p = "^" & p & "$"
            Return New Regex(p, If(CBool(Arg(matchCase, False)), RegexOptions.None, RegexOptions.IgnoreCase))
        End Function

        ' Sorts the rows of the range on the column of Key1: numbers, then text, blanks last.
        Public Sub Sort(Optional Key1 As Object = Nothing, Optional Order1 As Object = Nothing, Optional Header As Object = Nothing, Optional OrderCustom As Object = Nothing, Optional MatchCase As Object = Nothing, Optional Orientation As Object = Nothing, Optional DataOption1 As Object = Nothing)
            ' Only one key is supported. Header xlGuess counts as no header, Orientation and
            ' MatchCase are ignored, and the comparison is always case-insensitive, whereas Excel
            ' guesses headers and honours those arguments.
            Dim kc = If(TypeOf Key1 Is Range, CType(Key1, Range).C1, C1), first = R1 + If(CInt(Arg(Header, 2)) = 1, 1, 0)
            Dim rows = Enumerable.Range(first, Math.Max(0, Math.Min(R2, S.LastRow) - first + 1)).Select(Function(r) Enumerable.Range(C1, C2 - C1 + 1).ToDictionary(Function(c) c, Function(c) S.GetCell(r, c))).ToList()
            Dim key = Function(d As Dictionary(Of Integer, Cell)) d(kc)?.V
            Dim num = Function(d As Dictionary(Of Integer, Cell)) If(TypeOf key(d) Is Date, CDate(key(d)).ToOADate(), If(TypeOf key(d) Is Double, CDbl(key(d)), Double.NaN))
            Dim txt = Function(d As Dictionary(Of Integer, Cell)) If(Double.IsNaN(num(d)), CStr(key(d)), "")
            Dim filled = rows.Where(Function(d) key(d) IsNot Nothing)
            Dim sorted = If(CInt(Arg(Order1, 1)) = XlSortOrder.xlDescending,
                filled.OrderBy(Function(d) Not Double.IsNaN(num(d))).ThenByDescending(num).ThenByDescending(txt, StringComparer.CurrentCultureIgnoreCase),
                filled.OrderBy(Function(d) Double.IsNaN(num(d))).ThenBy(num).ThenBy(txt, StringComparer.CurrentCultureIgnoreCase)).Concat(rows.Where(Function(d) key(d) Is Nothing)).ToList()
            S.Remove(first, C1, first + rows.Count - 1, C2)
            For i = 0 To sorted.Count - 1
                For Each kv In sorted(i).Where(Function(x) x.Value IsNot Nothing)
                    S.Data(Worksheet.Key(first + i, kv.Key)) = kv.Value
                Next
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Whole rows or columns stop at the last used row or column, where Excel would go on
            ' to the sheet's edge.
            Dim lastR = If(FullCols, Math.Min(R2, S.LastRow), R2), lastC = If(FullRows, Math.Min(C2, S.LastCol), C2)
            If Kind = 1 Then Return Enumerable.Range(R1, lastR - R1 + 1).Select(Function(r) New Range(S, r, C1, r, C2, 1)).GetEnumerator()
            If Kind = 2 Then Return Enumerable.Range(C1, lastC - C1 + 1).Select(Function(c) New Range(S, R1, c, R2, c, 2)).GetEnumerator()
            Return (From r In Enumerable.Range(R1, lastR - R1 + 1) From c In Enumerable.Range(C1, lastC - C1 + 1) Select New Range(S, r, c, r, c)).GetEnumerator()
        End Function

        ' A format is looked up on the cell, then its row, its column and the sheet.
        Friend Function GetP(name As String, def As Object) As Object
            Dim d As Dictionary(Of String, Object) = Nothing, c = S.GetCell(R1, C1)
            If c IsNot Nothing AndAlso c.P.ContainsKey(name) Then Return c.P(name)
            If S.RowP.TryGetValue(R1, d) AndAlso d.ContainsKey(name) Then Return d(name)
            If S.ColP.TryGetValue(C1, d) AndAlso d.ContainsKey(name) Then Return d(name)
            Return If(S.SheetP.ContainsKey(name), S.SheetP(name), def)
        End Function

        Friend Sub SetP(name As String, v As Object)
            If FullRows OrElse FullCols Then
                If FullRows AndAlso FullCols Then
                    S.SheetP(name) = v
                    S.RowP.Clear()
                    S.ColP.Clear()
                Else
                    For i = If(FullRows, R1, C1) To If(FullRows, R2, C2)
                        S.Props(FullRows, i)(name) = v
                    Next
                End If
                For Each kv In S.CellsIn(R1, C1, R2, C2)
                    kv.Value.P.Remove(name)
                Next
            Else
                For r = R1 To R2
                    For c = C1 To C2
                        S.GetCell(r, c, True).P(name) = v
                    Next
                Next
            End If
        End Sub
    End Class

    Public Class Font
        Public Bold, Italic, ColorIndex As Object, Name As Object = "Calibri", Size As Object = 11
    End Class

    Public Class Interior
        Public ColorIndex As Object = Constants.xlNone, Color As Object = 16777215, Pattern, PatternColorIndex As Object
    End Class

    Public Class Border
        Public LineStyle As Object = Constants.xlNone, Weight, ColorIndex As Object
    End Class

    Public Class Comment
        Public Visible As Object
        Private mText As String = ""
        ''' <summary>
        ''' Start and Overwrite are ignored, and any text given replaces the whole comment.
        ''' </summary>
        Public Function Text(Optional s As Object = Nothing, Optional Start As Object = Nothing, Optional Overwrite As Object = Nothing) As String
            If s IsNot Nothing Then mText = CStr(s)
            Return mText
        End Function
    End Class

    Public Class Validation
        Public IgnoreBlank, InCellDropdown, ErrorTitle, ErrorMessage, ShowInput, ShowError As Object
        Friend Rule As Object()
        Public Sub Add(Type As Object, Optional AlertStyle As Object = Nothing, Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing, Optional Formula2 As Object = Nothing)
            ' This only records the rule and never checks entries. A second Add overwrites the
            ' first, where Excel raises an error.
            Rule = {Type, AlertStyle, [Operator], Formula1, Formula2}
        End Sub
        Public Sub Delete()
            Rule = Nothing
        End Sub
    End Class

End Namespace
