' Wraps cell-level work on the Excel object held in mxl: selecting, copying and pasting ranges,
' writing text, formulas and formats, adding comments and totals, loading a DataTable, and
' searching sheets. Many methods work through Select and the active cell or sheet, so they change
' what is selected, and later calls that read Selection or ActiveCell see that change. Methods
' that take blnLocked call UnLockWorksheet before touching cells and LockWorksheet afterwards.
' Copying and pasting are separate calls: CellsCopy puts a range on the clipboard, and CellPaste
' or CellPasteValues pastes it and then ends copy mode. Most writers and readers catch and discard
' exceptions, so a caller sees failure only through the default return value.
Imports Microsoft.Office.Interop

Partial Public Class clsExcelApp

    Public Sub SelectCellsFromRC(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)
        With mxl

            If blnLocked Then UnLockWorksheet()

            .Cells(intRow, shtCol).Select()
            ' Extends the selection from the start cell to the sheet's last used cell, giving a
            ' rectangle that reaches down and right to the used area's far corner.
            .Range(.Selection, .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell)).Select()

            If blnLocked Then LockWorksheet()

        End With
    End Sub


    Public Sub CellsCopy(ByVal intRow As Integer, ByVal shtCol As Short, ByVal intRows As Integer, ByVal shtCols As Short, ByVal blnLocked As Boolean)
        With mxl

            If blnLocked Then UnLockWorksheet()

            ' Both ends are inclusive, so the block is one larger than the counts in each
            ' direction: intRow=5, shtCol=2, intRows=3, shtCols=1 copies Cells(5,2) to Cells(8,3),
            ' which is 4 rows by 2 columns.
            .Range(.Cells(intRow, shtCol), .Cells(intRow + intRows, shtCol + shtCols)).Select()
            .Selection.Copy()

            If blnLocked Then LockWorksheet()

        End With
    End Sub

    Public Sub CellPaste(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)
        With mxl

            If blnLocked Then UnLockWorksheet()
            ' Pastes with the given cell as the top-left corner, so CellsCopy must have been
            ' called first.
            .Cells(intRow, shtCol).Select()
            .ActiveSheet.Paste()

            ' Ends copy mode once the paste is done, so the copied range cannot be pasted again
            ' until the next copy.
            .Application.CutCopyMode = False

            If blnLocked Then LockWorksheet()

        End With
    End Sub

    Public Sub CellPasteValues()
        With mxl

            ' Pastes values only, without formats or formulas, onto whatever is currently
            ' selected, and does no unlocking of its own.
            .Selection.PasteSpecial(Excel.XlPasteType.xlPasteValues)

            .Application.CutCopyMode = False

        End With

    End Sub
    Public Sub RememberSelection()
        ' Saves the current selection in mrSelectedRange so that ResetSelection can select it
        ' again later.
        mrSelectedRange = Me.SelectedCells
    End Sub

    Public Sub ResetSelection()
        ' Uses the range stored by RememberSelection, which must have run first.
        mrSelectedRange.Select()
    End Sub
    Public Sub LockCells(ByVal rCells As Excel.Range, ByVal blnLocked As Boolean)
        With rCells
            ' The Locked flag only has an effect while the sheet is protected.
            .Locked = blnLocked
        End With
    End Sub

    Public Function GetSelectedCellsAsText() As String
        GetSelectedCellsAsText = "no cells"
        Dim intCount As Integer
        With mxl
            Dim c As Short
            ' Counts a selected cell only if row 3 of its column has text and the cell is
            ' unlocked. For example, four such cells give "4 cells " with a trailing space, and
            ' none give "no cells".
            For Each rCells As Excel.Range In .Selection.Cells
                c = rCells.Column
                If .Cells(3, c).text <> "" Then
                    If rCells.Locked = False Then
                        intCount += 1
                    End If
                End If
            Next
        End With

        Select Case intCount
            Case Is > 0 : GetSelectedCellsAsText = CStr(intCount) & " cells "
        End Select

    End Function
    Public Sub AddCommentToCell(ByVal intRow As Integer, ByVal shtCol As Short, ByVal strComment1 As String, ByVal strComment2 As String, ByVal blnLocked As Boolean)

        With mxl

            If blnLocked Then UnLockWorksheet()

            Try
                .Range(.Cells(intRow, shtCol), .Cells(intRow, shtCol)).Select()

                ' If the cell already has a comment, AddComment throws, and the catch below skips
                ' the next two lines, so the existing comment keeps its old text.
                .Range(.Cells(intRow, shtCol), .Cells(intRow, shtCol)).AddComment()


                .Range(.Cells(intRow, shtCol), .Cells(intRow, shtCol)).Comment.Visible = False
                ' The two strings become two lines of the comment, joined by a line feed.
                .Range(.Cells(intRow, shtCol), .Cells(intRow, shtCol)).Comment.Text(strComment1 & vbLf & strComment2)

            Catch ex As Exception

            End Try

            If blnLocked Then LockWorksheet()

        End With

    End Sub
    Public Sub ColourCellSolid(ByVal intRow As Integer, ByVal shtCol As Short, ByVal objColour As Short, ByVal blnLeaveUnlocked As Boolean, ByVal blnLocked As Boolean)
        With mxl

            If blnLocked Then UnLockWorksheet()

            .Cells(intRow, shtCol).Select()

            With .Selection.Interior()

                ' ColorIndex is an index into the workbook palette, not an RGB value.
                .ColorIndex = objColour
                .Pattern() = Excel.Constants.xlBoth

            End With

            ' Clears Locked on this cell so it stays editable after LockWorksheet protects the
            ' sheet again.
            If blnLeaveUnlocked Then .Cells(intRow, shtCol).locked() = False

            If blnLocked Then LockWorksheet()

        End With


    End Sub
    Public Function PrepColumns(ByVal intStartRow As Integer, ByVal dtData As DataTable, ByVal intCol1Width As Short) As Boolean
        PrepColumns = False
        Dim intRow As Integer = intStartRow
        Dim intColIntCounter1 As Short
        Dim dcColumn As DataColumn
        ' strAlignment is not reset for each column, so Boolean and other types keep the alignment
        ' set for the previous column, starting from "L". For example, an Integer column followed
        ' by a Boolean column makes the Boolean column "R".
        Dim strAlignment As String = "L"
        Dim strFormat As String = "@"
        Dim blnFirst As Boolean = True
        With mxl
            For intColIntCounter1 = 1 To dtData.Columns.Count
                dcColumn = dtData.Columns(intColIntCounter1 - 1)
                If intColIntCounter1 = 1 Then
                    blnFirst = True
                End If

                ' Whole-number types get the format "0", fractional types "0.00", and DateTime
                ' gets "Date". These codes are passed on to CreateColumn as strings.
                Select Case dcColumn.DataType
                    Case GetType(Byte)
                        strAlignment = "R"
                        strFormat = "0"

                    Case GetType(Short)
                        strAlignment = "R"
                        strFormat = "0"

                    Case GetType(Integer)
                        strAlignment = "R"
                        strFormat = "0"

                    Case GetType(Long)
                        strAlignment = "R"
                        strFormat = "0"

                    Case GetType(Decimal)
                        strAlignment = "R"
                        strFormat = "0.00"

                    Case GetType(Double)
                        strAlignment = "R"
                        strFormat = "0.00"

                    Case GetType(Single)
                        strAlignment = "R"
                        strFormat = "0.00"

                    Case GetType(DateTime)
                        strAlignment = "R"
                        strFormat = "Date"

                    Case GetType(Boolean)
                        strFormat = "General"

                    Case Else
                        strFormat = "Text"

                End Select

                If intColIntCounter1 = 1 Then
                    ' Only the first column gets intCol1Width, passed in both width arguments; the
                    ' other columns pass 0.
                    CreateColumn(intColIntCounter1, dcColumn.ColumnName, strAlignment, strFormat, blnFirst, intCol1Width, intCol1Width, False, "", False, "", 0, False, False)
                Else
                    CreateColumn(intColIntCounter1, dcColumn.ColumnName, strAlignment, strFormat, blnFirst, 0, 0, False, "", False, "", 0, False, False)
                End If
            Next

        End With


    End Function
    Public Function DumpData(ByVal intStartRow As Integer, ByVal dtData As DataTable, ByVal blnIncHeaders As Boolean) As Boolean
        DumpData = False
        Dim x As Integer
        Dim y As Short
        Dim drRow As DataRow
        Dim intRow As Integer = intStartRow
        With mxl
            If blnIncHeaders Then
                For y = 1 To dtData.Columns.Count
                    ' Sheet columns start at 1 and DataTable columns start at 0, hence the y - 1
                    ' offset used here and below.
                    .ActiveSheet.cells(intRow, y) = dtData.Columns(y - 1).ColumnName
                Next
                ' When headers are written, data starts on the row below them. For example, with
                ' intStartRow=2 and 3 rows, headers go on row 2 and data on rows 3 to 5.
                intRow += 1
            End If


            For x = 0 To dtData.Rows.Count - 1 Step 1
                drRow = dtData.Rows(x)
                For y = 1 To dtData.Columns.Count
                    With .ActiveSheet
                        ' Null values are skipped, so whatever that cell already held stays in
                        ' place.
                        If drRow.IsNull(y - 1) Then
                        Else
                            .cells(intRow, y) = drRow.Item(y - 1)
                        End If

                    End With

                Next
                intRow += 1
            Next
            DumpData = True

        End With

    End Function
    Public Function WriteText(ByVal r As Integer, ByVal c As Short, ByVal strText As String, Optional ByVal blnBoldRow As Boolean = False, Optional ByVal intColourIndex As Integer = -1, _
                              Optional ByVal blnItalicRow As Boolean = False, Optional ByVal strCellFormat As String = "", Optional ByVal blnTrim As Boolean = False, Optional ByVal blnUseFormulaR1C1 As Boolean = False, _
                              Optional ByVal strCellAlign As String = "", Optional ByVal blnConvertDates As Boolean = False) As Boolean
        WriteText = False
        Try
            ' The R1C1 branch below trims regardless of blnTrim.
            If blnTrim Then strText = Trim(strText)

            If blnUseFormulaR1C1 = False Then
                If blnConvertDates Then
                    ' Text that contains a dot is written as it is, so it is not converted to a
                    ' date.
                    If strText.Contains(".") Then
                        mxl.Cells(r, c) = strText
                    Else
                        If IsDate(strText) Then
                            ' A parsed date is written as a string in the pattern two-digit day,
                            ' full month name, four-digit year, separated by slashes.
                            mxl.Cells(r, c) = Format(Convert.ToDateTime(strText), "dd/MMMM/yyyy")
                        Else
                            mxl.Cells(r, c) = strText
                        End If
                    End If
                Else
                    mxl.Cells(r, c) = strText
                End If
            Else
                mxl.Cells(r, c).FormulaR1C1 = Trim(strText)

            End If

            If blnBoldRow Then
                ' Bold and italic are applied to the whole row r, not only to cell c.
                mxl.Rows(r).font.bold = True
            End If

            ' A value of -1 means the font colour is left unchanged.
            If intColourIndex > -1 Then
                mxl.Cells(r, c).font.colorindex = intColourIndex
            End If

            If blnItalicRow Then
                mxl.Rows(r).font.italic = True

            End If

            If strCellFormat <> "" Then
                mxl.Cells(r, c).numberformat = strCellFormat
            End If

            If strCellAlign <> "" Then
                ' Only "L", "R" and "C" are recognised; any other code leaves the alignment as it
                ' is.
                Select Case strCellAlign
                    Case "L"
                        mxl.Cells(r, c).HorizontalAlignment = Excel.Constants.xlLeft
                    Case "R"
                        mxl.Cells(r, c).HorizontalAlignment = Excel.Constants.xlRight
                    Case "C"
                        mxl.Cells(r, c).HorizontalAlignment = Excel.Constants.xlCenter

                End Select
            End If
            ' Only reached when every step succeeds. If an exception is swallowed partway, the
            ' steps already done stay on the sheet.
            WriteText = True


        Catch ex As Exception
        End Try
    End Function

    Public Function WriteFormulaR1C1(ByVal r As Integer, ByVal c As Short, ByVal strR1C1 As String, Optional ByVal blnBoldRow As Boolean = False, Optional ByVal intColourIndex As Integer = -1) As Object
        WriteFormulaR1C1 = False
        Try
            mxl.Cells(r, c).FormulaR1C1 = strR1C1
            If blnBoldRow Then mxl.Rows(r).font.bold = True
            If intColourIndex > -1 Then mxl.Cells(r, c).font.colorindex = intColourIndex


        Catch ex As Exception
        End Try
    End Function
    Public Function GetText(ByVal r As Integer, ByVal c As Short) As String
        GetText = ""
        Try
            ' Text is the cell's displayed string, so it follows the number format rather than the
            ' raw value.
            GetText = mxl.Cells(r, c).text

        Catch ex As Exception
        End Try
    End Function
    Public Function GetSumOfCells(ByVal intRow As Integer, ByVal shtCol As Short, ByVal intRows As Integer, ByVal shtCols As Short, ByVal blnLocked As Boolean) As Double
        GetSumOfCells = 0

        With mxl

            If blnLocked Then UnLockWorksheet()

            ' The range spans intRows+1 rows and shtCols+1 columns, the same as in CellsCopy.
            Dim rCells As Excel.Range = .Range(.Cells(intRow, shtCol), .Cells(intRow + intRows, shtCol + shtCols))

            If blnLocked Then LockWorksheet()

        End With

    End Function
    Public Function GetValue(ByVal r As Integer, ByVal c As Short) As Double
        GetValue = 0
        Try
            ' An empty cell converts to 0. Text that cannot be converted to Double throws, and the
            ' catch leaves the result at 0.
            GetValue = mxl.Cells(r, c).value

        Catch ex As Exception
        End Try
    End Function
    Public Function AddTotalRow(ByVal r As Integer, ByVal c As Short, ByVal strText As String) As Boolean
        AddTotalRow = False
        Try

            mxl.Cells(r, c) = strText
            mxl.Rows(r).font.bold = True

            AddTotalRow = True
        Catch ex As Exception
        End Try

    End Function
    Public Function AddTotalFormula(ByVal r As Integer, ByVal c As Short, ByVal rTop As Integer, ByVal strType As String) As Boolean

        AddTotalFormula = False
        Try
            Select Case strType
                Case "Sum"  'add sum formular r1c1

                    ' With r=20 and rTop=5 this gives =sum(R[-15]C:R[-2]C), which sums rows 5 to
                    ' 18 of the same column and leaves out row 19 just above the total.
                    mxl.Cells(r, c).FormulaR1C1 = "=sum(R[-" & CStr(r - rTop) & "]C:R[-2]C)"
                Case "Freq"  'add frequency formular r1c1
                    ' Uses the same row span as "Sum" and counts how many distinct numeric values
                    ' that span holds. Any other strType writes nothing.
                    mxl.Cells(r, c).FormulaR1C1 = "=SUM(IF(FREQUENCY(R[-" & r - rTop & "]C:R[-2]C,R[-" & r - rTop & "]C:R[-2]C)>0,1))"
            End Select

        Catch ex As Exception
        End Try


    End Function
    Public Function AddSimpleTotalFormula(ByVal r As Integer, ByVal c As Short, ByVal rTop As Integer) As Boolean
        AddSimpleTotalFormula = False
        Try
            ' Unlike AddTotalFormula, the range runs up to the row just above: r=20, rTop=5 sums
            ' rows 5 to 19.
            mxl.Cells(r, c).FormulaR1C1 = "=sum(R[-" & CStr(r - rTop) & "]C:R[-1]C)"

        Catch ex As Exception
        End Try
    End Function
    Public Function ClearCharacterInColumn(ByVal intCol As Integer, ByVal strWhat As String) As Boolean
        ClearCharacterInColumn = False
        Try
            With mxl
                .Columns(intCol).Select()

                ' Removes every occurrence of strWhat anywhere inside the cells of the column,
                ' ignoring case. In Excel's Replace, * and ? inside strWhat act as wildcards.
                .Selection.Replace(What:=strWhat, Replacement:="", LookAt:=Excel.XlLookAt.xlPart, SearchOrder:=Excel.XlSearchOrder.xlByRows, MatchCase:=False, SearchFormat:=False, ReplaceFormat:=False)

            End With
            ClearCharacterInColumn = True
        Catch ex As Exception
        End Try

    End Function

    Public Function FindText(ByVal strFind As String) As String
        FindText = ""
        With mxl
            Try

                ' The search starts after the active cell. If nothing matches, Find returns
                ' Nothing, Activate throws, and the result stays "".
                .Cells.Find(What:=strFind, After:=.ActiveCell,
                    LookIn:=Excel.XlFindLookIn.xlFormulas, LookAt:=Excel.XlLookAt.xlPart,
                    SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext,
                    MatchCase:=False, SearchFormat:=False).Activate()
                'set current cell to search row & cell & select one below to stop
                .Cells(.ActiveCell.Row + 1, .ActiveCell.Column).Select()

                ' By this point the active cell is the one below the match, so this returns the
                ' text under the found label rather than the label itself.
                FindText = .Cells(.ActiveCell.Row, .ActiveCell.Column).Text

            Catch ex As Exception
            End Try
        End With

    End Function

    Public Function FindMatchInColumn(ByVal strFind As String, ByVal strFindOnSheet As String, ByVal intStartRow As Integer, ByVal intColumn As Short) As Boolean
        Dim intRow As Integer = intStartRow
        FindMatchInColumn = False

        Dim strSheet As String = mxl.ActiveSheet.name
        mxl.Worksheets(strFindOnSheet).Activate()

        ' Scanning stops at the first row whose column 1 is empty, so a match below a gap in
        ' column 1 is not found. The comparison is exact and case-sensitive on displayed text.
        Do While GetText(intRow, 1) <> ""
            If GetText(intRow, intColumn) = strFind Then
                FindMatchInColumn = True
                Exit Do 'found ok now move on 
            End If
            intRow = intRow + 1
        Loop
        ' Switches back to the sheet that was active on entry.
        mxl.Worksheets(strSheet).Activate()
    End Function
    Public Function FindMatchInColumn(ByVal strFind As String, ByVal strFindOnSheet As String, ByVal intStartRow As Integer, ByVal intColumn As Short, ByVal blnLocked As Boolean) As Integer
        Dim intRet As Integer = 0
        Dim intRow As Integer = intStartRow
        ' GetFinalRow is called before the target sheet is activated.
        Dim intLastRow As Integer = GetFinalRow(blnLocked)
        Dim strSheet As String = mxl.ActiveSheet.name
        mxl.Worksheets(strFindOnSheet).Activate()

        ' Scanning is bounded by intLastRow instead of stopping at blank cells in column 1.
        Do Until intRow > intLastRow
            If GetText(intRow, intColumn) = strFind Then
                intRet = intRow
                Exit Do 'found ok now move on 
            End If
            intRow = intRow + 1
        Loop
        mxl.Worksheets(strSheet).Activate()

        ' Returns the 1-based row of the first match, or 0 when no row matches, since 0 can never
        ' be a real sheet row.
        Return intRet
    End Function
End Class
