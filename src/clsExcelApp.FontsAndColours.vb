' Formats the Excel sheet driven through mxl: fonts, print page setup, status bar and screen
' updating, and fill colour, font colour and number formats for cells, ranges and rows. Most
' methods select the target cells on the active sheet and then set a property on Selection, so
' each call leaves that selection in place. Methods that take blnLocked call UnLockWorksheet
' before the change and LockWorksheet after it. CleanUpReport is the closing step: it reads the
' mblnNoRecs flag, sets the final selection, resets the status bar and turns screen updating back
' on. Option Strict Off allows the late-bound Object calls used throughout.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Partial Public Class clsExcelApp


  ''' <summary>
  ''' The size is worked out in two stages. The code's base size is applied unless blnLeaveSizeAsIs
  ''' is true, and then any positive sglFontSize overrides it. For example, code "A" with size 11
  ''' sets 8 and then 11. Codes H (Tahoma 9), V (Verdana 9) and C (Calibri 10) are handled as well.
  ''' Any other code changes nothing, although all cells are still selected.
  ''' </summary>
  Public Sub SetStandardFont(ByVal strFontCode As String, Optional ByVal blnLeaveSizeAsIs As Boolean = False,
                             Optional ByVal sglFontSize As Single = 0)
    '------------------------------------------------------------------------------------------------
    'Provides a Set of Standard Font/Pitch combinations
    '------------------------------------------------------------------------------------------------
    'Font Codes:
    '   M - MS Sans Serif 8.5
    '   A - Arial 8
    '   T - Times 9
    '------------------------------------------------------------------------------------------------
    Dim xlFont As Object

    With mxl
      ' Selecting every cell makes the font apply to the whole active sheet, and the whole sheet
      ' stays selected afterwards.
      .Cells.Select()
      xlFont = .Selection.Font
      Select Case strFontCode
        Case "M"
          xlFont.Name = "MS Sans Serif"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 8.5
          End If
          If sglFontSize > 0 Then
            ' For MS Sans Serif, 8 becomes 8.5 and 13 becomes 13.5. Any other positive size is
            ' used as given.
            Select Case sglFontSize
              Case 8
                xlFont.Size = 8.5
              Case 13
                xlFont.Size = 13.5
              Case Else
                xlFont.Size = sglFontSize
            End Select
          End If

        Case "A"
          xlFont.Name = "Arial"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 8
          End If
          If sglFontSize > 0 Then xlFont.Size = sglFontSize

        Case "T"
          xlFont.Name = "Times New Roman"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 9
          End If
          If sglFontSize > 0 Then xlFont.Size = sglFontSize

        Case "H"
          xlFont.Name = "Tahoma"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 9
          End If
          If sglFontSize > 0 Then xlFont.Size = sglFontSize

        Case "V"
          xlFont.Name = "Verdana"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 9
          End If
          If sglFontSize > 0 Then xlFont.Size = sglFontSize

        Case "C"
          xlFont.Name = "Calibri"
          If blnLeaveSizeAsIs = False Then
            xlFont.Size = 10
          End If
          If sglFontSize > 0 Then xlFont.Size = sglFontSize

      End Select
      ' Drops the reference to the Font object once the changes are made.
      xlFont = Nothing
    End With
  End Sub

  ''' <summary>
  ''' Prepares the active sheet for printing: title rows, headers, footers, orientation, fixed
  ''' margins, fit-to-width scaling and optional paper size. Blank header arguments fall back to
  ''' defaults instead of leaving the header empty.
  ''' </summary>
  Public Sub SetStandardHeadings(ByVal blnPortrait As Boolean, ByVal strLeftHeader As String,
                                 ByVal strRightHeader As String, ByVal intHeadingRows As Integer,
                                 ByVal intZoomPercent As Integer, Optional ByVal blnWAB As Boolean = False,
                                 Optional ByVal strCentreFooterText As String = "")
    '------------------------------------------------------------------------------------------------
    'Sets up Standard Headings/Footer for Reports
    '------------------------------------------------------------------------------------------------
    Dim xlPageSetup As Object

    With mxl

      ' A zoom of zero or less leaves the window zoom unchanged.
      If intZoomPercent > 0 Then
        .ActiveWindow.Zoom = intZoomPercent
      End If

      xlPageSetup = mxl.ActiveSheet.PageSetup
      ' A value of 3 gives "$1:$3", so rows 1 to 3 repeat at the top of every printed page. Zero
      ' clears any repeat rows.
      If intHeadingRows = 0 Then
        xlPageSetup.PrintTitleRows = ""
      Else
        xlPageSetup.PrintTitleRows = "$1:$" & intHeadingRows
      End If
      xlPageSetup.PrintTitleColumns = ""
      xlPageSetup.PrintArea = ""

      'Left Header
      If strLeftHeader <> "" Then
        xlPageSetup.LeftHeader = strLeftHeader
      Else
        xlPageSetup.LeftHeader = HostAppAndVersion
      End If

      'Centre Header
      If mstrCompanyName <> "" Then
        xlPageSetup.CenterHeader = mstrCompanyName
      Else
        xlPageSetup.CenterHeader = ""
      End If

      'Right Header
      If strRightHeader <> "" Then
        xlPageSetup.RightHeader = strRightHeader
      Else
        ' "&A" is Excel's header code for the sheet tab name.
        xlPageSetup.RightHeader = "&A"
      End If

      'Footers
      If blnWAB Then
        xlPageSetup.LeftFooter = "Report Date: " & Format(DateTime.Now(), "dd/MM/yyyy HH:mm")
        xlPageSetup.CenterFooter = strCentreFooterText
      Else
        xlPageSetup.LeftFooter = "Report Date: &D"
      End If

      'Right Footers - Page no NOT on Labels ------------------------------------------------------------------
      If Len(xlPageSetup.LeftFooter & xlPageSetup.CenterFooter) <= 240 Then
        xlPageSetup.RightFooter = "Page &P of &N"
      End If

      'Orientation
      If blnPortrait Then
        xlPageSetup.Orientation = Excel.XlPageOrientation.xlPortrait
      Else
        xlPageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
      End If

      'margines
      xlPageSetup.LeftMargin = xlPageSetup.Application.InchesToPoints(0.75)
      xlPageSetup.RightMargin = xlPageSetup.Application.InchesToPoints(0.75)
      xlPageSetup.TopMargin = xlPageSetup.Application.InchesToPoints(0.6)
      xlPageSetup.BottomMargin = xlPageSetup.Application.InchesToPoints(0.6)
      xlPageSetup.HeaderMargin = xlPageSetup.Application.InchesToPoints(0.4)
      xlPageSetup.FooterMargin = xlPageSetup.Application.InchesToPoints(0.4)

      ' Zoom
      xlPageSetup.Zoom = False
      xlPageSetup.FitToPagesWide = 1
      xlPageSetup.FitToPagesTall = False

      'Paper Size
      If mstrPaperSize <> "" Then
        Select Case mstrPaperSize
          Case "A3"
            xlPageSetup.PaperSize = Excel.XlPaperSize.xlPaperA3
          Case "A4"
            xlPageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
          Case Else
            'nothing
        End Select
      End If

      xlPageSetup = Nothing

    End With

  End Sub


  ''' <summary>
  ''' Final step of a report. When mblnNoRecs is set, it either wipes the sheet or adds a no-data
  ''' message. Otherwise it freezes panes at strFreeze. In every case it selects strSelRange, so
  ''' that argument must be a valid range address.
  ''' </summary>
  Public Sub CleanUpReport(ByVal strSelRange As String, ByVal blnClearIfNoData As Boolean, ByVal strFreeze As String)
    '------------------------------------------------------------------------------------------------
    'Formats End of spreadsheet and selects a Range of Cells
    '------------------------------------------------------------------------------------------------
    Dim lngLastRow As Long

    With mxl
      If mblnNoRecs Then
        ' Clear removes both contents and formatting from every cell on the sheet.
        If blnClearIfNoData Then
          .Cells.Select()
          .Selection.Clear()
        Else
          'NEW 14/10/2010: Amendments to allow non-normal sheets to be used as report sheets-------------------
          Me.UnLockWorksheet()
          ' The message goes two rows below the row returned by GetFinalRow(False). For example, a
          ' value of 10 puts the text in A12.
          lngLastRow = GetFinalRow(False)
          .Cells(lngLastRow + 2, 1) = "There is no data for this report."
        End If
      Else
        If strFreeze <> "" Then
          ' FreezePanes freezes the rows above and the columns left of the selected cell, so the
          ' cell must be selected first. Selecting "A3" freezes rows 1 and 2.
          .Range(strFreeze).Select()
          .ActiveWindow.FreezePanes = True
        End If
      End If

      .Range(strSelRange).Select()

      ' Resets the text set through ShowTextInStatusBar and restores screen updating, which may
      ' have been turned off through ShowScreenUpdating.
      .Application.StatusBar = "Ready"
      .Application.ScreenUpdating = True
    End With

  End Sub
  Public Sub ShowTextInStatusBar(ByVal strtext As String)

    With mxl
      ' The text stays until it is replaced, for example by the "Ready" that CleanUpReport writes.
      .Application.StatusBar = strtext
    End With

  End Sub

  Public Sub ShowScreenUpdating(ByVal blnTrue As Boolean)

    With mxl
      ' Passing False stops Excel redrawing during the many select-then-set calls in this class.
      ' CleanUpReport sets it back to True.
      .Application.ScreenUpdating = blnTrue
    End With

  End Sub

  Public Sub ZoomSheet(ByVal intZoomPercent As Int16)


    With mxl
      .ActiveWindow.Zoom = intZoomPercent
    End With

  End Sub

  ''' <summary>
  ''' Changes the workbook's Normal style, then applies that style to all cells. Applying a style
  ''' also replaces the cells' other style-controlled formatting, such as number format and fill,
  ''' with Normal's. Cell A1 is selected at the end, so the whole sheet is not left selected.
  ''' </summary>
  Public Sub SetFontInNormalStyle(ByVal strFont As String, ByVal intSize As Int16)
    '------------------------------------------------------------------------------------------------
    'Sets Font in Normal Style
    '------------------------------------------------------------------------------------------------
    Dim xlFont As Excel.Font

    With mxl
      xlFont = .ActiveWorkbook.Styles("Normal").Font
      xlFont.Name = strFont
      xlFont.Size = intSize
      xlFont = Nothing

      .Cells.Select()
      .Selection.Style = "Normal"
      .Cells(1, 1).select
    End With

  End Sub

  Public Sub SetFontSizeOverall(ByVal blnLocked As Boolean, ByVal sglFontSize As Single)
    '------------------------------------------------------------------------------------------------
    'Sets the font size for the whole worksheet
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Cells.Select()
      ' Changes only the size, so each cell keeps its existing font name.
      .Selection.font.size = sglFontSize
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub SetFontSize(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean, ByVal sglFontSize As Single)
    '------------------------------------------------------------------------------------------------
    'Sets the font size for a cell
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Cells(intRow, shtCol).Select()
      .Selection.font.size = sglFontSize
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  ''' <summary>
  ''' ColorIndex is an index into the workbook's colour palette, not an RGB value.
  ''' </summary>
  Public Sub SetCellColour(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean, ByVal intColorIndex As Integer)
    '------------------------------------------------------------------------------------------------
    'Sets the Cell colour
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Cells(intRow, shtCol).Select()
      .Selection.interior.colorindex = intColorIndex
      If blnLocked Then LockWorksheet()
    End With

  End Sub


  ''' <summary>
  ''' Color takes a number with red in the low byte, so pure red is 255 and pure blue is 16711680
  ''' (&amp;HFF0000). This method never unlocks the sheet, so on a protected sheet the change
  ''' depends on that sheet's protection settings.
  ''' </summary>
  Public Sub SetCellColourUnlocked(ByVal intRow As Integer, ByVal shtCol As Short, ByVal intColor As Integer)
    '------------------------------------------------------------------------------------------------
    'Change Colour to BGR of Cell(N) - Used for Excel Spreadsheet Upload Control
    '------------------------------------------------------------------------------------------------
    With mxl
      .Cells(intRow, shtCol).Select()
      .Selection.interior.color = intColor
    End With

  End Sub

  Public Sub SetRangeColour(ByVal intFromRow As Integer, ByVal intToRow As Integer, ByVal shtFromCol As Int16,
                            ByVal shtToCol As Int16, ByVal blnLocked As Boolean, ByVal intColorIndex As Integer)
    '------------------------------------------------------------------------------------------------
    'Sets the Cell colour for a range of Cells
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Range(.Cells(intFromRow, shtFromCol), .Cells(intToRow, shtToCol)).Select()
      .Selection.interior.colorindex = intColorIndex
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub SetRowColour(ByVal intRow As Integer, ByVal blnLocked As Boolean, ByVal intColorIndex As Integer)
    '------------------------------------------------------------------------------------------------
    'Sets the Cell colour for a Row
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Rows(intRow).Select()
      .Selection.interior.colorindex = intColorIndex
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub SetRowFontColour(ByVal intRow As Integer, ByVal blnLocked As Boolean, ByVal intColorIndex As Integer)
    '------------------------------------------------------------------------------------------------
    'Sets the Font colour for a Row
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Rows(intRow).Select()
      .Selection.font.colorindex = intColorIndex
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  ''' <summary>
  ''' Selects the cell as a side effect. A cell with no fill returns the xlNone value, -4142, not a
  ''' palette index.
  ''' </summary>
  Public Function GetCellColour(ByVal intRow As Integer, ByVal shtCol As Short) As Integer
    '------------------------------------------------------------------------------------------------
    'Returns the Cell colour
    '------------------------------------------------------------------------------------------------
    With mxl
      .Cells(intRow, shtCol).Select()
      Return Convert.ToInt32(.Selection.interior.colorindex)
    End With

  End Function


  ''' <summary>
  ''' Returns the BGR value that SetCellColourUnlocked writes. A cell with no fill reports white,
  ''' 16777215.
  ''' </summary>
  Public Function GetCellColourUnlocked(ByVal intRow As Integer, ByVal shtCol As Short) As Integer
    '------------------------------------------------------------------------------------------------
    'Returns Colour as BGR of Cell(N) - Used for Excel Spreadsheet Upload Control
    '------------------------------------------------------------------------------------------------
    With mxl
      .Cells(intRow, shtCol).Select()
      Return CInt(.Selection.interior.color)
    End With

  End Function

  Public Sub ClearCellColour(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean)
    '------------------------------------------------------------------------------------------------
    'Clears the Cell colour
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Cells(intRow, shtCol).Select()
      ' Setting xlNone removes the fill entirely, which is not the same as painting the cell
      ' white.
      .Selection.interior.colorindex = Excel.Constants.xlNone
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub ClearRangeColour(ByVal intFromRow As Integer, ByVal intToRow As Integer, ByVal shtFromCol As Int16,
                              ByVal shtToCol As Int16, ByVal blnLocked As Boolean, ByVal intColorIndex As Integer)
    '------------------------------------------------------------------------------------------------
    'Clears the Cell colour for a range of Cells
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      ' The rectangle runs from (intFromRow, shtFromCol) to (intToRow, shtToCol).
      .Range(.Cells(intFromRow, shtFromCol), .Cells(intToRow, shtToCol)).Select()
      .Selection.interior.colorindex = Excel.Constants.xlNone
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub ClearRowColour(ByVal intRow As Integer, ByVal blnLocked As Boolean)
    '------------------------------------------------------------------------------------------------
    'Clears the Row colour
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Rows(intRow).Select()
      .Selection.interior.colorindex = Excel.Constants.xlNone
      If blnLocked Then LockWorksheet()
    End With

  End Sub

  Public Sub FormatCells(ByVal intRow As Integer, ByVal shtCol As Short, ByVal blnLocked As Boolean, ByVal strFormatCode As String)
    '------------------------------------------------------------------------------------------------
    ' Change Formatting of Cell(N)
    '------------------------------------------------------------------------------------------------
    With mxl
      If blnLocked Then UnLockWorksheet()
      .Cells(intRow, shtCol).Select()
      ' The string is an Excel number format code. For example, "0.00" displays 3.14159 as 3.14
      ' without changing the stored value.
      .Selection.numberformat = strFormatCode
      If blnLocked Then LockWorksheet()
    End With

  End Sub


  ''' <summary>
  ''' Works on the passed range directly, with no selection and no unlock step, so the range must
  ''' already be editable and the current selection is unchanged.
  ''' </summary>
  Public Sub FormatRange(ByVal rCells As Excel.Range, ByVal strFormatCode As String)
    '------------------------------------------------------------------------------------------------
    ' Change Formatting of a Range of Cells
    '------------------------------------------------------------------------------------------------
    With rCells
      .NumberFormat = strFormatCode
    End With

  End Sub


  End Class
