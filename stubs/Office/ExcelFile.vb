' Stand-in for Microsoft Excel: workbook files. An .xlsx is written and read with ClosedXML
' (values, formulas, number formats, Locked, comments, hidden rows/columns/sheets, widths,
' protection, document properties); CSV and the text of printouts are written here.
Imports System.IO
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Friend Module ExcelFile

        Friend Sub Save(wb As _Workbook, file As String)
            Using x As New XLWorkbook()
                For Each ws In wb.Sheets.List
                    Dim s = x.Worksheets.Add(ws.Name)
                    ' Any Visible other than -1 (xlSheetVisible) is saved as plain hidden, whereas
                    ' Excel keeps a very hidden sheet very hidden.
                    If CInt(ws.Visible) <> -1 Then s.Visibility = XLWorksheetVisibility.Hidden
                    If ws Is wb.ActiveSht Then s.SetTabActive()
                    ' Whole rows and columns first, so that a cell's own format wins.
                    For Each kv In ws.RowP
                        If ws.IsHidden(True, kv.Key) Then s.Row(kv.Key).Hide()
                        If kv.Value.ContainsKey("RowHeight") Then s.Row(kv.Key).Height = CDbl(kv.Value("RowHeight"))
                        SetStyle(s.Row(kv.Key).Style, kv.Value)
                    Next
                    For Each kv In ws.ColP
                        If ws.IsHidden(False, kv.Key) Then s.Column(kv.Key).Hide()
                        If kv.Value.ContainsKey("ColumnWidth") Then s.Column(kv.Key).Width = CDbl(kv.Value("ColumnWidth"))
                        SetStyle(s.Column(kv.Key).Style, kv.Value)
                    Next
                    For Each kv In ws.Data
                        Dim c = s.Cell(CInt(kv.Key >> 15), CInt(kv.Key And 32767)), v = kv.Value.V
                        If kv.Value.F IsNot Nothing Then
                            If kv.Value.FR Then c.FormulaR1C1 = kv.Value.F.Substring(1) Else c.FormulaA1 = kv.Value.F.Substring(1)
                        ElseIf TypeOf v Is Double Then
                            c.Value = CDbl(v)
                        ElseIf TypeOf v Is Date Then
                            c.Value = CDate(v)
                        ElseIf TypeOf v Is Boolean Then
                            c.Value = CBool(v)
                        ElseIf v IsNot Nothing Then
                            c.Value = CStr(v)
                        End If
                        ' Only number format and Locked reach the file. Fonts, fills, borders and
                        ' alignment set on ranges are dropped, though Excel would save them.
                        SetStyle(c.Style, kv.Value.P)
                        If kv.Value.P.ContainsKey("Comment") Then c.CreateComment().AddText(CType(kv.Value.P("Comment"), Comment).Text())
                    Next
                    If ws.IsProtected Then s.Protect(CStr(ws.Password))
                Next
                For Each p As Core.DocumentProperty In wb.BuiltinDocumentProperties
                    Select Case p.Name.ToLower()
                        Case "title" : x.Properties.Title = CStr(p.Value)
                        Case "author" : x.Properties.Author = CStr(p.Value)
                        Case "comments" : x.Properties.Comments = CStr(p.Value)
                        Case "company" : x.Properties.Company = CStr(p.Value)
                    End Select
                Next
                For Each p As Core.DocumentProperty In wb.CustomDocumentProperties
                    x.CustomProperties.Add(p.Name, CStr(p.Value))
                Next
                Using st = IO.File.Create(file)
                    x.SaveAs(st)
                End Using
            End Using
        End Sub

        Private Sub SetStyle(st As IXLStyle, p As Dictionary(Of String, Object))
            If p.ContainsKey("NumberFormat") Then st.NumberFormat.Format = CStr(p("NumberFormat"))
            If p.ContainsKey("Locked") Then st.Protection.Locked = CBool(p("Locked"))
        End Sub

        Friend Function Load(app As Application, file As String) As Workbook
            Dim wb As New Workbook With {.App = app, .Name = FileNameOf(file), .FullName = file}
            ' Column widths, row heights and all formats other than number format and Locked are
            ' not read back. A reopened workbook therefore lacks formatting that Excel would
            ' restore.
            Using st = IO.File.OpenRead(file), x As New XLWorkbook(st)
                For Each s In x.Worksheets
                    Dim ws As New Worksheet With {.WB = wb, .Name = s.Name}
                    wb.Sheets.List.Add(ws)
                    If s.Visibility <> XLWorksheetVisibility.Visible Then ws.Visible = False
                    If s.TabActive OrElse wb.ActiveSht Is Nothing Then wb.ActiveSht = ws
                    For Each c In s.CellsUsed(XLCellsUsedOptions.All)
                        Dim cell = ws.GetCell(c.Address.RowNumber, c.Address.ColumnNumber, True)
                        cell.V = ValueOf(c.Value)
                        If c.HasFormula Then cell.F = "=" & c.FormulaR1C1 : cell.FR = True
                        If c.Style.NumberFormat.Format <> "" Then cell.P("NumberFormat") = c.Style.NumberFormat.Format
                        If Not c.Style.Protection.Locked Then cell.P("Locked") = False
                        If c.HasComment Then cell.P("Comment") = New Comment()
                        If c.HasComment Then CType(cell.P("Comment"), Comment).Text(c.GetComment().Text)
                    Next
                    For Each r In s.Rows().Where(Function(h) h.IsHidden)
                        ws.Props(True, r.RowNumber())("Hidden") = True
                    Next
                    For Each c In s.Columns().Where(Function(h) h.IsHidden)
                        ws.Props(False, c.ColumnNumber())("Hidden") = True
                    Next
                    ws.IsProtected = s.IsProtected
                Next
                If x.Properties.Title <> "" Then wb.BuiltinDocumentProperties("Title") = x.Properties.Title
                If x.Properties.Author <> "" Then wb.BuiltinDocumentProperties("Author") = x.Properties.Author
                If x.Properties.Comments <> "" Then wb.BuiltinDocumentProperties("Comments") = x.Properties.Comments
                If x.Properties.Company <> "" Then wb.BuiltinDocumentProperties("Company") = x.Properties.Company
                For Each p In x.CustomProperties
                    wb.CustomDocumentProperties.Add(p.Name, False, , p.Value)
                Next
            End Using
            Return wb
        End Function

        Private Function ValueOf(v As XLCellValue) As Object
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case Else : Return v.ToString()
            End Select
        End Function

        ' The active sheet's used cells, as displayed.
        Friend Sub SaveCsv(ws As Worksheet, file As String)
            Dim q = Function(t As String) If(t.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & t.Replace("""", """""") & """", t)
            IO.File.WriteAllLines(file, Enumerable.Range(1, ws.LastRow).Select(Function(r) String.Join(",", Enumerable.Range(1, ws.LastCol).Select(Function(c) q(CStr(New Range(ws, r, c, r, c).Text))))))
        End Sub

        ' The visible rows of each visible sheet, visible columns padded to their widest text.
        Friend Function Lines(wb As _Workbook) As List(Of String)
            Dim out As New List(Of String)
            For Each ws In wb.Sheets.List.Where(Function(w) CInt(w.Visible) = -1)
                Dim text = Function(r As Integer, c As Integer) CStr(New Range(ws, r, c, r, c).Text)
                Dim cols = Enumerable.Range(1, ws.LastCol).Where(Function(c) Not ws.IsHidden(False, c)).ToList()
                Dim widths = cols.ToDictionary(Function(c) c, Function(c) ws.CellsIn(1, c, Range.MaxRow, c).Select(Function(kv) text(CInt(kv.Key >> 15), c).Length).DefaultIfEmpty(0).Max())
                out.AddRange(From r In Enumerable.Range(1, ws.LastRow) Where Not ws.IsHidden(True, r) Select String.Join("  ", cols.Select(Function(c) text(r, c).PadRight(widths(c)))).TrimEnd())
            Next
            Return out
        End Function

    End Module

End Namespace
