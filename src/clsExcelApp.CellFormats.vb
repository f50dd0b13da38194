' Applies cell formatting to an Excel worksheet through COM interop: number formats, bold and
' italic text, wrapping, merged blocks with chosen alignment, and several border styles. The
' methods that take row and column numbers work through the shared mxl object. They select a
' column or cell and then set properties on Selection, so they move the user's current selection.
' The methods that take an Excel.Range change that range directly and leave the selection alone.
' The row/column overloads of BoxAroundCells and ThickBoxAroundCells build a range from a start
' cell plus offsets and then delegate to the Range overloads. When asked, they bracket the change
' with UnLockWorksheet and LockWorksheet.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices.Marshal

Partial Public Class clsExcelApp

#Region "Private variables"



#End Region

#Region "Misc Excel functions"

    ''' <summary>
    ''' Sets the number format of the whole column shtCol to strFormatCode, for example "0.00" or
    ''' "dd/mm/yyyy". It selects the column and assigns to Selection, so the column stays selected
    ''' afterwards. Pass blnLocked True when the sheet is protected. The sheet is then unlocked
    ''' before the change and locked again after it.
    ''' </summary>
    Public Sub FormatColumn(shtCol As Short, blnLocked As Boolean, _
            strFormatCode As String)
        With mxl
            ' Unlocking has to come before the select and the assignment, so that the format
            ' change is made while protection is off. The matching LockWorksheet call restores
            ' protection only after the change is done.
            If blnLocked Then UnLockWorksheet()
            .Columns(shtCol).[Select]()
            .Selection.numberformat = strFormatCode
            If blnLocked Then LockWorksheet()
        End With
    End Sub

    ''' <summary>
    ''' Makes the font of one cell bold by selecting the cell and then setting Selection.Font.
    ''' Unlike FormatColumn, it takes no lock flag and does no unlocking or relocking.
    ''' </summary>
    Public Sub BoldCell(intRow As Integer, shtCol As Short)
        With mxl
            .Cells(intRow, shtCol).[Select]()
            .Selection.font.bold = True
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as BoldCell, but turns on italics. The cell stays selected afterwards.
    ''' </summary>
    Public Sub ItalicCell(intRow As Integer, shtCol As Short)
        With mxl
            .Cells(intRow, shtCol).[Select]()
            .Selection.font.italic = True
        End With
    End Sub

    ''' <summary>
    ''' Turns on text wrapping and left horizontal alignment for one cell, both through the
    ''' selection. Vertical alignment is left as it was.
    ''' </summary>
    Public Sub WrapCellLeft(intRow As Integer, shtCol As Short)
        With mxl
            .Cells(intRow, shtCol).[Select]()
            .Selection.wraptext = True
            .Selection.HorizontalAlignment = Constants.xlLeft
        End With
    End Sub

    ''' <summary>
    ''' Merges the rectangle from (intRow, intCol) to (intToRow, intToCol) on mxl and sets its
    ''' alignment. strLRC picks the horizontal alignment: "L" for left, "R" for right, "C" for
    ''' center. strTCB picks the vertical alignment: "T" for top, "C" for center, "B" for bottom.
    ''' blnWrap turns wrapping on or off. Example: MergeCells(2, 2, 1, 4, "L", True, "T") merges
    ''' A2:D2 and makes it left aligned, top aligned and wrapped.
    ''' </summary>
    Public Sub MergeCells(intRow As Integer, intToRow As Integer, intCol As Integer, _
        intToCol As Integer, strLRC As String, blnWrap As Boolean, strTCB As String)
        '***************************** 
        ' NAME:
        ' MergeCells
        ' PURPOSE:
        ' Merge the specified cells.
        '*****************************
        With mxl
            ' The range spans every cell between the two corner cells, so the merge covers every
            ' row and column in both index ranges.
            Dim rCells As Excel.Range = .Range(.Cells(intRow, intCol), .Cells(intToRow, intToCol))
            With rCells
                ' Resets the block first: centered horizontally, bottom aligned, no wrap, no
                ' rotation, no indent, no shrink, unmerged. Formatting left from earlier calls
                ' therefore does not carry into the merged block. These reset values are also what
                ' remains when a code matches no Case.
                .HorizontalAlignment = Constants.xlCenter
                .VerticalAlignment = Constants.xlBottom
                .WrapText = False
                .Orientation = 0
                .AddIndent = False
                .ShrinkToFit = False
                .MergeCells = False
            End With
            ' Merging turns the whole rectangle into one cell. Excel keeps only the upper-left
            ' cell's value in the merged result.
            rCells.Merge()
            With rCells
                ' An strLRC other than "L", "R" or "C" matches no Case. The horizontal alignment
                ' then stays centered, from the reset step above.
                Select Case strLRC
                    Case "L"
                        .HorizontalAlignment = Constants.xlLeft
                    Case "R"
                        .HorizontalAlignment = Constants.xlRight
                    Case "C"
                        .HorizontalAlignment = Constants.xlCenter
                End Select
                ' An strTCB other than "T", "C" or "B" matches no Case. The vertical alignment
                ' then stays at bottom, from the reset step.
                Select Case strTCB
                    Case "T"
                        .VerticalAlignment = Constants.xlTop
                    Case "C"
                        .VerticalAlignment = Constants.xlCenter
                    Case "B"
                        .VerticalAlignment = Constants.xlBottom
                End Select
                ' Wrapping is applied only after the merge, so it acts on the merged cell as a
                ' whole.
                .WrapText = blnWrap
                .Orientation = 0
                .AddIndent = False
                .ShrinkToFit = False
                .MergeCells = True
            End With
        End With
    End Sub

    ''' <summary>
    ''' Merges a range the caller supplies, honoring only the horizontal code strLRC ("L", "R" or
    ''' "C"). The result is always bottom aligned with wrapping off. An unrecognised strLRC leaves
    ''' the text centered. Example: passing A1:F1 with "C" gives one centered, unwrapped title cell
    ''' across six columns.
    ''' </summary>
    Public Sub MergeCellsInHeader(rCells As Excel.Range, _
        strLRC As String)
        '***************************** 
        ' NAME:
        ' MergeCellsInHeader
        ' PURPOSE:
        ' Merge the specified cells in the header section of the worksheet.
        '*****************************
        With rCells
            ' Same reset as in MergeCells. Without it, a range that is already merged or formatted
            ' could keep its earlier alignment or wrapping.
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlBottom
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .ShrinkToFit = False
            .MergeCells = False
        End With
        rCells.Merge()
        With rCells
            Select Case strLRC
                Case "L"
                    .HorizontalAlignment = Constants.xlLeft
                Case "R"
                    .HorizontalAlignment = Constants.xlRight
                Case "C"
                    .HorizontalAlignment = Constants.xlCenter
            End Select
            ' The vertical alignment, wrap and other settings are set again after the merge. This
            ' fixes them for the merged cell, whatever the range held before the call.
            .VerticalAlignment = Constants.xlBottom
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .ShrinkToFit = False
            .MergeCells = True
        End With
    End Sub

    ''' <summary>
    ''' Does the same as MergeCells, but on a range the caller has already built. It honors strLRC
    ''' for horizontal alignment, strTCB for vertical alignment and blnWrap. Codes that match no
    ''' Case fall back to centered horizontally and bottom vertically.
    ''' </summary>
    Public Sub MergeCellsInHeader(rCells As Excel.Range, _
        strLRC As String, strTCB As String, _
        blnWrap As Boolean)
        '***************************** 
        ' NAME:
        ' MergeCellsInHeader
        ' PURPOSE:
        ' Merge the specified cells in the header section of the worksheet.
        '*****************************
        With rCells
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlBottom
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .ShrinkToFit = False
            .MergeCells = False
        End With
        rCells.Merge()
        With rCells
            Select Case strLRC
                Case "L"
                    .HorizontalAlignment = Constants.xlLeft
                Case "R"
                    .HorizontalAlignment = Constants.xlRight
                Case "C"
                    .HorizontalAlignment = Constants.xlCenter
            End Select
            ' "C" here means vertical centering. The same letter means horizontal centering in
            ' strLRC.
            Select Case strTCB
                Case "T"
                    .VerticalAlignment = Constants.xlTop
                Case "C"
                    .VerticalAlignment = Constants.xlCenter
                Case "B"
                    .VerticalAlignment = Constants.xlBottom
            End Select
            ' Wrapping is applied after the merge, so it follows blnWrap rather than the False set
            ' during the reset.
            .WrapText = blnWrap
            .Orientation = 0
            .AddIndent = False
            .ShrinkToFit = False
            .MergeCells = True
        End With
    End Sub

    ''' <summary>
    ''' Marks a range as a total line. It clears both diagonals and the left and right edges, draws
    ''' a thin continuous top edge and draws a double bottom edge. Inside borders between the cells
    ''' of a multi-cell range are not touched.
    ''' </summary>
    Public Sub FormatCellsAsTotal(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' FormatCellsAsTotal
        ' PURPOSE:
        ' Format the designated cells as a total: thin line above, double line below.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlDiagonalDown)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlDiagonalUp)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDouble
                ' A double line style is paired with the thick weight here. The same pairing is
                ' used by DoubleOverLine, DoubleUnderLine and DoubleOutline.
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = Constants.xlNone
            End With
        End With
    End Sub

    ''' <summary>
    ''' Clears the diagonals and all four outer edges of the range. The inside vertical and inside
    ''' horizontal lines are cleared only when bMultiCol or bMultiRow says the range spans more than
    ''' one column or row.
    ''' </summary>
    Public Sub NoBoxAroundCells(rCells As Excel.Range, bMultiCol As Boolean, bMultiRow As Boolean)
        '***************************** 
        ' NAME:
        ' NoBoxAroundCells
        ' PURPOSE:
        ' Remove the borders around the specified cells.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlDiagonalDown)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlDiagonalUp)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = Constants.xlNone
            End With
            ' With bMultiCol False, any inside vertical lines are left as they were. Callers must
            ' pass True to clear the lines between columns.
            If bMultiCol Then
                With .Borders(Excel.XlBordersIndex.xlInsideVertical)
                    .LineStyle = Constants.xlNone
                End With
            End If
            If bMultiRow Then
                With .Borders(Excel.XlBordersIndex.xlInsideHorizontal)
                    .LineStyle = Constants.xlNone
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Draws a thin box around a block given by a start cell and offsets. The block runs from
    ''' (intRow, shtCol) to (intRow + intPlusRows, shtCol + shtPlusCols). Example: (3, 2, 2, 0,
    ''' False) boxes B3:B5, which is one column wide and three rows tall. That gives bMultiCol False
    ''' and bMultiRow True.
    ''' </summary>
    Public Sub BoxAroundCells(intRow As Integer, shtCol As Short, intPlusRows As Integer, shtPlusCols As Short, blnLocked As Boolean)
        '***************************** 
        ' NAME:
        ' BoxAroundCells
        ' PURPOSE:
        ' Draw a box around the specified cells.
        '*****************************
        With mxl
            If blnLocked Then UnLockWorksheet()
            ' Offsets of zero give a single row, a single column or a single cell. The range is
            ' built after unlocking, and the sheet is relocked only after the Range overload has
            ' drawn the borders.
            Dim rCells As Excel.Range = .Range(.Cells(intRow, shtCol), .Cells(intRow + intPlusRows, shtCol + shtPlusCols))
            ' The multi-column and multi-row flags come from whether each offset is positive. A
            ' zero offset means that direction has no inside lines to clear.
            BoxAroundCells(rCells, CBool(shtPlusCols > 0), CBool(intPlusRows > 0))
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    ''' <summary>
    ''' Draws thin continuous lines on all four outer edges and clears the diagonals. When the flags
    ''' say so, it also clears the inside lines, so only the outline shows and the cells inside have
    ''' no grid lines between them.
    ''' </summary>
    Public Sub BoxAroundCells(rCells As Excel.Range, bMultiCol As Boolean, bMultiRow As Boolean)
        '***************************** 
        ' NAME:
        ' BoxAroundCells
        ' PURPOSE:
        ' Draw a box around the specified cells.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlDiagonalDown)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlDiagonalUp)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeLeft)
                ' Each edge gets its line style, weight and automatic color. Every side is drawn
                ' the same way, whatever borders it had before.
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
            If bMultiCol Then
                With .Borders(Excel.XlBordersIndex.xlInsideVertical)
                    .LineStyle = Constants.xlNone
                End With
            End If
            If bMultiRow Then
                With .Borders(Excel.XlBordersIndex.xlInsideHorizontal)
                    .LineStyle = Constants.xlNone
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Has the same shape as the row/column BoxAroundCells, but delegates to ThickBoxAroundCells,
    ''' so the outline is drawn at medium weight. The offsets and lock handling behave exactly as in
    ''' BoxAroundCells.
    ''' </summary>
    Public Sub ThickBoxAroundCells(intRow As Integer, shtCol As Short, intPlusRows As Integer, shtPlusCols As Short, blnLocked As Boolean)
        '***************************** 
        ' NAME:
        ' ThickBoxAroundCells
        ' PURPOSE:
        ' Draw a medium-weight box around the specified cells.
        '*****************************
        With mxl
            If blnLocked Then UnLockWorksheet()
            Dim rCells As Excel.Range = .Range(.Cells(intRow, shtCol), .Cells(intRow + intPlusRows, shtCol + shtPlusCols))
            ' Flags are derived from the offsets as in BoxAroundCells. For example, an shtPlusCols
            ' of 3 gives bMultiCol True, so the lines between the four columns are cleared.
            ThickBoxAroundCells(rCells, CBool(shtPlusCols > 0), CBool(intPlusRows > 0))
            If blnLocked Then LockWorksheet()
        End With

    End Sub

    ''' <summary>
    ''' Same as the Range overload of BoxAroundCells, except that the four outer edges use the
    ''' medium weight instead of thin.
    ''' </summary>
    Public Sub ThickBoxAroundCells(rCells As Excel.Range, bMultiCol As Boolean, bMultiRow As Boolean)
        '***************************** 
        ' NAME:
        ' ThickBoxAroundCells
        ' PURPOSE:
        ' Draw a medium-weight box around the specified cells.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlDiagonalDown)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlDiagonalUp)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
                .ColorIndex = Constants.xlAutomatic
            End With
            If bMultiCol Then
                With .Borders(Excel.XlBordersIndex.xlInsideVertical)
                    .LineStyle = Constants.xlNone
                End With
            End If
            If bMultiRow Then
                With .Borders(Excel.XlBordersIndex.xlInsideHorizontal)
                    .LineStyle = Constants.xlNone
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets only the top edge to a thin continuous line. Every other border is left alone, so this
    ''' can be layered on top of other border calls without undoing them.
    ''' </summary>
    Public Sub ThinOverLine(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' ThinOverLine
        ' PURPOSE:
        ' Top border of the selected cells is set to a thin line.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
        End With
    End Sub

    ''' <summary>
    ''' Sets only the bottom edge to a thin continuous line. The top edge, the sides, the diagonals
    ''' and the inside lines are not changed.
    ''' </summary>
    Public Sub ThinUnderLine(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' ThinUnderLine
        ' PURPOSE:
        ' Bottom border of the selected cells is set to a thin line.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlThin
                .ColorIndex = Constants.xlAutomatic
            End With
        End With
    End Sub

    ''' <summary>
    ''' Sets only the bottom edge to a continuous line at medium weight. This is the same weight
    ''' ThickBoxAroundCells uses, and it is heavier than ThinUnderLine.
    ''' </summary>
    Public Sub ThickUnderLine(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' ThickUnderLine
        ' PURPOSE:
        ' Bottom border of the selected cells is set to a medium line.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
                .ColorIndex = Constants.xlAutomatic
            End With
        End With
    End Sub

    ''' <summary>
    ''' Sets only the top edge to a double line. FormatCellsAsTotal draws its double line on the
    ''' bottom instead.
    ''' </summary>
    Public Sub DoubleOverLine(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' DoubleOverLine
        ' PURPOSE:
        ' Top border of the selected cells is set to a double line.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
        End With
    End Sub

    ''' <summary>
    ''' Sets only the bottom edge to a double line, the same style as the bottom of
    ''' FormatCellsAsTotal. Unlike that method, it leaves the top and side edges untouched.
    ''' </summary>
    Public Sub DoubleUnderLine(rCells As Excel.Range)
        '***************************** 
        ' NAME:
        ' DoubleUnderLine
        ' PURPOSE:
        ' Bottom border of the selected cells is set to a double line.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
        End With
    End Sub

    ''' <summary>
    ''' Draws double lines on all four outer edges and clears both diagonals. The inside lines are
    ''' cleared only where bMultiCol or bMultiRow is True, matching the flag handling of the box
    ''' methods.
    ''' </summary>
    Public Sub DoubleOutline(rCells As Excel.Range, bMultiCol As Boolean, bMultiRow As Boolean)
        '***************************** 
        ' NAME:
        ' DoubleOutline
        ' PURPOSE:
        ' Draw a double outline around the specified cells.
        '*****************************
        With rCells
            With .Borders(Excel.XlBordersIndex.xlDiagonalDown)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlDiagonalUp)
                .LineStyle = Constants.xlNone
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
            With .Borders(Excel.XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlDouble
                .Weight = XlBorderWeight.xlThick
                .ColorIndex = Constants.xlAutomatic
            End With
            ' Inside lines are cleared only when the flags request it. With both flags False, any
            ' existing inside lines stay in place.
            If bMultiCol Then
                With .Borders(Excel.XlBordersIndex.xlInsideVertical)
                    .LineStyle = Constants.xlNone
                End With
            End If
            If bMultiRow Then
                With .Borders(Excel.XlBordersIndex.xlInsideHorizontal)
                    .LineStyle = Constants.xlNone
                End With
            End If
        End With
    End Sub


#End Region

End Class
