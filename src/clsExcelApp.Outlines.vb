Option Strict Off
Option Explicit On

Imports FenbeNix.Common
Imports FenbeNix.Common.MadpTidyUp
Imports FenbeNix.Dot_Net

Partial Public Class clsExcelApp

	''' <summary>
	''' Shades rows intStartRow to intEndRow by the outline level written in column intFormatCol.
	''' The shaded span runs from column 1 to intFormatCol + intAddCols, so 8 and 2 give columns 1
	''' to 10. Nothing changes when intStartRow exceeds intEndRow.
	''' </summary>
	Public Sub FormatOutlines(ByVal intScheme As Integer, ByVal intStartRow As Integer, ByVal intEndRow As Integer, ByVal intFormatCol As Integer, ByVal intAddCols As Integer)
		
		Dim intRow As Integer
		
		For intRow = intStartRow To intEndRow
			With mxl
				'and then apply the outline formats
				Select Case .Cells(intRow, intFormatCol).Text
					Case "1"
						'Main header group
						.ActiveSheet.Rows(intRow).OutlineLevel = 1
						' The shading is applied through the selection, so the range must be
						' selected before Interior is set.
						.Range(.Cells(intRow, 1), .Cells(intRow, intFormatCol + intAddCols)).Select()
						With Selection.Interior
							If intScheme = 1 Then
								.ColorIndex = 14
							Else
								.ColorIndex = 38
							End If
							.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
						End With
						
					Case "2"
						'sub header group
						.ActiveSheet.Rows(intRow).OutlineLevel = 2
						.Range(.Cells(intRow, 1), .Cells(intRow, intFormatCol + intAddCols)).Select()
						With Selection.Interior
							If intScheme = 2 Or intScheme = 3 Then
								.ColorIndex = 36
							Else
								.ColorIndex = 6
							End If
							.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
						End With
						
					Case "3"
						'Detail rows for each scheme
						.ActiveSheet.Rows(intRow).OutlineLevel = 3
						If intScheme = 1 Then
							'Headers=blue; highlights=pale blue; totals=gold
							.Range(.Cells(intRow, 1), .Cells(intRow, intFormatCol + intAddCols)).Select()
							With Selection.Interior
								.ColorIndex = 10
								.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
							End With
						ElseIf intScheme = 2 Then
							'Highlights are pale blue, rows are ivory, headers are grey, totals are white
							.Range(.Cells(intRow, 1), .Cells(intRow, intFormatCol + intAddCols)).Select()
							With Selection.Interior
								.ColorIndex = 37
								.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
							End With
						Else
							'Now just set each column in the highlights - want the Pay / Claim and
							'Doe to show...
							.Range(.Cells(intRow, 1), .Cells(intRow, intFormatCol + intAddCols)).Select()
							With Selection.Interior
								.ColorIndex = 37
								.Pattern = Microsoft.Office.Interop.Excel.XlPattern.xlPatternSolid
							End With
							
							'Set the bg colour to light blue to show next to the action for agent actions
							.Cells(intRow, 2).Select()
							Selection.Interior.ColorIndex = 41
							.Cells(intRow, 10).Select()
							Selection.Interior.ColorIndex = 41
						End If
					' Any other text, including a blank cell, gets level 4 and keeps its existing
					' fill.
					Case Else
						'never
						.ActiveSheet.Rows(intRow).OutlineLevel = 4
				End Select
			End With
		Next 
	End Sub

	Public WriteOnly Property PaperSize() As Object
		Set(ByVal Value As Object)
			' The value is converted to a string when assigned, and there is no getter to read it
			' back.
			mstrPaperSize = Value
		End Set
	End Property
	
End Class
