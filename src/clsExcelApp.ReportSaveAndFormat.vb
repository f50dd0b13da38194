Option Strict Off
Option Explicit On

Imports FenbeNix.Net
Imports Microsoft.VisualBasic
Imports System
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports FenbeNix

Partial Public Class clsExcelApp

	'==========================================================
	'Description:  Define properties and methods to control the
	'              launching and exiting of Excel from within
	'              another application.  Also provides other
	'              useful methods which interact with Excel
	'==========================================================


    '*********************
	'Private variables
	'*********************


    '*********************
    'Public properties
    '*********************

    '*********************
    'Public methods
    '*********************
    Public Sub AddDropdown(ByVal intRow As Integer, ByVal shtCol As Short, ByVal strName As String, ByVal dtData As DataTable, ByVal intShowCols As Short, ByVal blnLocked As Boolean)

        'Adds a drop down box to an Excel cell, thus allowing a single line combo box to be used to display data in tabular form
        With mxl
            Dim xlCell As Excel.Range  'xlCell is variable to store our Excel.Range reference
            Dim xlDD As Excel.DropDown 'xlDD will store the name of our dropdown when created
            Dim intRowCount As Integer 'intRowCount will iterates through each row of the data table
            Dim strDropText As String = ""

            ' The sheet is unprotected while the dropdown is added and filled, then protected
            ' again at the end.
            If blnLocked = True Then Call UnLockWorksheet()

            xlCell = .Range(.Cells(intRow, shtCol), .Cells(intRow, shtCol))  'set the range of the dropdown to be where we want the dropdown displayed
            ' The dropdown floats over the cell rather than living in it. It is twice the cell's
            ' width so the joined column text has room.
            xlDD = .ActiveSheet.DropDowns.Add(xlCell.Left, xlCell.Top, xlCell.Width * 2, xlCell.Height)  'set the dropdown size to the size of the row/cell where it is placed
            xlDD.Name = strName  'set its name per the name passed in by the calling program

            'iterates through the datatable and displays its contents in the cell depending on how many columns of the datatable we actually want displayed
            'not that the ListFillRange property can't be set to more than one column in a datatable...it just keeps counting even if you tell it to stop - disappointing!
            'so we cycle through the first (target) column and just one or two other columns depending on what is asked to be displayed
            For intRowCount = 0 To dtData.Rows.Count - 1
                ' Values other than 1, 2 or 3 show only the first column. Columns are joined with
                ' ": ", e.g. "A12: Widget: Blue".
                Select Case intShowCols
                    Case 1
                        strDropText = dtData.Rows(intRowCount)(0) 'just show the first column of the datatable in the dropdown
                    Case 2
                        strDropText = dtData.Rows(intRowCount)(0) & ": " & dtData.Rows(intRowCount)(1) 'show first two columns of the datatable in the dropdown
                    Case 3
                        strDropText = dtData.Rows(intRowCount)(0) & ": " & dtData.Rows(intRowCount)(1) & ": " & dtData.Rows(intRowCount)(2) 'show first three columns of the datatable in the dropdown
                    Case Else
                        strDropText = dtData.Rows(intRowCount)(0)  'default to just showing the first column
                End Select
                xlDD.AddItem(strDropText)
            Next intRowCount

            'set text value of the dropdown to the string value which has been set on the LAST loop of the datatable - this makes sense if the datatable has just one data row
            If dtData.Rows.Count = 1 Then
                xlDD.Text = strDropText  'need this if you want the Excel Dynaformat to update the cell it is placed in
                xlDD.Locked = True
            End If

            If blnLocked = True Then Call LockWorksheet()

        End With

    End Sub

    Public Sub AddCheckBox(ByVal intRow As Integer, ByVal shtCol As Short, ByVal strName As String, ByVal blnChecked As Boolean, ByVal blnLocked As Boolean)
    End Sub

    Public Sub AddTextBox(ByVal intRow As Integer, ByVal shtCol As Short, ByVal strName As String, ByVal blnChecked As Boolean, ByVal blnLocked As Boolean)
    End Sub

    Public Function SaveReport(ByVal strSaveAsName As String, Optional ByVal intSaveFormat As Integer = 0, Optional ByVal blnAddSuffix As Boolean = True) As String

        Dim strLocalFileName As String = ""
        strLocalFileName = strSaveAsName

        ' A free name is always sought, so an existing file is not overwritten. The name actually
        ' used is returned to the caller.
        strLocalFileName = ssFileServices.ssAddFreeSuffix(strLocalFileName, True, False, False)

        'clean this thing up if it blows up...
        Try

            With mxl
                ' Alerts are off so SaveAs does not stop on a prompt while the user is not at the
                ' keyboard.
                .DisplayAlerts = False

                'Excel 2007 (version 12) and later take a file format in SaveAs()
                If mintExcelVersion < 12 Then

                    .ActiveWorkbook.SaveAs(strLocalFileName)
                Else
                    ' A format of 0 means the workbook's default format. Versions before 12 never
                    ' receive the format.
                    If intSaveFormat > 0 Then
                        .ActiveWorkbook.SaveAs(strLocalFileName, intSaveFormat)
                    Else
                        .ActiveWorkbook.SaveAs(strLocalFileName)
                    End If
                End If
                .DisplayAlerts = True

            End With

        Catch ex As Exception
            'Handle any error
            mxl.DisplayAlerts = True
            strLocalFileName = ""
        End Try

        ' "" when the save threw, as the other SaveReport returns False.
        Return strLocalFileName

    End Function

    Public Function SaveReport() As Boolean

        Dim blnSaved As Boolean = False

        'clean this thing up if it blows up...
        Try

            With mxl
                .DisplayAlerts = False
                .ActiveWorkbook.Save()
                .DisplayAlerts = True
            End With

            blnSaved = True

        Catch ex As Exception
            'Handle any error
            mxl.DisplayAlerts = True
        End Try

        ' False only when Save threw. Alerts are suppressed so no prompt can block it.
        Return blnSaved

    End Function

    Public Sub ShowStatusBarText(ByVal strText As String)

        'Update Excel application status bar
        With mxl
            .StatusBar = strText
        End With

    End Sub


    Public Function FormatReport(ByVal blnPortrait As Boolean, ByVal strSelRange As String, ByVal blnClearIfNoData As Boolean, ByVal blnBoxReportCells As Boolean, Optional ByVal strFreeze As String = "", Optional ByVal strLeftHeader As String = "", Optional ByVal strRightHeader As String = "", Optional ByVal intHeadingRows As Integer = 0, Optional ByVal intZoomPercent As Integer = 0, Optional ByVal shtExtraBoldRows As Short = 0, Optional ByVal intWidthFromTitlesOnCol As Integer = 0, Optional ByVal blnF1Print As Boolean = False, Optional ByVal blnAlignAllTop As Boolean = False, Optional ByVal blnStandardRowHeight As Boolean = False, Optional ByVal blnAutofitRowHeight As Boolean = False, Optional ByVal blnWorkingSheet As Boolean = False, Optional ByVal intSpecifyRowHeight As Integer = 0, Optional ByVal blnLeaveFontAsIs As Boolean = False, Optional ByVal blnDontSizeCol1 As Boolean = False, Optional ByVal blnWAB As Boolean = False, Optional ByVal sglFontSize As Single = 0, Optional ByVal strCentreFooterText As String = "") As Boolean

        Dim blnFormatOK As Boolean = False
        Dim rngReportCleanUp As Excel.Range
        Dim dblRowHeight As Double
        Dim autosizecolumns As Collection
        Dim intLastRow As Integer

        'Format Spreadsheet

        If blnWorkingSheet Then
            autosizecolumns = mcolColumnsWorkingSheet
        Else
            autosizecolumns = mcolColumns
        End If

        ' The font is set before any column is auto-fitted, since AutoFit measures the text in its
        ' current font.
        Call SetStandardFont(mstrDefaultFont, blnLeaveFontAsIs, sglFontSize)

        With mxl
            'Remember the bottom row now, before formatting can cause it to change beyond recognition
            intLastRow = .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell).Row

            'Update Excel application status bar
            .StatusBar = "Formatting Report..."

            ' With no listed columns, neither the bold headings nor the column widths are applied.
            If autosizecolumns.Count > 0 Then
                ' Bold covers rows 1 to heading row plus extra rows, across one column per listed
                ' column. For example, heading row 3, 1 extra row and 5 columns gives A1:E4.
                .Range(.Cells(1, 1), .Cells(mshtHeadingRow + shtExtraBoldRows, autosizecolumns.Count)).Select()
                .Selection.Font.Bold = True
                For Each objColumn As clsExcelColumn In autosizecolumns
                    If intWidthFromTitlesOnCol > 0 And objColumn.Index = intWidthFromTitlesOnCol Then
                        .Cells(mshtHeadingRow, objColumn.Index).Select()
                        ' End(xlDown) stops at the first blank cell, so only the contiguous block
                        ' from the heading row down is measured. Titles above the heading row do
                        ' not widen the column.
                        .Range(.Selection, .Selection.End(Excel.XlDirection.xlDown)).Select
                        .Selection.Columns.AutoFit
                    ElseIf objColumn.Index = 1 then
                        ' A set minimum width for column 1 wins over auto-fitting. blnDontSizeCol1
                        ' leaves its width untouched only when no minimum is set.
                        If objColumn.MinCol1Width > 0 Then
                            .Columns.Item(objColumn.Index).ColumnWidth = objColumn.MinCol1Width
                        ElseIf Not blnDontSizeCol1 Then
                            .Cells(mshtHeadingRow, 1).Select()
                            .Range(.Selection, .Selection.End(Excel.XlDirection.xlDown)).Select
                            .Selection.Columns.AutoFit
                        End If
                    Else
                        If objColumn.AutoWidth Then
                            .Columns.Item(objColumn.Index).AutoFit
                        Else
                            .Columns.Item(objColumn.Index).ColumnWidth = objColumn.Width
                        End If
                    End If
                Next objColumn
            End If

            If blnBoxReportCells Then
                ' Boxing happens only when rows exist below the heading row, so an empty report
                ' gets no borders.
                If intLastRow > mshtHeadingRow Then
                    .Cells(mshtHeadingRow, 1).Select()
                    ' The box covers the heading row at column 1 down to the sheet's last used
                    ' cell, so headings are boxed along with the data.
                    rngReportCleanUp = .Range(.Selection, .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell))
                    Call BoxEachCell(rngReportCleanUp, False, False)
                End If
            End If

            'Align all cells Top
            If blnAlignAllTop Then
                .Cells.Select()
                With .Selection
                    .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlTop
                End With
            End If

            'Apply the height of row 1 to every row
            If blnStandardRowHeight Then
                .Rows(1).Select()
                dblRowHeight = .Selection.RowHeight
                .Cells.Select()
                .Selection.RowHeight = dblRowHeight
            End If

            'Autofit row height
            If blnAutofitRowHeight Then
                .Cells.Select()
                .Selection.EntireRow.AutoFit()
            End If

            'Set a specific fixed row height for every row
            If intSpecifyRowHeight > 0 Then
                .Cells.Select()
                .Selection.RowHeight = intSpecifyRowHeight
            End If

        End With

        'Set Header/footer, page set-up
        If blnF1Print Then
            Call SetF1Headings()
        Else
            Call SetStandardHeadings(blnPortrait, strLeftHeader, strRightHeader, intHeadingRows, intZoomPercent, blnWAB, strCentreFooterText)
        End If

        ' Clean-up runs last, after page set-up, so its selection and freeze panes are what the
        ' user sees.
        Call CleanUpReport(strSelRange, blnClearIfNoData, strFreeze)

        ' This is reached only when no step threw. Any exception above propagates instead of
        ' returning False.
        blnFormatOK = True

        'clean this thing up if it blows up...
        Try
        Catch ex As Exception
            'Handle any error
        End Try

        Return blnFormatOK

    End Function

    Public Function FormatPivotReport(ByVal blnPortrait As Boolean, ByVal strSelRange As String, ByVal blnClearIfNoData As Boolean, ByVal blnBoxReportCells As Boolean, Optional ByVal strFreeze As String = "", Optional ByVal strLeftHeader As String = "", Optional ByVal strRightHeader As String = "", Optional ByVal intHeadingRows As Integer = 0, Optional ByVal intZoomPercent As Integer = 0, Optional ByVal shtExtraBoldRows As Short = 0, Optional ByVal intWidthFromTitlesOnCol As Integer = 0, Optional ByVal blnF1Print As Boolean = False, Optional ByVal blnAlignAllTop As Boolean = False, Optional ByVal blnStandardRowHeight As Boolean = False, Optional ByVal blnAutofitRowHeight As Boolean = False, Optional ByVal blnWorkingSheet As Boolean = False, Optional ByVal intSpecifyRowHeight As Integer = 0, Optional ByVal blnLeaveFontAsIs As Boolean = False, Optional ByVal blnDontSizeCol1 As Boolean = False, Optional ByVal blnWAB As Boolean = False, Optional ByVal sglFontSize As Single = 0, Optional ByVal strCentreFooterText As String = "")

        Dim blnFormatOK As Boolean = False
        Dim intLastRow As Integer
        'Remember the bottom row now, before formatting can cause it to change beyond recognition

        With mxl
            intLastRow = .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell).Row
            'Update Excel application status bar
            .StatusBar = "Formatting Report..."
        End With

        ' A pivot report gets only the page set-up and the clean-up.
        Call SetStandardHeadings(blnPortrait, strLeftHeader, strRightHeader, intHeadingRows, intZoomPercent, blnWAB, strCentreFooterText)

        Call CleanUpReport(strSelRange, blnClearIfNoData, strFreeze)

        blnFormatOK = True

        'clean this thing up if it blows up...
        Try
        Catch ex As Exception
            'Handle any error
        End Try

        Return blnFormatOK

    End Function


    Public Sub ApplyTKFormat(ByVal intHeadingRow As Short, ByVal intStopAtCol As Short)

        Dim objColumn As clsExcelColumn
        Dim autoWidthCols As Collection

        ' Always the main sheet's columns, never the working-sheet set.
        autoWidthCols = mcolColumns

        'All format related effects are to applied here
        With mxl
            'Select All Cells
            .Cells.Select()
            'Font Name
            'Font Size
            With .Selection.Font
                ' Font is fixed before widths are measured so AutoFit sizes for this font.
                .Name = "Book Antiqua"
                .Size = 11
            End With
            'Header Wrap Height
            .Rows(intHeadingRow).RowHeight = 31.5
            'Height Alignment
            .Rows(intHeadingRow).VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            'Header Background - Color
            .Range(.Cells(intHeadingRow, 1), .Cells(intHeadingRow, intStopAtCol)).Select()
            With .Selection.Interior
                ' Fills the heading cells from column 1 to intStopAtCol only.
                .ColorIndex = 10
                .Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
                .PatternColorIndex = Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic
            End With

            'Auto Width
            For Each objColumn In autoWidthCols
                If objColumn.Index = 1 Then
                    If objColumn.MinCol1Width > 0 Then
                        .Columns.Item(objColumn.Index).ColumnWidth = objColumn.MinCol1Width
                    Else
                        ' Column 1 is fitted from mshtHeadingRow down, not from the intHeadingRow
                        ' argument.
                        .Cells(mshtHeadingRow, 1).Select()
                        .Range(.Selection, .Selection.End(Excel.XlDirection.xlDown)).Select
                        .Selection.Columns.AutoFit
                    End If
                Else
                    If objColumn.AutoWidth Then
                        .Columns.Item(objColumn.Index).AutoFit
                    Else
                        .Columns.Item(objColumn.Index).ColumnWidth = objColumn.Width
                    End If
                End If
            Next objColumn

            'Add 2 (two) to the Width of the columns
            For Each objColumn In autoWidthCols
                With .Columns.Item(objColumn.Index)
                    .ColumnWidth = .ColumnWidth + 2
                End With
            Next objColumn

            ' Leaves the selection at the top of the sheet.
            .Range("A1").Select()

        End With

    End Sub


End Class
