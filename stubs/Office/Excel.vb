' Stand-in for Microsoft Excel: the application, workbooks and worksheets as the project drives
' them. Workbooks are saved as real .xlsx files (ClosedXML) and opened from them; CSV and PDF
' are written as plain files, and a printout is a PDF in the print folder.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        ''' <summary>
        ''' These are only stored in this stub and nothing reads them back, unlike Excel, where for
        ''' example ScreenUpdating and Calculation change how it redraws and recalculates.
        ''' </summary>
        Public Visible, ScreenUpdating, DisplayAlerts, StatusBar, Calculation As Object
        ''' <summary>
        ''' Fixed at "16.0" in this stub, unlike Excel, which reports the version installed.
        ''' </summary>
        Public ReadOnly Version As String = "16.0"
        Public ReadOnly ErrorCheckingOptions As New ErrorCheckingOptions, COMAddIns As New List(Of Core.COMAddIn)
        Public ReadOnly Workbooks As Workbooks, ActiveWindow As Window
        Friend Active As Workbook, Clip As Range, ClipCells As Dictionary(Of Long, Cell)

        Public Sub New()
            Workbooks = New Workbooks With {.App = Me}
            ActiveWindow = New Window With {.App = Me}
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Active?.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return Active?.ActiveSht.Act
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Return Active?.ActiveSht.Sel
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Active.Sheets
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Active.Sheets
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Active.ActiveSht.Cells
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Active.ActiveSht.Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Active.ActiveSht.Columns
            End Get
        End Property

        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Return Active.ActiveSht.Range(Cell1, Cell2)
        End Function

        ' False (or 0) ends copy mode; it reads as True while something is copied.
        Public Property CutCopyMode As Object
            Get
                Return Clip IsNot Nothing
            End Get
            Set(value As Object)
                If Not CBool(value) Then Clip = Nothing
            End Set
        End Property

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        ''' <summary>
        ''' Workbooks are dropped unsaved and without a prompt, whatever DisplayAlerts holds; Excel
        ''' asks about unsaved changes when alerts are on.
        ''' </summary>
        Public Sub Quit()
            Workbooks.List.Clear()
            Active = Nothing
        End Sub

        ' Pastes the copied cells with their upper-left corner on dest's.
        Friend Sub Paste(dest As Range, valuesOnly As Boolean)
            Dim ws = dest.S
            If Not valuesOnly Then ws.Remove(dest.R1, dest.C1, dest.R1 + Clip.R2 - Clip.R1, dest.C1 + Clip.C2 - Clip.C1)
            For Each kv In ClipCells
                Dim r = dest.R1 + CInt(kv.Key >> 15), c = dest.C1 + CInt(kv.Key And 32767)
                If valuesOnly Then ws.GetCell(r, c, True).V = kv.Value.V Else ws.Data(Worksheet.Key(r, c)) = kv.Value.Clone()
            Next
        End Sub
    End Class

    Public Class ErrorCheckingOptions
        Public BackgroundChecking As Object = True
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Friend App As Application, List As New List(Of Workbook), Made As Integer

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By number or by file name (without folder).
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then Return List.First(Function(w) String.Equals(w.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' Template is ignored: the new workbook always starts with one sheet, unlike Excel, which
        ''' uses the template or its setting for sheets in a new workbook.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Made += 1
            Dim wb As New Workbook With {.App = App, .Name = "Book" & Made}
            wb.Sheets.Add()
            List.Add(wb)
            wb.Activate()
            Return wb
        End Function

        ''' <summary>
        ''' Every argument after Filename, such as ReadOnly or Password, is ignored in this stub.
        ''' </summary>
        Public Function Open(Filename As String, ParamArray Rest As Object()) As Workbook
            Dim full = Path.GetFullPath(Filename)
            Dim wb = List.FirstOrDefault(Function(w) w.FullName = full)
            If wb Is Nothing Then
                wb = ExcelFile.Load(App, full)
                List.Add(wb)
            End If
            wb.Activate()
            Return wb
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

    Public Class _Workbook
        Friend App As Application, FullName As String, Csv As Boolean, ActiveSht As Worksheet
        Public Name As String
        Public ReadOnly Sheets As Sheets, Names As New Names, BuiltinDocumentProperties As New Core.DocumentProperties, CustomDocumentProperties As New Core.DocumentProperties
        Private mStyles As New Dictionary(Of String, Style)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Sheets = New Sheets With {.WB = Me}
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return ActiveSht
            End Get
        End Property

        Public ReadOnly Property Styles(Index As Object) As Style
            Get
                ' Any unknown name makes a new style here, whereas Excel raises an error for a
                ' style the workbook does not have.
                If Not mStyles.ContainsKey(CStr(Index)) Then mStyles(CStr(Index)) = New Style With {.Name = CStr(Index)}
                Return mStyles(CStr(Index))
            End Get
        End Property

        Public Sub Activate()
            App.Active = Me
        End Sub

        Public Sub Save()
            SaveAs(If(FullName, Name), If(Csv, XlFileFormat.xlCSV, Nothing))
        End Sub

        ' Without an Excel extension the name gets .xlsx (or .csv for the CSV format).
        Public Sub SaveAs(Filename As Object, ParamArray FileFormatAndRest As Object())
            ' Any format but xlCSV is written as .xlsx, and the later arguments, such as Password,
            ' are ignored, unlike Excel.
            Dim f = Path.GetFullPath(CStr(Filename)), isCsv = CInt(Arg(FileFormatAndRest.FirstOrDefault(), 51)) = XlFileFormat.xlCSV
            If Not {".xlsx", ".xlsm", ".xls", ".xlsb", ".csv"}.Contains(Path.GetExtension(f).ToLower()) Then f &= If(isCsv, ".csv", ".xlsx")
            If isCsv Then ExcelFile.SaveCsv(ActiveSht, f) Else ExcelFile.Save(Me, f)
            FullName = f : Name = FileNameOf(f) : Csv = isCsv
        End Sub

        Public Sub Close(ParamArray SaveChangesAndRest As Object())
            ' A missing SaveChanges closes without saving and without a prompt, whereas Excel asks
            ' about unsaved changes when alerts are on.
            If CBool(Arg(SaveChangesAndRest.FirstOrDefault(), False)) Then Save()
            App.Workbooks.List.Remove(Me)
            If App.Active Is Me Then App.Active = App.Workbooks.List.LastOrDefault()
        End Sub

        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing)
            ' From and To are not passed on, unlike Excel, which prints only that page range.
            PrintCopies("", Name, ExcelFile.Lines(Me), Copies)
        End Sub

        Public Sub ExportAsFixedFormat(Type As Object, Filename As Object, ParamArray Rest As Object())
            Dim f = CStr(Filename)
            ' Type is ignored and a PDF is always written, whereas Excel writes XPS for xlTypeXPS.
            WritePdf(If(f.ToLower().EndsWith(".pdf"), f, f & ".pdf"), ExcelFile.Lines(Me))
        End Sub
    End Class

    Public Class Workbook
        Inherits _Workbook
    End Class

    Public Class Names
        Friend Refs As New Dictionary(Of String, Object)
        ' The tenth argument is RefersToR1C1.
        Public Function Add(Optional Name As Object = Nothing, Optional RefersTo As Object = Nothing, Optional Visible As Object = Nothing, Optional MacroType As Object = Nothing, Optional ShortcutKey As Object = Nothing, Optional Category As Object = Nothing, Optional NameLocal As Object = Nothing, Optional RefersToLocal As Object = Nothing, Optional CategoryLocal As Object = Nothing, Optional RefersToR1C1 As Object = Nothing) As Object
            ' Only the reference is stored and returned, not a Name object as in Excel, and
            ' nothing else here resolves it.
            Refs(CStr(Name)) = If(RefersTo, RefersToR1C1)
            Return Refs(CStr(Name))
        End Function
    End Class

    Public Class Style
        Public Name As String, Font As New Font
    End Class

    Public Class Sheets
        Implements IEnumerable
        Friend WB As _Workbook, List As New List(Of Worksheet)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return List.First(Function(w) String.Equals(w.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ' A new sheet goes before the active one unless Before or After says where.
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            ' Count and Type are ignored: one worksheet is always added, whereas Excel adds Count
            ' sheets of the given type.
            Dim n = 1
            While List.Any(Function(w) String.Equals(w.Name, "Sheet" & n, StringComparison.OrdinalIgnoreCase))
                n += 1
            End While
            Dim ws As New Worksheet With {.WB = WB, .Name = "Sheet" & n}
            List.Insert(If(After IsNot Nothing, List.IndexOf(After) + 1, Math.Max(0, List.IndexOf(If(Before, WB.ActiveSht)))), ws)
            ws.Activate()
            Return ws
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend WB As _Workbook, Sel, Act As Range, IsProtected As Boolean, Password As Object
        Friend Data As New Dictionary(Of Long, Cell), SheetP As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend RowP, ColP As New Dictionary(Of Integer, Dictionary(Of String, Object))
        Public Name As String, Visible As Object = True
        Public ReadOnly PageSetup As New PageSetup, DropDowns As New DropDowns, HPageBreaks As New HPageBreaks

        Public Sub New()
            Sel = New Range(Me, 1, 1, 1, 1)
            Act = Sel
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol, 2)
            End Get
        End Property

        ' "A1", "A1:C5", "3:7", "B:D", or the box round two cells or ranges.
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a = If(TypeOf Cell1 Is Range, CType(Cell1, Range), Parse(CStr(Cell1)))
            If Cell2 Is Nothing Then Return a
            Dim b = If(TypeOf Cell2 Is Range, CType(Cell2, Range), Parse(CStr(Cell2)))
            Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
        End Function

        Private Function Parse(address As String) As Range
            Dim m = Text.RegularExpressions.Regex.Match(address.Replace("$", "").ToUpper(), "^([A-Z]*)(\d*)(?::([A-Z]*)(\d*))?$")
            If Not m.Success OrElse m.Value = "" Then Throw New ArgumentException("Invalid range: " & address)
            Dim g = Function(i As Integer) m.Groups(i).Value
            Dim col = Function(s As String) s.Aggregate(0, Function(n, ch) n * 26 + AscW(ch) - 64)
            Dim cA = If(g(1) = "", 1, col(g(1))), rA = If(g(2) = "", 1, CInt(g(2)))
            Dim cB = If(m.Groups(3).Success, If(g(3) = "", Excel.Range.MaxCol, col(g(3))), If(g(1) = "", Excel.Range.MaxCol, cA))
            Dim rB = If(m.Groups(3).Success, If(g(4) = "", Excel.Range.MaxRow, CInt(g(4))), If(g(2) = "", Excel.Range.MaxRow, rA))
            Return New Range(Me, rA, cA, rB, cB, If(g(1) = "", 1, If(g(2) = "", 2, 0)))
        End Function

        Public Sub Activate()
            WB.ActiveSht = Me
            WB.Activate()
        End Sub

        Public Sub [Select](Optional Replace As Object = Nothing)
            Activate()
        End Sub

        Public Sub Delete()
            Dim i = WB.Sheets.List.IndexOf(Me)
            WB.Sheets.List.Remove(Me)
            If WB.ActiveSht Is Me Then WB.ActiveSht = WB.Sheets.List(Math.Min(i, WB.Sheets.List.Count - 1))
        End Sub

        Public Sub Protect(Optional Password As Object = Nothing, Optional DrawingObjects As Object = Nothing, Optional Contents As Object = Nothing, Optional Scenarios As Object = Nothing)
            ' Protection is only recorded: Put does not check it, whereas Excel refuses changes to
            ' locked cells on a protected sheet.
            IsProtected = True
            Me.Password = Password
        End Sub

        Public Sub Unprotect(Optional Password As Object = Nothing)
            If IsProtected AndAlso Me.Password IsNot Nothing AndAlso Not Equals(Password, Me.Password) Then Throw New COMException("The password you supplied is not correct.")
            IsProtected = False
        End Sub

        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            WB.App.Paste(If(Destination, Sel), False)
        End Sub

        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            ' Sheet settings, PageSetup, drop-downs and protection are not copied, and a place is
            ' required; Excel copies those too and makes a new workbook when Before and After are
            ' both missing.
            Dim ws As New Worksheet With {.WB = WB, .Name = Name & " (2)", .Visible = Visible, .Data = Data.ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value.Clone())}
            For Each isRow In {True, False}
                For Each kv In If(isRow, RowP, ColP)
                    For Each e In kv.Value
                        ws.Props(isRow, kv.Key)(e.Key) = e.Value
                    Next
                Next
            Next
            ws.Move(Before, After)
        End Sub

        Public Sub Move(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            WB.Sheets.List.Remove(Me)
            Dim target As Worksheet = If(After, Before)
            WB = target.WB
            WB.Sheets.List.Insert(WB.Sheets.List.IndexOf(target) + If(After Is Nothing, 0, 1), Me)
            Activate()
        End Sub

        Public Function PivotTableWizard(Optional SourceType As Object = Nothing, Optional SourceData As Object = Nothing, Optional TableDestination As Object = Nothing, Optional TableName As Object = Nothing) As PivotTable
            ' No table is built from SourceData, unlike Excel; only an object carrying the name
            ' comes back.
            Return New PivotTable With {.Name = CStr(TableName)}
        End Function

        Friend Shared Function Key(r As Integer, c As Integer) As Long
            Return (CLng(r) << 15) Or c
        End Function

        Friend Function GetCell(r As Integer, c As Integer, Optional create As Boolean = False) As Cell
            Dim x As Cell = Nothing
            If Not Data.TryGetValue(Key(r, c), x) AndAlso create Then
                x = New Cell
                Data(Key(r, c)) = x
            End If
            Return x
        End Function

        Friend Iterator Function CellsIn(rA As Integer, cA As Integer, rB As Integer, cB As Integer) As IEnumerable(Of KeyValuePair(Of Long, Cell))
            For Each kv In Data.ToList()
                Dim r = kv.Key >> 15, c = kv.Key And 32767
                If r >= rA AndAlso r <= rB AndAlso c >= cA AndAlso c <= cB Then Yield kv
            Next
        End Function

        Friend ReadOnly Property LastRow As Integer
            Get
                Return If(Data.Count = 0, 1, CInt(Data.Keys.Max() >> 15))
            End Get
        End Property

        Friend ReadOnly Property LastCol As Integer
            Get
                Return If(Data.Count = 0, 1, CInt(Data.Keys.Max(Function(k) k And 32767)))
            End Get
        End Property

        Friend Function Props(isRow As Boolean, i As Integer) As Dictionary(Of String, Object)
            Dim p = If(isRow, RowP, ColP)
            If Not p.ContainsKey(i) Then p(i) = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Return p(i)
        End Function

        Friend Function IsHidden(isRow As Boolean, i As Integer) As Boolean
            Dim d As Dictionary(Of String, Object) = Nothing
            Return If(isRow, RowP, ColP).TryGetValue(i, d) AndAlso d.ContainsKey("Hidden") AndAlso CBool(d("Hidden"))
        End Function

        ' Writes a value as Excel takes an entry: a leading ' keeps text, "=" starts a formula,
        ' text that reads as a number or date becomes one unless the cell is formatted as text.
        Friend Sub Put(r As Integer, c As Integer, v As Object)
            Dim cell = GetCell(r, c, True), d As Double, t As Date
            cell.F = Nothing
            If TypeOf v Is String Then
                Dim s = CStr(v)
                If s.StartsWith("=") AndAlso s.Length > 1 Then
                    cell.F = s : cell.FR = False : v = Nothing
                ElseIf s.StartsWith("'") Then
                    v = s.Substring(1)
                ElseIf s = "" Then
                    v = Nothing
                ElseIf CStr(New Range(Me, r, c, r, c).GetP("NumberFormat", "General")) = "@" Then
                ElseIf Double.TryParse(s, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Nothing, d) Then
                    v = d
                ElseIf Date.TryParse(s, t) Then
                    v = t
                End If
            ElseIf v Is DBNull.Value Then
                v = Nothing
            ElseIf v IsNot Nothing AndAlso Type.GetTypeCode(v.GetType()) >= TypeCode.SByte AndAlso Type.GetTypeCode(v.GetType()) <= TypeCode.Decimal Then
                v = CDbl(v)
            End If
            cell.V = v
        End Sub

        Friend Sub Remove(rA As Integer, cA As Integer, rB As Integer, cB As Integer)
            For Each kv In CellsIn(rA, cA, rB, cB)
                Data.Remove(kv.Key)
            Next
            For Each isRow In {True, False}
                Dim p = If(isRow, RowP, ColP)
                If If(isRow, cA = 1 AndAlso cB = Excel.Range.MaxCol, rA = 1 AndAlso rB = Excel.Range.MaxRow) Then
                    For Each i In p.Keys.ToList()
                        If i >= If(isRow, rA, cA) AndAlso i <= If(isRow, rB, cB) Then p.Remove(i)
                    Next
                End If
            Next
        End Sub

        ' Moves the cells at or beyond from (rows or columns), between lo and hi the other way, by d;
        ' whole rows or columns take their formats with them.
        Friend Sub Shift(isRow As Boolean, from As Integer, lo As Integer, hi As Integer, d As Integer)
            Dim moved As New Dictionary(Of Long, Cell)
            For Each kv In Data
                Dim r = CInt(kv.Key >> 15), c = CInt(kv.Key And 32767)
                If isRow AndAlso r >= from AndAlso c >= lo AndAlso c <= hi Then r += d
                If Not isRow AndAlso c >= from AndAlso r >= lo AndAlso r <= hi Then c += d
                moved(Key(r, c)) = kv.Value
            Next
            Data = moved
            If lo = 1 AndAlso hi = If(isRow, Excel.Range.MaxCol, Excel.Range.MaxRow) Then
                Dim p = If(isRow, RowP, ColP)
                Dim shifted = p.ToDictionary(Function(kv) If(kv.Key >= from, kv.Key + d, kv.Key), Function(kv) kv.Value)
                p.Clear()
                For Each kv In shifted
                    p(kv.Key) = kv.Value
                Next
            End If
        End Sub
    End Class

    Public Class PageSetup
        Public PrintTitleRows, PrintTitleColumns, PrintArea, LeftHeader, CenterHeader, RightHeader, LeftFooter, CenterFooter, RightFooter As Object
        Public LeftMargin, RightMargin, TopMargin, BottomMargin, HeaderMargin, FooterMargin, PrintHeadings, PrintGridlines, PrintComments As Object
        Public Orientation, Draft, PaperSize, FirstPageNumber, Zoom, FitToPagesWide, FitToPagesTall, CenterHorizontally, CenterVertically As Object
        ''' <summary>
        ''' A fresh Application in this stub, not the one that owns the sheet as in Excel.
        ''' </summary>
        Public ReadOnly Application As New Application
    End Class

    Public Class Window
        Friend App As Application
        Public WindowState, FreezePanes, Zoom As Object

        Public ReadOnly Property SelectedSheets As Object
            Get
                Return App.ActiveSheet
            End Get
        End Property

        Public Function Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing) As Boolean
            App.ActiveWorkbook.Close(SaveChanges)
            Return True
        End Function
    End Class

    Public Class HPageBreaks
        Inherits List(Of Object)
        Public Overloads Function Add(Before As Object) As Object
            MyBase.Add(Before)
            Return Before
        End Function
    End Class

    Public Class DropDowns
        Inherits List(Of DropDown)
        ''' <summary>
        ''' The position and size are not kept, unlike Excel, which places the control there.
        ''' </summary>
        Public Overloads Function Add(Left As Object, Top As Object, Width As Object, Height As Object) As DropDown
            Dim d As New DropDown
            MyBase.Add(d)
            Return d
        End Function
    End Class

    Public Class DropDown
        Public Name, Text, Locked As Object
        Friend Items As New List(Of String)
        Public Sub AddItem(Text As Object, Optional Index As Object = Nothing)
            ' Index is ignored and the item always goes last, whereas Excel inserts it at that
            ' position.
            Items.Add(CStr(Text))
        End Sub
    End Class

    Public Class PivotTable
        Public Name As String
    End Class

End Namespace
