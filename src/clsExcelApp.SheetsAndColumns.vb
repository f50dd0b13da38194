' Drives the Excel application held in mxl to delete, hide, count, copy or move sheets, define a
' named range, freeze panes, add page breaks and lay out columns on the active sheet. Column
' definitions are clsExcelColumn objects that CreateColumn and AddColumn collect into either
' mcolColumns or mcolColumnsWorkingSheet. SetUpColumns later writes their headings, number formats
' and alignment to the sheet, so callers add columns before calling it and call ResetColumns to
' start a new main layout. ColumnIsDate, ColumnIsYesNo and ColumnIsBarcode read the same
' collections by position. Several methods work through the current selection and leave it
' changed.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel.XlSheetVisibility
Imports Microsoft.Office.Interop.Excel.XlBorderWeight


Partial Public Class clsExcelApp


    ''' <summary>
    ''' Deletes every sheet whose name is not equal to strLeave, comparing whole names with the =
    ''' operator.
    ''' </summary>
    Public Sub DeleteSheetsExcept(ByVal strLeave As String)

        Dim shtNumber As Short
        Dim Sheet As Object
        Dim shtName As String

        With mxl
            ' Turning alerts off stops Excel asking for confirmation on each Delete; they are
            ' switched back on once the loop ends.
            .DisplayAlerts = False

            shtNumber = .Worksheets.Count
            For Each Sheet In .Sheets
                shtName = Sheet.Name
                If shtName <> strLeave Then
                    .Sheets(shtName).Delete()
                    shtNumber = shtNumber - 1
                End If
            Next
            .DisplayAlerts = True
        End With

    End Sub
    ''' <summary>
    ''' Deletes sheets whose names start with strDelete, e.g. "Tmp" removes "Tmp" and "Tmp2" but not
    ''' "MyTmp". An empty strDelete gives Left(name, 0) = "", so every sheet matches.
    ''' </summary>
    Public Sub DeleteSheetsWithNamesLike(ByVal strDelete As String)

        Dim shtNumber As Short
        Dim Sheet As Object
        Dim shtName As String

        With mxl
            .DisplayAlerts = False

            shtNumber = .Worksheets.Count
            For Each Sheet In .Sheets
                shtName = Sheet.Name
                If Left(shtName, Len(strDelete)) = strDelete Then
                    .Sheets(shtName).Delete()
                    shtNumber = shtNumber - 1
                End If
            Next
            .DisplayAlerts = True
        End With

    End Sub
    ''' <summary>
    ''' Adds a workbook name for the block from A1 to row lngRow, column intCol of the active sheet.
    ''' The tenth argument of Names.Add is RefersToR1C1, so sheet "Data", row 50, column 4 gives
    ''' "='Data'!R1C1:R50C4", which is A1:D50. The quotes let sheet names contain spaces.
    ''' </summary>
    Public Sub SetRange(ByVal strName As String, lngRow As Long, intCol As Integer)

        With mxl
            .ActiveWorkbook.Names.Add(strName, , , , , , , , , "='" & .ActiveSheet.Name & "'!R1C1:R" & Convert.ToString(lngRow) & "C" & Convert.ToString(intCol))
        End With

    End Sub
    ''' <summary>
    ''' Freezing at the selected cell keeps the rows above it and the columns to its left in view,
    ''' e.g. (3, 2) fixes rows 1–2 and column A.
    ''' </summary>
    Public Sub Freezepanes(ByVal intRow As Integer, ByVal shtCol As Short)

        With mxl
            .Cells(intRow, shtCol).Select()
            .ActiveWindow.FreezePanes = True
        End With
    End Sub
    ''' <summary>
    ''' Copies, or moves when blnMoveNotCopy is True, the named sheet to just after the sheet at
    ''' position intLastSheet in the open workbook strDestWorkbook. It returns True only when no
    ''' exception occurs; otherwise the error text is shown to the user and the result stays False.
    ''' </summary>
    Public Function CopyWorksheetToWorkbook(ByVal strSheetName As String, ByVal strDestWorkbook As String, ByVal intLastSheet As Short, Optional ByVal blnMoveNotCopy As Boolean = False) As Boolean
        CopyWorksheetToWorkbook = False

        Try
            With mxl
                .Sheets(strSheetName).Select()
                If blnMoveNotCopy = True Then
                    .Sheets(strSheetName).Move(After:=.Workbooks(strDestWorkbook).Sheets(intLastSheet))
                Else
                    .Sheets(strSheetName).Copy(After:=.Workbooks(strDestWorkbook).Sheets(intLastSheet))
                End If

                CopyWorksheetToWorkbook = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Counts all sheets of the active workbook, chart sheets included, returned as a Short.
    ''' </summary>
    Public Function SheetCount() As Short

        With mxl
            SheetCount = .ActiveWorkbook.Sheets.Count
        End With

    End Function
    ''' <summary>
    ''' Hides each worksheet named strName, does nothing when no workbook is open, and ignores any
    ''' error raised while hiding.
    ''' </summary>
    Public Sub HideSheet(ByVal strName As String)

        Dim i As Integer

        With mxl
            If .Workbooks.Count = 0 Then Exit Sub
            Try
                For i = 1 To .Worksheets.Count
                    If .Worksheets(i).Name = strName Then
                        .Worksheets(i).Visible = False
                    End If
                Next
            Catch ex As Exception

            End Try

        End With

    End Sub
    ''' <summary>
    ''' The break goes above the active cell on every selected sheet, so the caller must select the
    ''' target row first.
    ''' </summary>
    Public Sub AddPageBreak(ByVal r As Integer)

        With mxl
            .ActiveWindow.SelectedSheets.HPageBreaks.Add(Before:=.ActiveCell)
        End With

    End Sub
    ''' <summary>
    ''' Hides all columns, then shows columns 1 to intEndCol again. Column 1 is locked, columns
    ''' intStartCol to intEndCol are unlocked, and rows 1 to intHeadingRow are locked with formulas
    ''' hidden. For (2, 3, 6), columns A–F stay visible, C–F are editable below row 2, and column B
    ''' keeps its existing lock state.
    ''' </summary>
    Public Sub LockHideAndLeaveColumns(ByVal intHeadingRow As Integer, ByVal intStartCol As Integer, ByVal intEndCol As Integer)

        Dim i As Short

        With mxl
            .ActiveSheet.Cells.Select()
            .Selection.EntireColumn.Hidden = True
            For i = 1 To intEndCol
                .ActiveSheet.Columns(i).Select()
                .Selection.EntireColumn.Hidden = False
            Next
            .ActiveSheet.Columns(1).Select()
            .Selection.Locked = True
            .Selection.FormulaHidden = False
            For i = intStartCol To intEndCol
                .ActiveSheet.Columns(i).Select()
                .Selection.Locked = False
                .Selection.FormulaHidden = False
            Next
            ' The heading rows are processed after the columns so that header cells above editable
            ' columns end up locked. Locked and FormulaHidden only take effect on a protected
            ' sheet.
            For i = 1 To intHeadingRow
                .ActiveSheet.Rows(i).Select()
                .Selection.Locked = True
                .Selection.FormulaHidden = True
            Next
        End With

        LockWorksheet()

    End Sub
    ''' <summary>
    ''' Packs the arguments into a clsExcelColumn and registers it in the main collection. Blank
    ''' heading text is allowed, but the result of AddColumn is discarded, so a rejected column is
    ''' silently dropped.
    ''' </summary>
    Public Sub CreateColumn(ByVal shtIndex As Short, ByVal strHeadText As String, ByVal strHorAlign As String, ByVal strNumFormat As String, ByVal blnAutoWide As Boolean, Optional ByVal shtWide As Short = 0, Optional ByVal shtCol1MinWide As Short = 0, Optional ByVal blnHideHeading As Boolean = False, Optional ByVal strComments As String = "", Optional ByVal blnWrapText As Boolean = False, Optional ByVal strCaptionAbove As String = "", Optional ByVal intGreenCell As Short = 0, Optional ByVal blnLocked As Boolean = False, Optional ByVal blnYN As Boolean = False)

        Dim ec As New clsExcelColumn

        ec.Index = shtIndex
        ec.HeadingText = strHeadText
        ec.HorizontalAlignment = strHorAlign
        ec.NumberFormat = strNumFormat
        ec.AutoWidth = blnAutoWide
        ec.Width = shtWide
        ec.MinCol1Width = shtCol1MinWide
        ec.HideHeading = blnHideHeading
        ec.Comments = strComments
        ec.WrapText = blnWrapText
        ec.CaptionAbove = strCaptionAbove
        ec.GreenCell = intGreenCell
        ec.Locked = blnLocked
        ec.YesNo = blnYN
        AddColumn(ec, True)

    End Sub
    ''' <summary>
    ''' Rejects a column whose Index equals the default value (Nothing) and, unless
    ''' blnAllowBlankHeaderText is set, one with empty heading text. Collection order is insertion
    ''' order, not Index, so the position lookups in ColumnIsDate and similar methods match sheet
    ''' columns only when columns are added in index order starting at 1.
    ''' </summary>
    Public Function AddColumn(ByVal ec As clsExcelColumn, Optional ByVal blnAllowBlankHeaderText As Boolean = False, Optional ByVal blnWorkingSheet As Boolean = False) As Boolean

        AddColumn = False

        Try
            If ec.Index = Nothing Then Return (False)
            If blnAllowBlankHeaderText = False Then
                If ec.HeadingText = "" Then Return (False)
            End If

            If blnWorkingSheet = True Then
                mcolColumnsWorkingSheet.Add(ec)
            Else
                mcolColumns.Add(ec)
            End If
            AddColumn = True
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Replaces only the main collection; the working-sheet collection keeps its columns.
    ''' </summary>
    Public Sub ResetColumns()
        mcolColumns = New Collection
    End Sub
    ''' <summary>
    ''' The working sheet always puts headings in row 1, while the main layout uses mshtHeadingRow.
    ''' </summary>
    Public Function SetUpColumns(Optional ByVal blnWorkingSheet As Boolean = False, Optional ByVal blnAddComments As Boolean = False, Optional ByVal blnCol1Left As Boolean = False) As Boolean

        SetUpColumns = False

        Dim colColumns As Collection
        Dim shtHeadingRow As Short

        If blnWorkingSheet = True Then
            colColumns = mcolColumnsWorkingSheet
            shtHeadingRow = 1
        Else
            colColumns = mcolColumns
            shtHeadingRow = mshtHeadingRow
        End If

        Try
            With mxl
                ' With no columns defined, a placeholder with index 1 and a blank heading is added
                ' to the main collection, whichever mode was asked for, and nothing is written to
                ' the sheet.
                If colColumns.Count = 0 Then
                    Dim ec As New clsExcelColumn
                    ec.Index = 1
                    ec.HeadingText = ""
                    AddColumn(ec, True)
                Else
                    For Each ec As clsExcelColumn In colColumns
                        ' A hidden heading skips the heading text, caption and comment, but the
                        ' column's format and alignment below are still applied.
                        If ec.HideHeading = False Then
                            .Cells(shtHeadingRow, ec.Index) = ec.HeadingText
                            If ec.GreenCell = 1 Then
                                .Cells(shtHeadingRow, ec.Index).interior.colorindex = clsExcelColours.xlColourLightGreen
                            End If
                            If ec.CaptionAbove <> "" Then
                                Try
                                    ' The caption goes one row above the heading. When the heading
                                    ' is in row 1, row 0 does not exist and the resulting error is
                                    ' ignored.
                                    .Cells(shtHeadingRow - 1, ec.Index) = ec.CaptionAbove
                                Catch ex As Exception

                                End Try
                            End If
                            ' The comment is added hidden, so it shows only when the user hovers
                            ' over the heading cell.
                            If blnAddComments = True Then
                                .Cells(shtHeadingRow, ec.Index).Select()
                                .Cells(shtHeadingRow, ec.Index).AddComment()
                                .Cells(shtHeadingRow, ec.Index).Comment.Visible = False
                                .Cells(shtHeadingRow, ec.Index).Comment.Text(ec.Comments)
                            End If
                        End If
                        ' Maps shorthand names to Excel format codes: "" and "General" become
                        ' General, "Date" becomes dd/MM/yyyy, "DateWithMonth" becomes dd-MMM-yyyy,
                        ' and "Text" becomes "@". Any other string, e.g. "0.00", is passed through
                        ' unchanged.
                        Select Case ec.NumberFormat
                            Case Is = "", "General"
                                .Columns(ec.Index).NumberFormat = "General"
                            Case "Date"
                                .Columns(ec.Index).NumberFormat = "dd/MM/yyyy"
                            Case "DateWithMonth"
                                .Columns(ec.Index).NumberFormat = "dd-MMM-yyyy"
                            Case "Text", "@"
                                .Columns(ec.Index).NumberFormat = "@"
                            Case Else
                                .Columns(ec.Index).NumberFormat = ec.NumberFormat
                        End Select
                        ' blnCol1Left overrides column 1's own setting. Alignment codes other than
                        ' "L", "R" or "C" fall back to left.
                        If blnCol1Left = True And ec.Index = 1 Then
                            .Columns(ec.Index).HorizontalAlignment = Excel.Constants.xlLeft
                        Else
                            Select Case ec.HorizontalAlignment
                                Case "L"
                                    .Columns(ec.Index).HorizontalAlignment = Excel.Constants.xlLeft
                                Case "R"
                                    .Columns(ec.Index).HorizontalAlignment = Excel.Constants.xlRight
                                Case "C"
                                    .Columns(ec.Index).HorizontalAlignment = Excel.Constants.xlCenter
                                Case Else
                                    .Columns(ec.Index).HorizontalAlignment = Excel.Constants.xlLeft
                            End Select
                        End If
                        If ec.WrapText = True Then
                            .Columns(ec.Index).select()
                            .Selection.wraptext = True
                        End If
                    Next

                End If

            End With
            ' Returns True only if every column was processed; an error partway through leaves
            ' earlier columns formatted and returns False.
            SetUpColumns = True
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Top-aligns every cell and autofits row heights so wrapped text shows in full, then selects
    ''' A1 again.
    ''' </summary>
    Public Sub AllowForWrappedCells()

        With mxl
            .Cells.Select()
            .Cells.VerticalAlignment = Excel.Constants.xlTop
            .Rows.AutoFit()
            .Cells(1, 1).select()
        End With

    End Sub
    ''' <summary>
    ''' Looks up the column by its 1-based position in the collection. A position out of range
    ''' raises an error that is caught, so the result is False.
    ''' </summary>
    Public Function ColumnIsDate(ByVal intCol As Integer, ByVal blnWorkingsheet As Boolean) As Boolean

        ColumnIsDate = False

        Dim colColumns As Collection

        If blnWorkingsheet = True Then
            colColumns = mcolColumnsWorkingSheet
        Else
            colColumns = mcolColumns
        End If

        Try
            Dim ec As New clsExcelColumn
            ec = CType(colColumns(intCol), clsExcelColumn)
            Select Case ec.NumberFormat
                Case Is = "Date", "DateWithMonth"
                    ColumnIsDate = True
                Case Else

            End Select
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Uses the same position lookup as ColumnIsDate and returns False for a missing position.
    ''' </summary>
    Public Function ColumnIsYesNo(ByVal intCol As Integer, ByVal blnWorkingsheet As Boolean) As Boolean

        ColumnIsYesNo = False

        Dim colColumns As Collection

        If blnWorkingsheet = True Then
            colColumns = mcolColumnsWorkingSheet
        Else
            colColumns = mcolColumns
        End If

        Try
            Dim ec As New clsExcelColumn
            ec = CType(colColumns(intCol), clsExcelColumn)
            ColumnIsYesNo = ec.YesNo
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Checks only the main collection, matching "BARCODE" anywhere in the heading regardless of
    ''' case, e.g. "Item Barcode No".
    ''' </summary>
    Public Function ColumnIsBarcode(ByVal intCol As Integer) As Boolean

        ColumnIsBarcode = False

        Dim colColumns As Collection

        colColumns = mcolColumns

        Try
            Dim ec As New clsExcelColumn
            ec = CType(colColumns(intCol), clsExcelColumn)
            If ec.HeadingText.ToUpper.Contains("BARCODE") Then ColumnIsBarcode = True
        Catch ex As Exception

        End Try

    End Function

    Public Sub AlignFirstColumnLeft()

        With mxl
            .Columns(1).HorizontalAlignment = Excel.Constants.xlLeft
        End With

    End Sub

    ''' <summary>
    ''' Uses the active sheet's last used cell. The sheet counts as empty only when that cell is A1
    ''' and A1 displays no text. Because Excel's last cell can include cells that are formatted but
    ''' blank, such cells make the result False. The selection is left on that last cell.
    ''' </summary>
    Public Function IsWorkbookEmpty() As Boolean

        IsWorkbookEmpty = False

        With mxl
            .Range("A1").SpecialCells(XlCellType.xlCellTypeLastCell).Select()
            Dim lngRow As Long = .ActiveCell.Row

            If lngRow = 1 Then
                Dim lngCol As Long = .ActiveCell.Column
                If lngCol = 1 Then
                    If .ActiveCell.Text = "" Then
                        IsWorkbookEmpty = True
                        Exit Function
                    End If
                End If
            End If

        End With

    End Function
End Class
