' Wraps the Excel object held in mxl with helpers that find the last used row and column, hide,
' show, size and format rows and columns, and select or clear blocks of cells. Most helpers select
' a range and then act on the application's Selection, so each call moves the user's selection as
' a side effect. Methods taking blnLocked lift sheet protection before acting and restore it
' afterwards, either with the shared key string directly or through UnLockWorksheet and
' LockWorksheet.
Option Explicit On


Imports Microsoft.Office.Interop.Excel


Partial Public Class clsExcelApp

#Region "Members"

#End Region

#Region "Range Handling"

    ''' <summary>
    ''' Returns the row of the last cell holding data, or 1 if any step fails. If the used range's
    ''' last cell is empty (Excel's last cell can lie beyond the real data after clearing), two
    ''' backward Find searches, one by rows and one by columns, locate the last filled row and
    ''' column, and the cell where they cross is selected. Otherwise the last cell itself is
    ''' selected. The row is then read from ActiveCell.
    ''' </summary>
    Public Function GetFinalRow(ByVal blnLocked As Boolean) As Long

        Dim lngRow As Long = 0

        With mxl

            Try

                '++ Unprotect if Locked
                If blnLocked = True Then .ActiveSheet.Unprotect(FenbeNix.Net.ssStrings.ssEncryptionKey())

                If Convert.ToString(.Range("A1").SpecialCells(XlCellType.xlCellTypeLastCell).Value) = "" Then

                    .Cells(.Cells.Find("*", .ActiveCell.SpecialCells(XlCellType.xlCellTypeLastCell), , , XlSearchOrder.xlByRows, XlSearchDirection.xlPrevious).Row, .Cells.Find("*", .ActiveCell.SpecialCells(XlCellType.xlCellTypeLastCell), , , XlSearchOrder.xlByColumns, XlSearchDirection.xlPrevious).Column).Select()

                Else

                    .Range("A1").SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeLastCell).Select()

                End If

                lngRow = .ActiveCell.Row

            Catch ex As Exception

                ' Any failure lands here, including Find returning Nothing on a sheet with no
                ' data, so the caller gets 1 rather than an exception.
                lngRow = 1

            Finally

                '++ Protect with DrawingObjects
                If blnLocked = True Then
                    ' This sits in Finally, so the sheet is protected again even when the lookup
                    ' failed, using the same key string that unlocked it.
                    .ActiveSheet.Cells.SpecialCells(Microsoft.Office.Interop.Excel.Constants.xlLightHorizontal).Activate()
                    .ActiveSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=FenbeNix.Net.ssStrings.ssEncryptionKey())
                End If

            End Try

        End With

        Return lngRow

    End Function

    ''' <summary>
    ''' Uses the same search as GetFinalRow but reads the column of the selected cell. There is no
    ''' Try block, so an error such as Find returning Nothing on an empty sheet reaches the caller
    ''' and the re-protection below does not run.
    ''' </summary>
    Public Function GetFinalColumn(ByVal blnLocked As Boolean) As Long

        Dim lngCol As Long = 0

        With mxl

            '++ Unprotect if Locked
            If blnLocked = True Then .ActiveSheet.Unprotect(FenbeNix.Net.ssStrings.ssEncryptionKey())

            lngCol = 0

            If Convert.ToString(.Range("A1").SpecialCells(XlCellType.xlCellTypeLastCell).Value) = "" Then

                .Cells(.Cells.Find("*", .ActiveCell.SpecialCells(XlCellType.xlCellTypeLastCell), , , XlSearchOrder.xlByRows, XlSearchDirection.xlPrevious).Row, .Cells.Find("*", .ActiveCell.SpecialCells(XlCellType.xlCellTypeLastCell), , , XlSearchOrder.xlByColumns, XlSearchDirection.xlPrevious).Column).Select()

            Else

                .Range("A1").SpecialCells(XlCellType.xlCellTypeLastCell).Select()

            End If

            '++ Get Cell Column
            lngCol = .ActiveCell.Column

            '++ Protect with DrawingObjects
            If blnLocked = True Then
                .ActiveSheet.Cells.SpecialCells(Microsoft.Office.Interop.Excel.Constants.xlLightHorizontal).Activate()
                .ActiveSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=FenbeNix.Net.ssStrings.ssEncryptionKey())
            End If

        End With

        Return lngCol

    End Function

    ''' <summary>
    ''' Scans row lngRow rightwards from column 1, comparing each cell's displayed Text with
    ''' strText, and returns the first matching column. Columns 1 to intStopAt+1 are checked; e.g.
    ''' with intStopAt = 3, a miss at column 4 makes 4 &gt; 3 true and the function returns 0.
    ''' </summary>
    Public Function GetColumnNumberFromText(ByVal lngRow As Long, ByVal strText As String, ByVal intStopAt As Integer) As Integer

        Dim intPos As Integer = 1

        Do Until mxl.Cells(lngRow, intPos).Text = strText

            If intPos > intStopAt Then
                ' Exit Function returns the never-assigned function result, which is 0, meaning
                ' not found.
                intPos = 0
                Exit Function
            End If

            intPos += 1

        Loop

        Return intPos

    End Function

    ''' <summary>
    ''' The parameter is used as a row number; the row is selected and then hidden through
    ''' Selection.
    ''' </summary>
    Public Sub HideRow(ByVal intCol As Integer)

        With mxl
            .Rows(intCol).select()
            .Selection.EntireRow.Hidden = True
        End With

    End Sub

    Public Sub HideRows(ByVal intFrom As Integer, ByVal intTo As Integer)

        With mxl
            ' Builds a row span such as "5:9" for intFrom = 5 and intTo = 9, with both ends
            ' included.
            .Rows(intFrom & ":" & intTo).select()
            .Selection.EntireRow.Hidden = True
        End With

    End Sub

    Public Sub HideColumn(ByVal intCol As Integer)

        With mxl
            ' Works on the column directly, so unlike HideRow it leaves the selection unchanged.
            .Columns(intCol).EntireColumn.Hidden = True
        End With

    End Sub

    Public Sub HideColumns(ByVal strFrom As String, ByVal strTo As String)

        With mxl
            ' strFrom and strTo are column letters, e.g. "C" and "F" give "C:F".
            .Columns(strFrom & ":" & strTo).select()
            .Selection.EntireColumn.Hidden = True
        End With

    End Sub

    Public Sub UnHideRows(ByVal intFrom As Integer, ByVal intTo As Integer)

        With mxl
            .Rows(intFrom & ":" & intTo).select()
            .Selection.EntireRow.Hidden = False
        End With

    End Sub

    Public Sub UnHideColumns(ByVal strFrom As String, ByVal strTo As String)

        With mxl

            .Columns(strFrom & ":" & strTo).select()
            .Selection.EntireColumn.Hidden = False

        End With

    End Sub

    Public Sub AlignTextInRowToTop(ByVal lngRow As Long)

        With mxl
            .Rows(lngRow).select()
            .Selection.VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlTop
        End With

    End Sub

    Public Sub AutoFitRowHeight(ByVal lngRow As Long)

        With mxl
            .Rows(lngRow).EntireRow.AutoFit()
        End With

    End Sub

    Public Sub AutoFitRows()

        With mxl
            ' Leaves the whole sheet selected; the AutoFit below acts on every row of the sheet.
            .cells.select()
            .cells.EntireRow.AutoFit()
        End With

    End Sub

    Public Sub AutofitCellsfromRC(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)

        With mxl
            ' UnLockWorksheet and LockWorksheet bracket the work; with no Try block, an exception
            ' in between skips the relock.
            If blnLocked Then UnLockWorksheet()
            .Cells(intRow, shtCol).Select()
            ' Extends the selection from (intRow, shtCol) to the last used cell, so each column in
            ' that block is fitted to the contents of those rows only.
            .Range(.Selection, .ActiveCell.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeLastCell)).Select()
            .Selection.Columns.AutoFit()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    Public Sub AutofitColumn(ByVal shtCol As Short)

        With mxl
            .columns(shtCol).Select()
            .Selection.Columns.AutoFit()
        End With

    End Sub

    Public Sub AutofitColumns()

        With mxl
            .cells.Select()
            .Selection.Columns.AutoFit()
        End With

    End Sub

    Public Sub AutofitColumnToCell(ByVal lngRow As Long, ByVal intCol As Integer)

        With mxl
            .Cells(lngRow, intCol).Select()
            ' End(xlDown) stops at the last filled cell of the contiguous run below, so only that
            ' run sets the width; if a blank follows the start cell, it jumps to the next filled
            ' cell or the sheet's bottom.
            .Range(.Selection, .Selection.End(Microsoft.Office.Interop.Excel.XlDirection.xlDown)).Select()
            .Selection.Columns.AutoFit()
        End With

    End Sub

    Public Sub SetColumnWidth(ByVal intCol As Integer, ByVal dblWidth As Double)

        With mxl
            .Columns(intCol).select()
            .Selection.Columnwidth = dblWidth
        End With

    End Sub

    Public Sub SetSetColumnWidthAuto(ByVal intCol As Integer)

        With mxl
            ' Fits the whole column to all its contents without selecting it.
            .Columns.Item(intCol).AutoFit()
        End With

    End Sub

    Public Sub Deleterow(ByVal intRow As Integer)

        With mxl
            ' Rows below shift up, so any later row numbers held by the caller drop by one.
            .Rows(intRow).Delete()
        End With

    End Sub

    Public Sub SetValidation(ByVal intCol As Integer, ByVal strMsgTitle As String, ByVal intMaxChars As Integer)

        With mxl
            .Columns(intCol).Select()
            With .Selection.validation
                ' Any existing rule on the column is removed first, because Validation.Add fails
                ' where validation already exists.
                .Delete()
                ' Accepts text no longer than intMaxChars; e.g. with 50, a 50-character entry
                ' passes and the stop alert rejects 51.
                .Add(XlDVType.xlValidateTextLength, XlDVAlertStyle.xlValidAlertStop, XlFormatConditionOperator.xlLessEqual, intMaxChars)
                .IgnoreBlank = True
                .InCellDropdown = True
                .ErrorTitle = strMsgTitle
                .ErrorMessage = "Data entered into this cell must be less than " & intMaxChars & " characters long."
                .ShowInput = True
                .ShowError = True
            End With
        End With

    End Sub

    Public Sub SetRowHeight(ByVal lngRow As Long, ByVal intHeight As Integer)

        With mxl
            ' Height is in points and is set on the row without selecting it.
            .Rows(lngRow).RowHeight = intHeight
        End With

    End Sub

    Public Sub SetRowBold(ByVal lngRow As Long)

        With mxl
            .Rows(lngRow).font.bold = True
        End With

    End Sub

    Public Sub SelectCell(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)

        With mxl
            If blnLocked Then UnLockWorksheet()
            .Cells(intRow, shtCol).Select()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    Public Sub SelectCells(ByVal intRow As Integer, ByVal shtCol As Short, ByVal intRows As Integer, ByVal shtCols As Short, ByVal blnLocked As Boolean)

        With mxl
            If blnLocked Then UnLockWorksheet()
            ' The far corner is offset by intRows and shtCols, so the block is intRows+1 by
            ' shtCols+1 cells; e.g. row 2, column 3 with intRows 3 and shtCols 1 selects C2:D5.
            .Range(.Cells(intRow, shtCol), .Cells(intRow + intRows, shtCol + shtCols)).Select()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    Public Sub ClearCells(ByVal intRow As Integer, ByVal shtCol As Short, ByVal intRows As Integer, ByVal shtCols As Short, ByVal blnLocked As Boolean)

        With mxl
            If blnLocked Then UnLockWorksheet()
            .Range(.Cells(intRow, shtCol), .Cells(intRow + intRows, shtCol + shtCols)).Select()
            ' Uses the same block as SelectCells; ClearContents removes values and formulas but
            ' keeps formatting.
            .Selection.ClearContents()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    Public Sub ClearSelection(ByVal blnLocked As Boolean)

        With mxl
            If blnLocked Then UnLockWorksheet()
            ' Acts on whatever is currently selected, so it depends on an earlier call such as
            ' SelectCells.
            .Selection.ClearContents()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    Public Sub ClearToEndFromCell(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)

        With mxl
            If blnLocked Then UnLockWorksheet()
            .Cells(intRow, shtCol).Select()
            ' Clears the rectangle from the given cell to the last used cell, leaving rows above
            ' it and columns to its left untouched.
            .Range(.Selection, .ActiveCell.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeLastCell)).Select()
            .Selection.ClearContents()
            If blnLocked Then LockWorksheet()
        End With

    End Sub

#End Region

End Class
