' Drives the Excel application held in mxl: it draws thin borders on sheet rows and blocks, sorts
' a rectangular block, toggles short codes in the active cell and exposes cached and live
' application state through properties. mxl must be set through the XLapp setter before any other
' member runs, because almost every member goes through it. Several members change the user's
' selection as a side effect (ClearAllBoxes, SortRange, the SelectedCell setter), so SelectedCells
' and SelectedCellCount read whatever the last of these left selected. The FormatRange properties
' store four bounds that RangeToFormat later turns into a live Range.
Option Explicit On

Partial Public Class clsExcelApp

    ''' <summary>
    ''' Selects every cell on the active sheet, then sets all eight border indexes, diagonals
    ''' included, to no line. The result is a sheet with no borders and a selection covering the
    ''' whole sheet.
    ''' </summary>
    Public Sub ClearAllBoxes()

        'This removes all borders from every cell.

        With mxl
            ' Selection now spans the whole sheet, so a later read of SelectedCells or
            ' SelectedCellCount sees every cell rather than what the user had picked.
            .Cells.Select()
            With .Selection
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
                .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
            End With
        End With

    End Sub
    ''' <summary>
    ''' Gives every cell in rCells its own thin, automatic-colour box by drawing the four outer
    ''' edges plus the inside lines. The ByRef arguments are only read, never reassigned. The caller
    ''' passes bSingleCol or bSingleRow as True when the range is one column or one row wide, and
    ''' the matching inside-line block is then skipped.
    ''' </summary>
    Public Sub BoxEachCell(ByRef rCells As Microsoft.Office.Interop.Excel.Range, ByRef bSingleCol As Boolean, ByRef bSingleRow As Boolean)
        'This boxes around the outside of each cell.

        With rCells
            ' Diagonals are cleared first so that strike lines from earlier formatting do not
            ' remain inside the new boxes.
            .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone
            .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp).LineStyle = Microsoft.Office.Interop.Excel.Constants.xlNone

            With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
            End With
            With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
            End With
            With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
            End With
            With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
            End With
            ' Example: for A1:A5 with bSingleCol True and bSingleRow False, the result is the
            ' outer box plus horizontal lines between the five rows, with no vertical inside
            ' lines.
            If Not bSingleCol Then
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
            End If
            If Not bSingleRow Then
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
            End If

        End With

    End Sub
    ''' <summary>
    ''' Sorts the rows of the block from (intFromRow, shtFromCol) to (intToRow, shtToCol) by a
    ''' single key column. The key cell address is the column letters in strSortCol followed by the
    ''' start row; for example, "C" and 5 give "C5". Header is xlNo, so the first row is sorted as
    ''' data. Matching ignores case, and xlSortColumns reorders whole rows by the values in the key
    ''' column.
    ''' </summary>
    Public Sub SortRange(ByVal intFromRow As Integer, ByVal shtFromCol As Short, ByVal intToRow As Integer, ByVal shtToCol As Short,
        ByVal strSortCol As String, ByVal blnDesc As Boolean, ByVal blnLocked As Boolean)

        With mxl
            ' Protection is lifted before the sort and restored only after the Sort call returns,
            ' so blnLocked should be True only when the sheet is actually protected.
            If blnLocked Then UnLockWorksheet()

            .Range(.Cells(intFromRow, shtFromCol), .Cells(intToRow, shtToCol)).Select()

            ' The two branches are identical except for Order1.
            If blnDesc Then
                .Selection.Sort(Key1:=.Range(strSortCol & intFromRow.ToString), Order1:=Microsoft.Office.Interop.Excel.XlSortOrder.xlDescending,
                    Header:=Microsoft.Office.Interop.Excel.XlYesNoGuess.xlNo, OrderCustom:=1, MatchCase:=False,
                    Orientation:=Microsoft.Office.Interop.Excel.XlSortOrientation.xlSortColumns, DataOption1:=Microsoft.Office.Interop.Excel.XlSortDataOption.xlSortNormal)
            Else
                .Selection.Sort(Key1:=.Range(strSortCol & intFromRow.ToString), Order1:=Microsoft.Office.Interop.Excel.XlSortOrder.xlAscending,
                   Header:=Microsoft.Office.Interop.Excel.XlYesNoGuess.xlNo, OrderCustom:=1, MatchCase:=False,
                   Orientation:=Microsoft.Office.Interop.Excel.XlSortOrientation.xlSortColumns, DataOption1:=Microsoft.Office.Interop.Excel.XlSortDataOption.xlSortNormal)
            End If

            If blnLocked Then LockWorksheet()

        End With

    End Sub

    ''' <summary>
    ''' Draws one thin box around row xR, across columns 1 to 18 (A:R) when blnLong is True,
    ''' otherwise across columns 1 to 12 (A:L). Inside vertical lines are never set, so the
    ''' individual cells in the row are not separated from each other; only the outer box and any
    ''' inside horizontal lines are drawn.
    ''' </summary>
    Public Sub BorderAll(ByVal xR As Long, ByVal blnLong As Boolean)
        'Draws a thin box enclosing all cells in 2 axis in the cell range given, columns 1 to 18 (or 12).
        Dim rCells As Microsoft.Office.Interop.Excel.Range

        With mxl
            If blnLong Then
                rCells = .Range(.Cells(xR, 1), .Cells(xR, 18))
            Else
                rCells = .Range(.Cells(xR, 1), .Cells(xR, 12))
            End If

            'This boxes around the outside of the range.

            With rCells
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                ' The range is always a single row, which has no inside horizontal edges, so any
                ' exception raised here is swallowed and the outer box is kept.
                Try
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                Catch ex As System.Exception
                End Try

            End With
        End With
    End Sub
    ''' <summary>
    ''' Boxes columns 9 and 10 (I:J) of row xR with thin automatic-colour edges, then fills those
    ''' two cells with the gray colour index from clsExcelColours.
    ''' </summary>
    Public Sub Border910(ByVal xR As Long)
        'Draws a thin box enclosing Ext & Int Dims cells rows
        Dim rCells As Microsoft.Office.Interop.Excel.Range

        With mxl

            rCells = .Range(.Cells(xR, 9), .Cells(xR, 10))

            'This boxes around the outside of the range.

            With rCells
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                    .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                End With
                Try
                Catch ex As System.Exception
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                End Try
            End With

            ' The fill is applied after the borders and covers the same two cells as the box.
            rCells.Interior.ColorIndex = clsExcelColours.xlColourGray25

        End With
    End Sub
    ''' <summary>
    ''' Boxes and fills two separate blocks in row xR. When blnGP is True, the blocks are columns 9
    ''' to 12 (I:L) and 16 to 18 (P:R); otherwise they are columns 9 to 10 (I:J) and column 16 (P)
    ''' alone. Both blocks receive the same fill, light green when blnGreen is True and light
    ''' turquoise otherwise. Because each block is boxed separately, the columns between them get no
    ''' border from this method.
    ''' </summary>
    Public Sub Border916(ByVal xR As Long, Optional ByVal blnGP As Boolean = False, Optional ByVal blnGreen As Boolean = False)
        'Draws a thin box enclosing Ext & Int Dims cells rows
        Dim rCells As Microsoft.Office.Interop.Excel.Range
        Dim x As Short

        With mxl
            ' On pass 1 the first block is chosen; on pass 2 the second block is chosen.
            ' Everything below the If runs once for each block.
            For x = 1 To 2

                If blnGP Then
                    If x = 1 Then
                        rCells = .Range(.Cells(xR, 9), .Cells(xR, 12))
                    Else
                        rCells = .Range(.Cells(xR, 16), .Cells(xR, 18))
                    End If
                Else
                    If x = 1 Then
                        rCells = .Range(.Cells(xR, 9), .Cells(xR, 10))
                    Else
                        rCells = .Range(.Cells(xR, 16), .Cells(xR, 16))
                    End If
                End If

                'This boxes around the outside of the range.

                With rCells
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                    With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight)
                        .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                        .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                    End With
                    ' Each block is a single row, so an error from the inside horizontal border is
                    ' ignored and the box is kept.
                    Try
                        With .Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal)
                            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                            .ColorIndex = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                        End With
                    Catch ex As System.Exception
                    End Try

                    ' A failed fill is ignored; the borders drawn above for this block stay in
                    ' place, and the loop still goes on to the next block.
                    Try
                        If blnGreen Then
                            .Interior.ColorIndex = clsExcelColours.xlColourLightGreen
                        Else
                            .Interior.ColorIndex = clsExcelColours.xlColourLightTurquoise
                        End If
                    Catch ex As System.Exception
                    End Try

                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads the active cell's value and flips Yes and No, and Y and N. Any other value, including
    ''' an empty cell, is left unchanged. The Select compares the cell's default value against the
    ''' strings, and each match writes the opposite string back into the same cell.
    ''' </summary>
    Public Sub SwapYesNo()
        'Swaps yes to no and no to yes in a cell.

        With mxl
            Select Case .Cells(.ActiveCell.Row, .ActiveCell.Column)
                Case "Yes"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "No"
                Case "No"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "Yes"
                Case "Y"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "N"
                Case "N"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "Y"
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Flips "A" and "I" in the active cell; any other value is left unchanged.
    ''' </summary>
    Public Sub SwapActiveInactive()
        'Swaps active to inactive and inactive to active in a cell.

        With mxl
            Select Case .Cells(.ActiveCell.Row, .ActiveCell.Column)
                Case "A"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "I"
                Case "I"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "A"
            End Select
        End With

    End Sub
    ''' <summary>
    ''' "A" becomes "S", and any other value, including "S" or an empty cell, becomes "A". Repeated
    ''' calls therefore cycle A, S, A, S. "Is &lt;&gt; A" acts as a catch-all branch.
    ''' </summary>
    Public Sub SwapAddSkip()
        'Swaps add to skip and anything else to add in a cell.

        With mxl
            Select Case .Cells(.ActiveCell.Row, .ActiveCell.Column)
                Case "A"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "S"
                Case Is <> "A"
                    .Cells(.ActiveCell.Row, .ActiveCell.Column) = "A"
            End Select
        End With

    End Sub

    ''' <summary>
    ''' The getter returns the Application behind mxl, and the setter stores the given Application
    ''' in mxl. The setter must run before any other member in this file, since all of them go
    ''' through mxl.
    ''' </summary>
    Public Property XLapp() As Microsoft.Office.Interop.Excel.Application
        Get
            XLapp = mxl.Application
        End Get
        Set(ByVal Value As Microsoft.Office.Interop.Excel.Application)
            mxl = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored flag; nothing in this file sets it.
    ''' </summary>
    Public ReadOnly Property WasOpen As Boolean
        Get
            Return mblnWasOpen
        End Get
    End Property
    ''' <summary>
    ''' Kept separately from mxl; none of the formatting or sorting members here use it.
    ''' </summary>
    Public Property HostApp() As Microsoft.Office.Interop.Excel.Application
        Get
            Return mxlHostApp
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Excel.Application)
            mxlHostApp = value
        End Set
    End Property
    ''' <summary>
    ''' Read live at each call, so the result follows whichever workbook Excel currently has active.
    ''' </summary>
    Public ReadOnly Property WorkBookName() As String
        Get
            WorkBookName = mxl.ActiveWorkbook.Name
        End Get
    End Property
    ''' <summary>
    ''' Declared with no type, so it returns Object, and the name lookup on ActiveSheet is
    ''' late-bound.
    ''' </summary>
    Public ReadOnly Property WorksheetName()
        Get
            WorksheetName = mxl.ActiveSheet.name
        End Get
    End Property
    ''' <summary>
    ''' Also returns an untyped Object, namely the live active sheet, whatever kind of sheet that
    ''' is.
    ''' </summary>
    Public ReadOnly Property ActiveSheet()
        Get
            ActiveSheet = mxl.ActiveSheet
        End Get
    End Property
    Public ReadOnly Property ActiveWorkbook() As Microsoft.Office.Interop.Excel.Workbook
        Get
            Return mxl.ActiveWorkbook
        End Get
    End Property
    ''' <summary>
    ''' Counts the workbooks open in mxl at the moment of the call.
    ''' </summary>
    Public ReadOnly Property WorkbookCount()
        Get
            WorkbookCount = mxl.Workbooks.Count
        End Get
    End Property
    ''' <summary>
    ''' Count of the mcolColumns collection, narrowed to Short.
    ''' </summary>
    Public ReadOnly Property AddedColumnCount() As Short
        Get
            AddedColumnCount = mcolColumns.Count
        End Get
    End Property
    ''' <summary>
    ''' Count of the mcolColumnsWorkingSheet collection, kept separate from AddedColumnCount.
    ''' </summary>
    Public ReadOnly Property WorkingSheetColumnCount() As Short
        Get
            WorkingSheetColumnCount = mcolColumnsWorkingSheet.Count
        End Get
    End Property
    Public Property HostAppAndVersion() As String
        Get
            Return mstrHostAppAndVersion
        End Get
        Set(ByVal Value As String)
            mstrHostAppAndVersion = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is only stored; no member in this file reads it.
    ''' </summary>
    Public Property HeadingRow() As Short
        Get
            Return mshtHeadingRow
        End Get
        Set(ByVal Value As Short)
            mshtHeadingRow = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter pushes the value to Excel at once, but the getter returns the cached field. If
    ''' Excel's visibility changes by another route, the two can differ; the same holds for
    ''' AlertsVisible and ScreenUpdating.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return mblnVisible
        End Get
        Set(ByVal Value As Boolean)
            mblnVisible = Value
            mxl.Visible = mblnVisible
        End Set
    End Property
    Public Property AlertsVisible() As Boolean
        Get
            Return mblnAlertsVisible
        End Get
        Set(ByVal Value As Boolean)
            mblnAlertsVisible = Value
            mxl.DisplayAlerts = mblnAlertsVisible
        End Set
    End Property
    Public Property ScreenUpdating() As Boolean
        Get
            Return mblnScreenUpdating
        End Get
        Set(ByVal Value As Boolean)
            mblnScreenUpdating = Value
            mxl.ScreenUpdating = mblnScreenUpdating
        End Set
    End Property
    ''' <summary>
    ''' Built afresh on each read from the four FormatRange fields. For example, start row 2 and
    ''' column 1 with end row 10 and column 3 give A2:C10. The fields should be set first, because
    ''' zero bounds cannot address a cell.
    ''' </summary>
    Public ReadOnly Property RangeToFormat() As Microsoft.Office.Interop.Excel.Range
        Get
            With mxl
                RangeToFormat = .Range(.Cells(mintFormatRangeStartRow, mshtFormatRangeStartColumn), .Cells(mintFormatRangeEndRow, mshtFormatRangeEndColumn))
            End With
        End Get
    End Property
    ''' <summary>
    ''' Returns Excel's current selection, which may have been changed by ClearAllBoxes, SortRange
    ''' or the SelectedCell setter.
    ''' </summary>
    Public ReadOnly Property SelectedCells() As Microsoft.Office.Interop.Excel.Range
        Get
            With mxl
                SelectedCells = .Selection
            End With
        End Get
    End Property
    ''' <summary>
    ''' Reads SelectedCells again, so the count reflects the live selection at the time of the call.
    ''' </summary>
    Public ReadOnly Property SelectedCellCount() As Integer
        Get
            SelectedCellCount = SelectedCells.Count
        End Get
    End Property
    ''' <summary>
    ''' The setter stores the range and selects it immediately. The getter returns the stored range,
    ''' not the live selection, so the two diverge once anything else changes the selection.
    ''' </summary>
    Public Property SelectedCell() As Microsoft.Office.Interop.Excel.Range
        Get
            SelectedCell = mrSelectedCell
        End Get
        Set(ByVal Value As Microsoft.Office.Interop.Excel.Range)
            mrSelectedCell = Value
            mrSelectedCell.Select()
        End Set
    End Property
    ''' <summary>
    ''' This is the class's default property, so an instance indexed with a row number, such as
    ''' obj(2), returns the displayed text of that row in the active cell's column. For example,
    ''' with D7 active, obj(2) returns the text shown in D2, formatted as it appears on screen.
    ''' </summary>
    Default Public ReadOnly Property ActiveCellColHeading(ByVal intReadFromRow As Integer) As String
        Get
            With mxl
                ActiveCellColHeading = .Cells(intReadFromRow, .ActiveCell.Column).text
            End With
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the column heading lookup along the row: with D7 active, an argument of 1 returns
    ''' the text shown in A7.
    ''' </summary>
    Public ReadOnly Property ActiveCellRowHeading(ByVal intReadFromCol As Integer) As String
        Get
            With mxl
                ActiveCellRowHeading = .Cells(.ActiveCell.Row, intReadFromCol).text
            End With
        End Get
    End Property
    ''' <summary>
    ''' The four FormatRange setters store their values without checking them. RangeToFormat is the
    ''' only member here that combines them into a range.
    ''' </summary>
    Public Property FormatRangeStartRow() As Integer
        Get
            FormatRangeStartRow = mintFormatRangeStartRow
        End Get
        Set(ByVal Value As Integer)
            mintFormatRangeStartRow = Value
        End Set
    End Property
    Public Property FormatRangeEndRow() As Integer
        Get
            FormatRangeEndRow = mintFormatRangeEndRow
        End Get
        Set(ByVal Value As Integer)
            mintFormatRangeEndRow = Value
        End Set
    End Property
    Public Property FormatRangeStartColumn() As Short
        Get
            FormatRangeStartColumn = mshtFormatRangeStartColumn
        End Get
        Set(ByVal Value As Short)
            mshtFormatRangeStartColumn = Value
        End Set
    End Property
    Public Property FormatRangeEndColumn() As Short
        Get
            FormatRangeEndColumn = mshtFormatRangeEndColumn
        End Get
        Set(ByVal Value As Short)
            mshtFormatRangeEndColumn = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a stored version number; this file never assigns it.
    ''' </summary>
    Public ReadOnly Property ExcelVersion() As Integer
        Get
            Return mintExcelVersion
        End Get
    End Property


End Class
