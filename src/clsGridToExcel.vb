Imports Microsoft.Office.Interop

Public Class clsGridToExcel

	'version 4.5.7.7 first # adds fixing VDP to prevent merged cells straddling Page Breaks, second # fixes error if SE DET NO LIST is empty
	'version 4.5.7.4 fixes matters relating to columns that do not need a LINE column
	'version 4.5.7.2 adds helper function
	'version 4.5.6.1 first # adds setting mstrPaperSize
	'version 4.5.4.7 first # adds function
	'version 4.5.3.3 first # no longer trims text cell contents before possibly adding a single quote prefix when adding a date into an Excel cell
	'version 4.5.0.5 first # adds parameter blnHideAdditionalColumns to FormatReport
	'version 4.3.2.5 adds AddColumn has parameter shtWide defaulted to 0 (to aid code that amends existing code that adds columns)
	'version 4.3.2.0 Add Column Width added
	'version 4.3.1.1 improves use of cxl.ShowStatusBarText
	'version 4.3.1.0 adds cxl.FormatReport parameter blnAlignAllTop
	'version 4.1.5.0 sets cxl.HeadingRow to 0 if Work Away Billing Grid (approved) print. Also, sets Col Widths to 40 if the WAB Grid print
	'version 4.0.2.8 first # adds GetColumnCount and GetRowCount functions
	'version 4.0.0.2 first # adds SetData Sub. Also changes returned string variable to mstrAppAndVersion
	'version 4.0.0.1 bug fix if date there is only one table (the data table) in dataset
	'version 3.5.4.6 adds property mstrHostAppAndVersion4 divisions to the first cell of non-Excel files
	'version 3.5.4.4 Sheetname issue fixed
	'version 3.5.4.0 first # bug fix Excel reports not opening
	'version 3.5.1.0 Bug fix to GetGridData - case sensitivity to column names
	'version 3.4.2.0 GetGridData fixed to use desired colunms rather than all columns
	'version 3.4.1.4 Adds option of Rich Text Format if text
	'version 3.4.1.1 columns hidden from both grid and Excel are skipped

	Public Function StartReport(ByVal dl As common.clsDatabaseLogon, ByVal blnUseNewWbk As Boolean) As Boolean
		' ---------------------------------------------------------------------------
		' Date: 17-10-08
		' Method: Called by all other clsGridToExcel functions. Creates xl Wbk and Wks.
		'		  Sets xl up for column and heading setup, etc
		' Params: blnUseNewWbk - False create new sheet in existing Wbk
		' Returns: False if failed
		' Amendment History:
		' 29/07/19: embedded journals removed
		' ---------------------------------------------------------------------------
		'
		Dim blnReturn As Boolean = False

		'use existing workbook but new worksheet

		If Len(mstrSheetName) > 31 Then
			' This check runs before any Excel session starts, so nothing needs closing on this
			' return.
			MessageBox.Show("Cannot use a sheet name of more than 31 characters!", mstrAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return blnReturn
		End If

		' When blnUseNewWbk is False, cxl must already exist from an earlier StartReport call.
		If blnUseNewWbk = True Then
			'call function(s) to create workbook using default template
			cxl = New clsExcelApp
		End If

		With cxl

			If blnUseNewWbk = True Then
				'start excel session and setup normal default file presentation - one sheet only
				If .StartSession(False, False) = False Then
					Return blnReturn
				End If

				.HostAppAndVersion = mstrAppAndVersion

			End If
			.ShowStatusBarText("Preparing Sheets and Fetching Data...")
			.ScreenUpdating = False

			Dim intFnReturn As Integer = .CreateWorksheet(dl, mstrSheetName, blnUseNewWbk, False, False, "", "", Nothing, False)

			' CreateWorksheet returning 1 or 2 both count as success. Any other value fails.
			Select Case intFnReturn
				Case 1
				Case 2
				Case Else
					MessageBox.Show("Failed to create Excel worksheet.", mstrAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return blnReturn
			End Select

		End With

		Return True

	End Function

	Public Function GetGridData(ByVal grdGrid As DataGridView, Optional ByVal blnSkipHiddenRows As Boolean = False, Optional ByVal blnZeroDPs As Boolean = False, Optional ByVal intColIsText As Integer = -1, Optional ByVal intForceGeneralFormat As Integer = 0, Optional ByVal blnSkipLineCol As Boolean = False, Optional ByVal blnIncFormatting As Boolean = False, Optional ByVal blnIncTag As Boolean = False) As Boolean
		' ---------------------------------------------------------------------------
		' Method: Called by all other clsGridToExcel functions.
		'         Takes the data from the passed in dataGrid, loops thru all cells 
		'         and creates a dataset with datatables and datacolumns to match 
		'         the grid.
		' Params: grdGrid (DataGridView), data to be put into excel
		' Returns: True if the data was put into mdsGridData ready for adding to xl
		' Amendment History:
		' 04/09/20: if no rows in grid then returns False
		' ---------------------------------------------------------------------------
		'
		Dim blnReturn As Boolean = False
		Dim dsGridData As New DataSet
		Dim dtGridData As New DataTable
		Dim shtRow As Integer
		Dim shtCol As Short
		Dim strColHead As String = ""
		Dim intExcelColIndex As Short = 0

		' An empty grid returns False and leaves mdsGridData as it was.
		If grdGrid.Rows.Count = 0 Then
			Return False
		End If

		dtGridData.TableName = "Data"
		'31/03/10 following IF added as some reports do not want a LINE column
		If blnSkipLineCol = False Then
			intExcelColIndex += 1
			strColHead = "Line"
			' The Line column is always Excel column 1 and is always left aligned and text.
			AddColumn(intExcelColIndex, strColHead, "L", "Text", True)
			dtGridData.Columns.Add(strColHead)
		End If

		' set up the column headers
		For shtCol = 0 To grdGrid.ColumnCount - 1
			If grdGrid.Columns(shtCol).Visible = False Then
				Continue For
			End If
			If TypeOf grdGrid.Columns(shtCol) Is DataGridViewCheckBoxColumn Then
				intExcelColIndex += 1
				If blnIncTag = True Then
					strColHead = grdGrid.Columns(shtCol).Tag & ": " & grdGrid.Columns(shtCol).HeaderText
				Else
					strColHead = grdGrid.Columns(shtCol).HeaderText
				End If
				AddColumn(intExcelColIndex, strColHead, "C", "Text", True)
			ElseIf TypeOf grdGrid.Columns(shtCol) Is DataGridViewTextBoxColumn Then
				intExcelColIndex += 1
				If blnIncTag = True Then
					strColHead = grdGrid.Columns(shtCol).Tag & ": " & grdGrid.Columns(shtCol).HeaderText
				Else
					strColHead = grdGrid.Columns(shtCol).HeaderText
				End If
				' Each column's format is taken from the first grid row only. An empty first cell
				' makes the whole column text ("@").
				If FenbeNix.Net.ssControls.GetValueFromCellAsString((grdGrid.Rows(0).Cells(shtCol))) = "" Then
					AddColumn(intExcelColIndex, strColHead, "L", "@", True)	'if cell empty then set as TEXT
				Else
					' intForceGeneralFormat defaults to 0, so grid column 0 gets General format
					' unless its first cell is empty. intColIsText defaults to -1, which matches
					' no column.
					If intForceGeneralFormat = shtCol Then
						AddColumn(intExcelColIndex, strColHead, "L", "General", True)

					Else
						' Decimal and date tests come before intColIsText, so that override has no
						' effect on a column whose first value is a decimal or a date.
						If FenbeNix.Net.ssNumbers.ssIsDecimal(grdGrid.Rows(0).Cells(shtCol).Value) Then
							If blnZeroDPs Then
								AddColumn(intExcelColIndex, strColHead, "R", "0", True)
							Else
								AddColumn(intExcelColIndex, strColHead, "R", "0.00", True)
							End If
						ElseIf IsDate(grdGrid.Rows(0).Cells(shtCol).Value) Then
							AddColumn(intExcelColIndex, strColHead, "L", "Date", True)
						ElseIf intColIsText = shtCol Then
							AddColumn(intExcelColIndex, strColHead, "L", "Text", True)
						ElseIf IsNumeric(grdGrid.Rows(0).Cells(shtCol).Value) Then
							'is integer then set R and 0dp
							If blnZeroDPs Then
								AddColumn(intExcelColIndex, strColHead, "R", "0", True)
							Else
								AddColumn(intExcelColIndex, strColHead, "R", "0.00", True)
							End If
						Else
							AddColumn(intExcelColIndex, strColHead, "L", "Text", True)
						End If
					End If
				End If
			ElseIf TypeOf grdGrid.Columns(shtCol) Is DataGridViewComboBoxColumn Then
				intExcelColIndex += 1
				If blnIncTag = True Then
					strColHead = grdGrid.Columns(shtCol).Tag & ": " & grdGrid.Columns(shtCol).HeaderText
				Else
					strColHead = grdGrid.Columns(shtCol).HeaderText
				End If
				AddColumn(intExcelColIndex, strColHead, "L", "Text", True)
			Else
				Continue For
			End If
			'following replacements added on 04/02/08, due to error in report setup due to invalid chars in Notes Field data transfer name
			strColHead = Replace(strColHead, "/", "_")
			strColHead = Replace(strColHead, "\", "_")
			strColHead = Replace(strColHead, "|", "_")
			strColHead = Replace(strColHead, "'", "")


			'07/07/09 following added
			dtGridData.Columns.Add(strColHead)
		Next shtCol

		For shtRow = 0 To grdGrid.Rows.Count - 1
			'27/10/12 following IF amended to use blnSkipHiddenRows parameter
			If blnSkipHiddenRows = True Then
				If grdGrid.Rows(shtRow).Visible = False Then
					Continue For
				End If
			End If

			Dim intValues As New ArrayList

			'31/03/10 following IF added as some reports do not want a LINE column
			If blnSkipLineCol = False Then
				intValues.Add(shtRow + 1)	 ' add the row number as the first element in the array
			End If
			For shtCol = 0 To grdGrid.ColumnCount - 1
				If grdGrid.Columns(shtCol).Visible = False Then
					Continue For
				End If
				' if it is a text or combo box, set the cell's value
				If TypeOf grdGrid.Columns(shtCol) Is DataGridViewCheckBoxColumn Then
					' Check box cells export as "Yes" or "No", never as a Boolean.
					If FenbeNix.Net.ssControls.GetValueFromCellAsBoolean((grdGrid.Rows(shtRow).Cells(shtCol))) = True Then
						intValues.Add("Yes")
					Else
						intValues.Add("No")
					End If
				ElseIf TypeOf grdGrid.Columns(shtCol) Is DataGridViewTextBoxColumn OrElse TypeOf grdGrid.Columns(shtCol) Is DataGridViewComboBoxColumn Then
					'04/08/09 following replaces as occured with Bills that NUMBER GROUPCODE rceord is empty
					intValues.Add(grdGrid.Rows(shtRow).Cells(shtCol).Value)
				End If
			Next shtCol
			dtGridData.Rows.Add(intValues.ToArray)
		Next shtRow

		dsGridData.Tables.Add(dtGridData)

		If blnIncFormatting = True Then
			Dim dtGridFormatting As New DataTable
			Dim strFont As String = ""
			Dim intBackColour As Integer

			dtGridFormatting.TableName = "Formatting"

			'set up column names for formatting grid
			For shtCol = 0 To dtGridData.Columns.Count - 1
				' The formatting table gets one column per data column, named Col0, Col1 and so
				' on, so the indexes line up.
				dtGridFormatting.Columns.Add("Col" & shtCol.ToString)
			Next shtCol

			For shtRow = 0 To grdGrid.Rows.Count - 1
				'27/10/12 following IF amended to use blnSkipHiddenRows parameter
				If blnSkipHiddenRows = True Then
					If grdGrid.Rows(shtRow).Visible = False Then
						Continue For
					End If
				End If

				Dim intValues As New ArrayList

				'31/03/10 following IF added as some reports do not want a LINE column
				If blnSkipLineCol = False Then
					intValues.Add(shtRow + 1)	 ' add the row number as the first element in the array
				End If

				strFont = ""

				' Bold is read from the row's default style only and is prefixed to every cell of
				' that row.
				If Not grdGrid.Rows(shtRow).DefaultCellStyle.Font Is Nothing Then
					If grdGrid.Rows(shtRow).DefaultCellStyle.Font.Bold Then
						strFont = "B"
					End If
				End If

				For shtCol = 0 To grdGrid.ColumnCount - 1
					If grdGrid.Columns(shtCol).Visible = False Then
						Continue For
					End If
					If Not (TypeOf grdGrid.Columns(shtCol) Is DataGridViewCheckBoxColumn OrElse TypeOf grdGrid.Columns(shtCol) Is DataGridViewTextBoxColumn OrElse TypeOf grdGrid.Columns(shtCol) Is DataGridViewComboBoxColumn) Then
						Continue For
					End If

					Dim colBackThrough As Color = grdGrid.Rows(shtRow).Cells(shtCol).Style.BackColor
					' The OLE integer form is what SetCellColourUnlocked receives in
					' GenerateReport.
					intBackColour = ColorTranslator.ToOle(colBackThrough)
					intValues.Add(strFont & "|" & intBackColour.ToString)

				Next shtCol
				dtGridFormatting.Rows.Add(intValues.ToArray)
			Next shtRow

			dsGridData.Tables.Add(dtGridFormatting)
		End If

		mdsGridData = dsGridData
		blnReturn = True

		dsGridData = Nothing
		Return blnReturn

	End Function

	Public Function SetData(ByVal dsExistingDataset As DataSet, Optional ByVal strDecimalFormat As String = "0.00") As Boolean
		'
		Dim blnReturn As Boolean = False

		' A Nothing data set returns False and sets no columns. Otherwise Tables(0) must exist.
		If dsExistingDataset IsNot Nothing Then

			'set the data
			mdsGridData = dsExistingDataset
			'set up columns
			For index1 As Integer = 0 To mdsGridData.Tables(0).Columns.Count - 1
				Dim dtedDataType As Type
				dtedDataType = mdsGridData.Tables(0).Columns(index1).DataType
				If dtedDataType Is GetType(Byte) Then
					' SetData adds no Line column, so data column index1 becomes Excel column
					' index1 + 1. Integer types get format "0", floating types get
					' strDecimalFormat, Boolean gets General, and anything else gets Text.
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", "0", True, 0)
				ElseIf dtedDataType Is GetType(Int16) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", "0", True, 0)
				ElseIf dtedDataType Is GetType(Int32) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", "0", True, 0)
				ElseIf dtedDataType Is GetType(Int64) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", "0", True, 0)
				ElseIf dtedDataType Is GetType(Decimal) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", strDecimalFormat, True, 0)
				ElseIf dtedDataType Is GetType(Double) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", strDecimalFormat, True, 0)
				ElseIf dtedDataType Is GetType(Single) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", strDecimalFormat, True, 0)
				ElseIf dtedDataType Is GetType(Date) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "R", "Date", True, 0)
				ElseIf dtedDataType Is GetType(Boolean) Then
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "L", "General", True, 0)
				Else
					'String
					AddColumn(CShort(index1 + 1), mdsGridData.Tables(0).Columns(index1).ColumnName, "L", "Text", True, 0)
				End If
			Next

			Return True

		End If

		Return blnReturn

	End Function

	Public Function GenerateReport(ByVal blnTesting As Boolean, ByVal strSuffix As String, ByVal intSaveFormat As Integer, Optional ByVal strSaveAsFile As String = "", Optional ByVal blnFromDataSet As Boolean = False, Optional ByVal blnAlignAllTop As Boolean = False, Optional ByVal blnStandardRowHeight As Boolean = False, Optional ByVal blnLeftColumnLeftAligned As Boolean = False, Optional ByVal strSecondaryTitle As String = "", Optional ByVal blnDontAddDate As Boolean = False, Optional ByVal blnAddQuoteToDates As Boolean = False, Optional ByVal blnVisible As Boolean = True, Optional ByVal blnWAB As Boolean = False, Optional ByVal blnPDF As Boolean = False, Optional ByVal sglFontSize As Single = 0, Optional ByVal blnPageBreaks As Boolean = False, Optional ByVal strCentreFooterText As String = "") As String
		' ---------------------------------------------------------------------------
		' Method: Takes our grid data and then writes the file to disk after adding
		'         columns, rows and formatting.
		' Params: 
		' blnTesting: if True, then save to the testing folder for quick dev turnaround
		' strSuffix: file extension
		' intSaveFormat: ??
		' strSaveAsFile: if not empty, the name to save the file as
		' blnFromDataSet: uses dataset, not grid?
		' blnAlignAllTop:  ?
		' blnStandardRowHeight: ?
		' blnLeftColumnLeftAligned: ?
		' strSecondaryTitle: used when writing the title/file name - if present 
		'         file names, headings etc have this text in them
		' blnDontAddDate: when saving the file, the sqvds name does not have the date
		'         on the end - used by closing balances
		' Returns: the name of the file saved to
		' Amendment History:
		' 08/03/07 blnWAB added (work away billing print)
		' 07/05/07 there was an error in the column width code in which the selected width wasrelooked up by shtcount +1 - so grid data set did not contain the correct column width values when a multiple page report
		' 30/05/17 Following changed from a global ws to a workbook
		' 16/06/17 All Exit Function replaced with Return ""
		' 22/08/17: strCentreFooterText and blnAddQuoteToDates added
		' 20/07/19: embedded journals removed
		' ---------------------------------------------------------------------------
		'
		Dim intSelectCounter As Integer
		Dim shtCounter As Short
		Dim intCurrExcelRow As Integer = 0
		Dim drCurrRow As DataRow
		Dim strCellData As String = ""
		Dim strTest As String = FenbeNix.Net.ssStrings.ssUserCancelledString

		'08/03/07
		Dim strTestPAGEBREAK As String = FenbeNix.Net.ssStrings.ssUserCancelledString
		'end 08/03/07
		Dim strReturn As String = ""

		'if mstrSavePath is blank then user has not used Maint Search function
		If mstrSavePath = "" Then
			' An empty save path falls back to My Documents.
			mstrSavePath = FenbeNix.Net.ssOpSysServices.ssFolderMyDocuments(False)
		End If

		'22/01/18
		Dim intColourCode, intColourNumber As Integer		'09/09/09 added

		Dim strFileToSaveAs As String

		With cxl
			'11/06/07 WAB TRAXDB 595
			'looks like csv to Standard Bill that when/if we move it into excel we want xls - amended
			If strSuffix = "TBA" Then
				' Excel versions below 12 get .xls with save format 0. Later versions get .xlsx
				' with 51.
				If .ExcelVersion < 12 Then
					strSuffix = ".xls"
					intSaveFormat = 0
				Else
					strSuffix = ".xlsx"
					intSaveFormat = 51
				End If
			End If

			'08/06/18 following alters strFileToSaveAs
			If strSaveAsFile <> "" Then
				' Only the last three characters are replaced by strSuffix, which the block above
				' has already resolved from "TBA".
				If Right$(strSaveAsFile, 3).ToUpper = "TBA" Then
					strFileToSaveAs = Left$(strSaveAsFile, Len(strSaveAsFile) - 3) & strSuffix
				Else
					strFileToSaveAs = strSaveAsFile
				End If
			Else

				If blnTesting = True Then
					' The testing folder is used only when the save path is still the My Documents
					' default, not when the caller set one.
					If mstrSavePath = FenbeNix.Net.ssOpSysServices.ssFolderMyDocuments(False) Then
						mstrSavePath = FenbeNix.Common.clsFenbeNixCommonGlobals.gstrOutputFolderPrints
					End If
					If FenbeNix.Net.ssFileServices.ssFolderExists(mstrSavePath) = False Then
						FenbeNix.Net.ssFileServices.ssAddFolder(mstrSavePath)
					End If
				End If

				' In test mode the date is always added and blnDontAddDate is ignored.
				If FenbeNix.Net.ssTesting.AllowTestMode() = True Then
					'RID may have a secondary title in square brackets on end of file title

					If Not strSecondaryTitle = "" Then
						strFileToSaveAs = mstrSavePath & "\" & mstrFileName & " " & strSecondaryTitle & " " & Format(Date.Now, "yyyy-MM-dd") & ".xlsx"
					Else
						strFileToSaveAs = mstrSavePath & "\" & mstrFileName & " " & Format(Date.Now, "yyyy-MM-dd") & ".xlsx"
					End If
				Else
					'if not in test mode then add todays date to file name
					If blnDontAddDate = True Then
						strFileToSaveAs = mstrSavePath & "\" & mstrFileName & ".xlsx"
					Else
						strFileToSaveAs = mstrSavePath & "\" & mstrFileName & " " & Format(Date.Now, "yyyy-MM-dd") & ".xlsx"
					End If
				End If

				'use a free file name if the file is already in the folder
				strFileToSaveAs = FenbeNix.Net.ssFileServices.ssAddFreeSuffix(strFileToSaveAs, True, False, False)

			End If
			' Replace collapses the doubled separator left when mstrSavePath already ends in "\",
			' but it also collapses a UNC prefix. For example, "\\srv\share\\a.xlsx" becomes
			' "\srv\share\a.xlsx", and the leading "\" is then put back.
			Dim blnIsUNC As Boolean = (Left(strFileToSaveAs, 2) = "\\")
			strFileToSaveAs = strFileToSaveAs.Replace("\\", "\")
			If blnIsUNC = True Then
				strFileToSaveAs = "\" & strFileToSaveAs
			End If
			'end of 08/06/18
			.Visible = blnVisible
			If blnWAB Then
				' The WAB heading goes on row 1. Other reports keep rows 1 to 4 for the title
				' lines written below.
				.HeadingRow = 1
			Else
				'14/01/08 used to start writing data at row 1 (now started on row 5)
				.HeadingRow = 5
				'heading text etc
				.WriteText(1, 1, mstrHostAppAndVersion4, False, -1, False, "", False, False, "", False)

				If blnFromDataSet = True Then
					strTest = "Data Set Print"
				Else
					strTest = "Screen Grid Print"
				End If
				'RID secondary title added
				If Not strSecondaryTitle = "" Then
					strTest = strTest & " : " & strSecondaryTitle
				End If
				.WriteText(2, 1, strTest, False, -1, False, "", False, False, "", False)
				.WriteText(3, 1, mstrFileName, False, -1, False, "", False, False, "", False)
				.WriteText(4, 1, "Report Date: " & Format(Date.Today, "dd/MM/yyyy"), False, -1, False, "", False, False, "", False)
			End If
			.ShowStatusBarText("Preparing Columns...")
			.ShowStatusBarText("Writing Data to Excel...")
			'17/03/09 changed set up columns to write some data
			If .SetUpColumns(False, False, False) = True Then

				' Data rows start on the row after the heading.
				intCurrExcelRow = .HeadingRow
				'for each row in the data
				For intSelectCounter = 0 To mdsGridData.Tables(0).Rows.Count - 1
					drCurrRow = mdsGridData.Tables(0).Rows(intSelectCounter)

					'move to the next excel row
					intCurrExcelRow += 1
					'go through each column in the data
					For shtCounter = 1 To .AddedColumnCount
						Dim blnUseQuote As Boolean = False
						If blnAddQuoteToDates Then
							' Data table column shtCounter - 1 must match Excel column shtCounter,
							' so AddedColumnCount must equal the data table's column count.
							If mdsGridData.Tables(0).Columns(shtCounter - 1).ColumnName.ToLower.Contains("date") Then
								blnUseQuote = True
							End If
						End If
						If blnUseQuote Then
							' use this as the excel cell content
							If drCurrRow.IsNull(shtCounter - 1) = False Then
								'21/09/16 added "'" & 
								.WriteText(intCurrExcelRow, shtCounter, "'" & FenbeNix.Net.ssStrings.ssReplaceChr13(drCurrRow(shtCounter - 1)), False, -1, False, "", False, False, "", True)
							End If

						Else
							' use this as the excel cell content
							If drCurrRow.IsNull(shtCounter - 1) = False Then
								.WriteText(intCurrExcelRow, shtCounter, FenbeNix.Net.ssStrings.ssReplaceChr13(drCurrRow(shtCounter - 1)), False, -1, False, "", False, False, "", True)
							End If
						End If
						' A data column named Emphasised, in any case, holding "True" colours its
						' whole row yellow. The column itself is hidden further down.
						If UCase(mdsGridData.Tables(0).Columns(shtCounter - 1).ColumnName) = "EMPHASISED" Then
							If drCurrRow(shtCounter - 1).ToString = "True" Then
								.SetRangeColour(intCurrExcelRow, intCurrExcelRow, 1, .AddedColumnCount, False, clsExcelColours.xlColourYellow)
							End If
						End If
					Next
				Next


				'if given a dataset with a second table that duplicates the data table then format the excel cells accordingly
				Try
					'09/09/09 sets format, lines but also background colour
					intCurrExcelRow = .HeadingRow
					' Tables(1) row n formats the same Excel row as Tables(0) row n, because both
					' counters start from HeadingRow. The two tables must hold the same rows in
					' the same order.
					For intSelectCounter = 0 To mdsGridData.Tables(1).Rows.Count - 1
						drCurrRow = mdsGridData.Tables(1).Rows(intSelectCounter)
						'move to the next excel row
						intCurrExcelRow += 1
						'go through dataset col1 and apply formatting to row
						Dim strFmtStr As String = FenbeNix.Net.ssStrings.ssLeftOfChar(drCurrRow(0), "|") & FenbeNix.Net.ssStrings.ssLeftOfChar(drCurrRow(drCurrRow.Table.Columns.Count - 1), "|")
						If strFmtStr.Contains("B") Then .SetRowBold(intCurrExcelRow)

						For shtCounter = 1 To .AddedColumnCount
							Dim strNumber As String

							.WrapCellLeft(intCurrExcelRow, shtCounter)
							'following line included for font colour change for Invoices
							strNumber = FenbeNix.Net.ssStrings.ssRightOfChar(drCurrRow(shtCounter - 1), "|")
							If IsNumeric(strNumber) Then
								intColourNumber = Convert.ToInt32(strNumber)
								' Zero and negative colour numbers are not applied, so those cells
								' keep their existing colour.
								If intColourNumber > 0 Then
									.SetCellColourUnlocked(intCurrExcelRow, shtCounter, intColourNumber)
								End If
								If blnWAB Then
									If blnPageBreaks Then
										If intColourNumber = 9498256 Then
											If shtCounter = 1 Then
												'if this page date is different from last page date then save this value and add a page break
												strTest = .GetText(intCurrExcelRow, 1)
												' In a WAB print HeadingRow is 1, so row 2 is the
												' first data row. It only seeds the last value and
												' never gets a page break.
												If intCurrExcelRow = 2 Then
													'add this code as if the previous column contained a value to the right of one of the columns added on the debits and credits
													'sections then this would get added again as the first column is now empty.
													strTestPAGEBREAK = strTest
												Else
													' A break is added only when the column 1 text
													' differs from the last remembered text and is not
													' empty. Empty cells neither break nor change the
													' remembered value.
													If Not strTestPAGEBREAK = strTest Then
														If Not strTest = "" Then
															.AddPageBreak(intCurrExcelRow)
															strTestPAGEBREAK = strTest
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If

						Next
						'14/01/08 fixes non-expandable row heights
						.AutoFitRowHeight(intCurrExcelRow)
						For shtCounter = 1 To .AddedColumnCount
							' Every column is set to width 40, and this is repeated for each
							' formatted row.
							.SetColumnWidth(shtCounter, 40)
						Next shtCounter
					Next
				Catch ex As Exception

				End Try
			End If

			If blnWAB Then
				.FormatReport(False, "A1", True, (.AddedColumnCount > 1), "", "", "", 1, 0, 0, 0, False, blnAlignAllTop, blnStandardRowHeight, True, False, 0, True, False, blnWAB, sglFontSize, strCentreFooterText)    '22/11/23 added sglFontSize parameter as now explicity used for WAB
			Else
				.FormatReport(False, "A1", True, (.AddedColumnCount > 1), "", "", "", 0, 0, 0, 0, False, blnAlignAllTop, blnStandardRowHeight, False, False, 0, False, False, If(sglFontSize = 0, False, True), 0, "")                '21/07/23 added sglFontSize parameter
			End If


			If blnLeftColumnLeftAligned Then
				.AlignFirstColumnLeft()
			End If
			'any Column names called "Emphasised" are hidden from view

			For shtCounter = 1 To .AddedColumnCount
				strTest = UCase(.GetText(.HeadingRow, shtCounter))
				If strTest = "EMPHASISED" Then
					.HideColumn(shtCounter)
				End If

			Next

			.SaveReport(strFileToSaveAs, 0, True)

			strReturn = strFileToSaveAs

			If blnWAB Then
				.PaperSize = mstrPaperSize
				' The small font size is 20 unless the paper size is exactly "A4", which uses 14.
				Dim sglSmallFontSize As Integer = 20  '10.7.25.1 change = 14
				If mstrPaperSize = "A4" Then sglSmallFontSize = 14   '10.7.25.1 was if you do not want the first part of the enbedded journal to be seperated from the 2nd part, use 14
				'For Each row, with blue colour (meaning left column is zero)
				For intWABrow As Integer = .HeadingRow To intCurrExcelRow
					strCellData = .GetCellColourUnlocked(intWABrow, 1)
					If IsNumeric(strCellData) Then
						intColourCode = Convert.ToInt32(strCellData)
						If intColourCode = 9498256 Then
							'reduce font size to the small font size
							.ActiveSheet.rows(intWABrow).font.size = sglSmallFontSize
							.AutoFitRowHeight(intWABrow)
							'also reduce font size of row beneath due to row insertion that replaces the 'continued' message
							.ActiveSheet.rows(intWABrow + 1).font.size = sglSmallFontSize
							.AutoFitRowHeight(intWABrow + 1)
						End If
					End If
					'here reduce font for detail lines that start with "Monday"
					If Left$(.GetText(intWABrow, 1), 6) = "Monday" Then
						.ActiveSheet.rows(intWABrow).font.size = sglSmallFontSize
						.AutoFitRowHeight(intWABrow)
					End If
				Next

				If blnPDF Then
					' The PDF name is the saved file name with its extension swapped for ".pdf".
					Dim strPDF As String = System.IO.Path.ChangeExtension(strFileToSaveAs, ".pdf")
					' An existing PDF is deleted first. If it cannot be deleted, a free suffixed
					' name is used instead, and the export goes to that name.
					If FenbeNix.Net.ssFileServices.ssFileExists(strPDF) Then
						Try
							FenbeNix.Net.ssFileServices.ssDeleteFile(strPDF)
						Catch ex As Exception
							strPDF = FenbeNix.Net.ssFileServices.ssAddFreeSuffix(strPDF, False, False, False)
						End Try
					End If
					'03/06/19
					.ActiveWorkbook.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF, strPDF)
					' The PDF path closes without saving, so the smaller fonts set below appear
					' only in the PDF. The .xlsx keeps what SaveReport wrote before them.
					.ActiveWorkbook.Close(False)
					strReturn = strPDF
				Else
					' Without a PDF, closing with True saves the font changes made after
					' SaveReport into the workbook.
					.ActiveWorkbook.Close(True)
				End If
			Else
				' A visible non-WAB workbook is left open for the user. A hidden one is closed and
				' saved.
				If Not blnVisible Then
					.ActiveWorkbook.Close(True)
				End If
			End If

		End With	'end cxl

		Return strReturn

	End Function

	Public Sub AddColumn(ByVal shtIndex As Short, ByVal strHeadText As String, ByVal strHorAlign As String, ByVal strNumFormat As String, ByVal blnAutoWide As Boolean, Optional ByVal shtWide As Short = 0)
		'add info from ws to a excelcolumn object
		Dim cxcColumn As New clsExcelColumn

		cxcColumn.Index = shtIndex
		cxcColumn.HeadingText = strHeadText
		' Column 1 is always left aligned, whatever strHorAlign says.
		If shtIndex = 1 Then
			cxcColumn.HorizontalAlignment = "L"
		Else
			cxcColumn.HorizontalAlignment = strHorAlign
		End If
		cxcColumn.NumberFormat = strNumFormat
		cxcColumn.AutoWidth = blnAutoWide
		cxcColumn.Width = shtWide
		' add column object to xl app which builds up collection
		cxl.AddColumn(cxcColumn, False, False)
	End Sub

	Public Property SavePath() As String
		Get
			Return mstrSavePath
		End Get
		Set(ByVal Value As String)
			mstrSavePath = Value
		End Set
	End Property

	Public Property FileName() As String
		Get
			Return mstrFileName
		End Get
		Set(ByVal Value As String)
			mstrFileName = Value
		End Set
	End Property

	Public Property SheetName() As String
		Get
			Return mstrSheetName
		End Get
		Set(ByVal Value As String)
			mstrSheetName = Value
		End Set
	End Property

	Public Property AppAndVersion() As String
		Get
			Return mstrAppAndVersion
		End Get
		Set(ByVal Value As String)
			mstrAppAndVersion = Value
		End Set
	End Property

	Public Property HostAppAndVersion4() As String
		Get
			Return mstrHostAppAndVersion4
		End Get
		Set(ByVal Value As String)
			mstrHostAppAndVersion4 = Value
		End Set
	End Property

	Public WriteOnly Property PaperSize() As Object
		Set(ByVal value As Object)
			' Only the value "A4" changes behaviour, in the WAB font sizing.
			mstrPaperSize = value
		End Set
	End Property

#Region "global variables defined at the module level"

	Private mstrSavePath As String
	Private mstrFileName As String
	Private mstrSheetName As String	'the sheetnames cant exceed 31 chars in length
	Private mstrAppAndVersion As String	'hold the application name and the version number of our app
	Private mstrHostAppAndVersion4 As String		'11/10/10 changed variable name from departments to hostdepartments, changed form pxcdatabase.pxcdsgaugamenus to frmaugmenus
	Private mstrPaperSize As String	'16/06/23 version 10.7.25.1 to aid external reports
	Private cxl As clsExcelApp

	' global dataset var that holds our data to be stored to disk
	Private mdsGridData As DataSet

#End Region

End Class
