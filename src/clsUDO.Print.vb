' Fills a user-defined output template with a document's data and then previews, saves or prints
' the result. uf_Print first checks that the template exists and reads the print type row and its
' format settings from the database. It then fetches the document dataset and fills tags either in
' an Excel workbook driven through automation or in a text/RTF template held in memory as a
' string. If requested, the result is exported to PDF through Excel or Word. Shared state lives in
' class fields (mst_print, mdl, iu_format, ids_Document, mxl, wd), and uf_Print sets these before
' the replace helpers that read them run. CloseExcelAfterFailure tears down the Excel session on
' the Excel error paths.
Imports System.Data.SqlClient
Imports FenbeNix
Imports Microsoft.Office.Interop

Partial Public Class clsUDO

#Region "Printing Methods"

	''' <summary>
	''' Returns -1 after showing a message on almost every failure, 0 when as_method is not exactly
	''' "PREVIEW", "SAVE" or "PRINT" (case-sensitive), and 1 or a shell/background result otherwise.
	''' A blank as_savedname makes the method generate a temporary file name whose extension comes
	''' from the format settings.
	''' </summary>
	Public Function uf_Print(ByVal dl As Common.clsDatabaseLogon, ByVal as_method As String, ByVal as_templatename As String, ByVal as_savedname As String, ByVal blnAsPDF As Boolean, ByVal ast_print As Common.clsPrintShared.stPrint _
							 , ByVal ab_mandatory As Boolean, Optional ByVal intCopies As Integer = 1, Optional ByVal blnUseWordToPrint As Boolean = False, Optional ByVal strPrinterName As String = "", Optional ByRef strWordError As String = "", Optional ByRef strPDFError As String = "", Optional ByRef strPDFMessage As String = "" _
							 , Optional ByVal strSeafoodCurrency As String = "", Optional ByVal blnEvvatixPrint As Boolean = False, Optional ByVal blnNotFromPX As Boolean = False, Optional ByVal cPXWF As Common.clsPXWorkflowSettings = Nothing, Optional ByVal cPXSS As Common.clsPXSystemSettings = Nothing) As Integer

		' Purpose : 
		'	Print invoice in tabular form
		'	if document type of 'OV' or 'SO', shows container details if possible

		Dim ll_handle As Long
		Dim li_rc As Integer
		Dim li_BackGroundPrint As Integer
		Dim ls_savedname As String
		Dim ls_price_format As String
		Dim ls_qty_format As String
		Dim ls_type As String
		Dim ls_date_format As String
		Dim ls_matrix_print As String
		Dim li_matrix_columns As Integer
		Dim ls_sort_order As String
		Dim lb_has_payterms As Boolean
		Dim sqlConApplication As New SqlConnection
		Dim ldr_print_type As DataRow
		Dim blnIsPx2 As Boolean = False
		Dim blnIsText As Boolean = False
		Dim blnIsRTF As Boolean = False
		Dim strTitleToUse As String
		Dim strPriTab As String

		blnIsText = False
		blnIsRTF = False
		' Title shown on every message box raised below.
		strTitleToUse = dl.AppAndVersion(2) + " User Defined Output"

		' Later steps read these fields: the seat count for the SeatsPerInvoice tag and the wide
		' flag for page orientation. Resetting them here stops values from a previous call from
		' carrying over.
		mintSeatsPerInvoice = 0
		mblnWidePrint = False

		' Stored in fields so the replace and dataset helpers can read the print settings and
		' logon without taking them as parameters.
		mst_print = ast_print
		mdl = dl

		If mst_print.blnUseText Then
			blnIsText = True
		End If

		' UCase makes the check case-insensitive, so "Letter.rtf" also counts. The flag tells the
		' stream read and write calls to treat the content as RTF.
		If UCase(Net.ssFileServices.ssFileExtension(as_templatename)) = ".RTF" Then
			blnIsRTF = True
		End If

		' The three branches run the same existence check. Only the advice in the message differs,
		' matching where the template path is maintained.
		If mst_print.blnUseExcel Then
			If Not Net.ssFileServices.ssFileExists(as_templatename) Then
				MessageBox.Show("Your document cannot be printed as the template file cannot be found." + Chr(13) + Chr(10) + "Unable to locate file: " + as_templatename + Chr(13) + Chr(10) + "1. Make sure the file is not open in Microsoft® Excel®" + Chr(13) + Chr(10) + "2. Make sure the correct path has been set in the database", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If
		ElseIf mst_print.blnUseText Then
			If Not Net.ssFileServices.ssFileExists(as_templatename) Then
				MessageBox.Show("Your document cannot be printed as the template file cannot be found." + Chr(13) + Chr(10) + "Unable to locate file: " + as_templatename + Chr(13) + Chr(10) + "1. Make sure the file is not open" + Chr(13) + Chr(10) + "2. Make sure the correct path has been set in the database", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If
		Else
			If Not Net.ssFileServices.ssFileExists(as_templatename) Then
				MessageBox.Show("Your document cannot be printed as the template file cannot be found." + Chr(13) + Chr(10) + "Unable to locate file: " + as_templatename + Chr(13) + Chr(10) + "1. Make sure the file is not open in Microsoft® Word®" + Chr(13) + Chr(10) + "2. Make sure the correct path has been set in print types maintenance", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If
		End If

		' This connection serves only the print types lookup. Every return before the Close
		' further down closes it first.
		sqlConApplication.ConnectionString = dl.ConnectString
		sqlConApplication.Open()

		'get print types information
		If mst_print.blnUseExcel Then
			strPriTab = "SELECT * FROM PCSDBA.PRINT_TYPES" & Chr(13) & Chr(10)
			blnIsPx2 = True
		ElseIf mst_print.blnUseText Then
			strPriTab = "SELECT * FROM PCSDBA.PRINT_TYPES" & Chr(13) & Chr(10)
			blnIsPx2 = True
		Else
			strPriTab = "SELECT * FROM DSDBA.PRINT_TYPES" & Chr(13) & Chr(10)
			blnIsPx2 = False
		End If
		' Document type and sequence number are bound as parameters rather than joined into the
		' SQL text.
		strPriTab += " WHERE DOCUMENT_TYPE = @DocumentType" + Chr(13) + Chr(10)
		strPriTab += " AND SEQNO = @SeqNo"

		Dim cmdPrintTypes As New SqlCommand(strPriTab, sqlConApplication)
		' A null document type is sent as an empty string so the parameter always has a value.
		cmdPrintTypes.Parameters.AddWithValue("@DocumentType", If(mst_print.Document_Type, ""))
		cmdPrintTypes.Parameters.AddWithValue("@SeqNo", mst_print.SeqNo)
		Dim adpPrintTypes As New SqlDataAdapter
		Dim dsPrintTypes As New DataSet("dsPrintTypes")

		adpPrintTypes.SelectCommand = cmdPrintTypes
		adpPrintTypes.Fill(dsPrintTypes, "PrintTypes")

		' With no matching row the print cannot go on. If several rows match, only the first is
		' used.
		If dsPrintTypes.Tables(0).Rows.Count = 0 Then
			MessageBox.Show("Print type information could not be found.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
			sqlConApplication.Close()
			Return -1
		End If

		ldr_print_type = dsPrintTypes.Tables(0).Rows(0)

		' Price and quantity formats are read with no null check, unlike the date and sort
		' settings below.
		ls_price_format = ldr_print_type("price_format")
		ls_qty_format = ldr_print_type("quantity_format")

		' A null or empty date format falls back to dd/MM/yyyy, and a null or empty sort order
		' falls back to "L", so the later steps always get a value.
		If ldr_print_type.IsNull("date_format") Then
			ls_date_format = "dd/MM/yyyy"
		Else
			ls_date_format = ldr_print_type("date_format")
		End If

		If ls_date_format = "" Then
			ls_date_format = "dd/MM/yyyy"
		End If

		If ldr_print_type.IsNull("sort_order") Then
			ls_sort_order = "L"
		Else
			ls_sort_order = ldr_print_type("sort_order")
		End If
		If ls_sort_order = "" Then
			ls_sort_order = "L"
		End If

		' Matrix printing applies only to Word/RTF templates. For Excel and text,
		' li_matrix_columns keeps its default of 0.
		If mst_print.blnUseExcel Then
			ls_matrix_print = "N"
		ElseIf mst_print.blnUseText Then
			ls_matrix_print = "N"
		Else
			If ldr_print_type.IsNull("matrix_print") Then
				ls_matrix_print = "N"
				li_matrix_columns = 0
			Else
				ls_matrix_print = ldr_print_type("matrix_print")
				If ldr_print_type.IsNull("matrix_columns") Then
					li_matrix_columns = 0
				Else
					li_matrix_columns = ldr_print_type("matrix_columns")
				End If
			End If
		End If

		'instantiate datafile
		iu_format = New clsUDOFormat(dl)

		'Create the file
		If iu_format.Retrieve(ldr_print_type("print_type_format"), blnIsPx2) < 0 Then
			' Retrieve signals failure with a negative result. blnIsPx2 passes along which print
			' types table the format code came from.
			MessageBox.Show("Print type format information could not be found", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
			iu_format = Nothing
			sqlConApplication.Close()
			Return -1
		End If

		' The address blank-shuffling setting is read only for DSDBA (Word/RTF) print types.
		If Not blnIsPx2 Then
			ib_shuffleblanks = iu_format.GetAddressSetting()
		End If

		' The newline code and tag delimiters come from the format record and are used by the
		' replace helpers when they locate and fill tags.
		is_NewLine = iu_format.GetNewLineCode
		is_TagPrefix = iu_format.GetTagPrefix
		is_TagSuffix = iu_format.GetTagSuffix

		' An RTF control word needs a space to end it. Without the space, "\par" followed by
		' "Total" would be read as the unknown word "\parTotal".
		If is_NewLine = "\par" Then
			is_NewLine = "\par "
		End If

		' After this point the print type row has been read into locals, so the dataset and
		' connection are released.
		adpPrintTypes = Nothing
		dsPrintTypes = Nothing
		sqlConApplication.Close()

		If mst_print.blnUseExcel Then
			'do nothing at this point, get actual dsDocument later
		Else
			If mst_print.blnUseText Then
				'do nothing at this point, only one combined dataset
			Else
				' Only Word/RTF prints set the print order from the print type before the document
				' data is fetched.
				mst_print.PrintOrder = ls_sort_order 'not sure why this was being done before doc retrieval
			End If
		End If

		'new-style content, new-style tags filled here and application level tags filled in the calling function from clsQTDocuments
		If mst_print.blnIsQuotation Then
			' Quotations and requirements use their own datasets. Every other document type goes
			' through GetDocumentUDODataSet.
			ids_Document = GetQuotationPrintDataset(dl, mst_print)
		ElseIf mst_print.blnIsRequirement Then
			ids_Document = GetRequirementPrintDataSet(dl, mst_print)
		Else
			'old-style content, old-style tags filled here and old-style application level tags filled here
			'Get document
			lb_has_payterms = False

			'payment terms added to documents after 4.2 - take this into account
			If blnEvvatixPrint Then
				'nothing needed here
			Else
				' Payment terms are included only when both the table and its column exist in this
				' database. Evvatix prints never include them.
				If Common.ssDatabaseServices.ssTableExists(dl, "dsdba.payment_terms") Then
					If Common.ssDatabaseServices.ssFieldExists(dl, "dsdba.documents", "payment_term_code") Then
						lb_has_payterms = True
					End If
				End If
			End If

			If blnNotFromPX Then
				' When the call does not come from PX, the workflow and system settings are passed
				' through. Otherwise the dataset call gets Nothing for both.
				ids_Document = GetDocumentUDODataSet(dl, mst_print, lb_has_payterms, (ls_matrix_print = "Y"), blnNotFromPX, cPXWF, cPXSS, False, False)
			Else
				ids_Document = GetDocumentUDODataSet(dl, mst_print, lb_has_payterms, (ls_matrix_print = "Y"), False, Nothing, Nothing, False, False)
			End If
		End If

		' Three checks, each ending in -1: no dataset, no table, or no rows in the first table.
		' The message names the case that failed.
		If ids_Document Is Nothing Then
			iu_format = Nothing
			MessageBox.Show("Document information could not be retrieved (no dataset) for document: " + mst_print.document_no + ".", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return -1
		End If

		If ids_Document.Tables.Count = 0 Then
			iu_format = Nothing
			MessageBox.Show("Document information could not be retrieved (no table found) for document: " + mst_print.document_no + ".", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return -1
		End If

		If ids_Document.Tables(0).Rows.Count = 0 Then
			iu_format = Nothing
			MessageBox.Show("Document information could not be retrieved (no item rows found) for document: " + mst_print.document_no + ".", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return -1
		End If

		' A blank or whitespace-only saved name gets a generated temporary name. SetExtension
		' gives it the extension that matches the format.
		If Len(Trim(as_savedname)) = 0 Then

			ls_savedname = uf_GetTempFileName()
			If Len(Trim(ls_savedname)) = 0 Then
				iu_format = Nothing
				MessageBox.Show("No name could be generated for the temporary file", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If

			as_savedname = iu_format.SetExtension(ls_savedname)

		End If

		' Keeps the last three characters uppercased, e.g. "inv.rtf" gives "RTF".
		mstrExtension = UCase(Right(as_savedname, 3))
		'used to add all the other methods available to the Excel and RTF stuff below but weeks later
		' and having been aweay from the code for months I'm tidying it up so there is only one set of methods used
		' - PREVIEW, SAVE (with the option of opening PDF at end of savvng), PRINT

		If mst_print.blnUseExcel Then

			' "Excel" tells the replace helpers to write into the open workbook instead of into a
			' text string.
			ls_type = "Excel"

			' StartExcelSession sets mxl. If it fails, the method returns -1 further down.
			If StartExcelSession("") Then

				With mxl

					' Screen updating and alerts stay off while tags are filled, and both are
					' switched back on before the file properties are set.
					.ScreenUpdating = False
					.DisplayAlerts = False
					' The template is opened and then saved under the output name, so the template
					' file itself is never changed. Any workbook already open under that name is
					' closed first so SaveAs can overwrite it.
					.Workbooks.Open(as_templatename)
					CloseWorkBookIfOpen(as_savedname)
					Try
						.ActiveWorkbook.SaveAs(as_savedname)
					Catch myEx As Exception
						MessageBox.Show("Can't overwrite the existing Excel file - it may be open/locked", dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
						CloseExcelAfterFailure()
						Return -1
					End Try
					' Manual calculation avoids recalculating after each cell change. It is set
					' back to automatic at the end of the fill.
					.Calculation = Excel.XlCalculation.xlCalculationManual

					' Each replace step returns less than 1 on failure. In that case the workbook
					' is closed unsaved and Excel quits.
					li_rc = uf_ReplaceHeaderAndFooter(dl, ids_Document, ls_type, ls_price_format, ls_qty_format, False, ls_date_format, cPXWF, cPXSS)
					If li_rc < 1 Then
						iu_format = Nothing
						MessageBox.Show("Excel header and footer information not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
						CloseExcelAfterFailure()
						Return -1
					End If

					li_rc = uf_ReplaceItems(dl, ids_Document, ast_print, ls_type, ls_qty_format, ls_price_format, False, 0, ls_date_format)
					If li_rc < 1 Then
						iu_format = Nothing
						MessageBox.Show("Excel item information not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
						CloseExcelAfterFailure()
						Return -1
					End If

					If mst_print.blnUseExcel Then
						If cPXWF.UseCorporatePackageInvoices = "Y" Then
							' The seat count comes from mintSeatsPerInvoice, which was reset at
							' the start of the call and may be set during item replacement.
							ReplaceUDOtag(dl, ls_type, "SeatsPerInvoice", Nothing, "SeatsPerInvoice", "", False, False, "", False, Convert.ToString(mintSeatsPerInvoice), "", "", False)
						End If
					End If
					' Requirements skip surcharges, so li_rc keeps the value from uf_ReplaceItems
					' and the check below still passes.
					If Not mst_print.blnIsRequirement Then
						li_rc = uf_ReplaceSurcharges(dl, mst_print.document_no, ls_price_format)
					End If
					If li_rc < 1 Then
						iu_format = Nothing
						MessageBox.Show("Excel surcharge data not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
						CloseExcelAfterFailure()
						Return -1
					End If

					' Works orders add their update and "made from" tags. Purchase orders add
					' finishing items only when finishing orders are enabled.
					If mst_print.Document_Type = "WO" Then
						If Not ReplaceWorksOrderUpdateTags(dl, mst_print.document_no, ls_date_format, ls_price_format) Then
							iu_format = Nothing
							MessageBox.Show("Excel works order update data not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
							CloseExcelAfterFailure()
							Return -1
						End If
						If Not ReplaceWorksOrderMadeFromTags(dl, mst_print.document_no) Then
							iu_format = Nothing
							MessageBox.Show("Excel works order 'made from' data not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
							CloseExcelAfterFailure()
							Return -1
						End If
					End If

					If mst_print.Document_Type = "PO" Then
						If cPXWF.UseFinishingOrders = "Y" Then
							If Not ReplaceFinishingOrderItems(dl, mst_print.document_no) Then
								iu_format = Nothing
								MessageBox.Show("Excel finishing order item data not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
								CloseExcelAfterFailure()
								Return -1
							End If
						End If
					End If

					' Clause text is passed as "" because in Excel the clauses are written into
					' the workbook, not into a string.
					If mst_print.Document_Type = "QT" Then
						If cPXWF.UseQuoting = "Y" Then
							If Not uf_ReplaceQuotatonClauses(dl, mst_print.strQuotationNo,
															 mst_print.intQuotationRevNo, "") Then
								iu_format = Nothing
								MessageBox.Show("Excel quotation clauses not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
								CloseExcelAfterFailure()
								Return -1
							End If
						End If
					End If

					' modification to export template so doesn't send letter to the maximum page no., but to the number of pages
					.Cells(1, 1).Select()
					With .ActiveSheet.PageSetup

						' Rows 1 to HeaderRows repeat at the top of every printed page, e.g. 3
						' gives "$1:$3". A value of 0 turns repeating rows off.
						If mst_print.HeaderRows = 0 Then
							.PrintTitleRows = ""
						Else
							.PrintTitleRows = "$1:$" & mst_print.HeaderRows
						End If
						.PrintTitleColumns = ""

					End With

					With .ActiveSheet.PageSetup

						.LeftHeader = ""
						.CenterHeader = ""
						.RightHeader = ""
						.LeftFooter = "Printed: " & Format(Now, "dd/MM/yyyy HH:mm")
						.CenterFooter = ""
						' The page-number footer is added only when the left and centre footer
						' text together come to 240 characters or fewer.
						If Len(.LeftFooter & .CenterFooter) <= 240 Then
							.RightFooter = "Page &P of &N"
						End If
						.LeftMargin = mxl.Application.InchesToPoints(0.5)
						.RightMargin = mxl.Application.InchesToPoints(0.5)
						.TopMargin = mxl.Application.InchesToPoints(0.5)
						.BottomMargin = mxl.Application.InchesToPoints(0.5)
						.HeaderMargin = mxl.Application.InchesToPoints(0.5)
						.FooterMargin = mxl.Application.InchesToPoints(0.5)
						.PrintHeadings = False
						.PrintGridlines = False
						.PrintComments = Excel.XlPrintLocation.xlPrintNoComments
						' Wide output, flagged through mblnWidePrint, prints landscape. Everything
						' else prints portrait.
						If mblnWidePrint Then
							.Orientation = Excel.XlPageOrientation.xlLandscape
						Else
							.Orientation = Excel.XlPageOrientation.xlPortrait
						End If
						.Draft = False
						.PaperSize = Excel.XlPaperSize.xlPaperA4
						.FirstPageNumber = Excel.Constants.xlAutomatic
						.Zoom = False
						' The sheet is scaled to one page wide, and FitToPagesTall = False lets it
						' run to as many pages tall as needed.
						.FitToPagesWide = 1
						.FitToPagesTall = False

					End With

					.DisplayAlerts = True
					.ScreenUpdating = True
					SetExcelFileProps(dl, mstrPropsTitle, mstrPropsCompany)
					.Calculation = Excel.XlCalculation.xlCalculationAutomatic

				End With
				' The PDF takes the saved file's folder and base name. If an existing PDF cannot
				' be deleted, a free suffix is added instead of overwriting it.
				If blnAsPDF Then
					mstrPDFName = Net.ssFileServices.ssFilePath(as_savedname) + "\" + Net.ssFileServices.ssFileName(as_savedname, False) + ".pdf"
					If Net.ssFileServices.ssFileExists(mstrPDFName) Then
						Try
							Net.ssFileServices.ssDeleteFile(mstrPDFName)
						Catch ex As Exception
							mstrPDFName = Net.ssFileServices.ssAddFreeSuffix(mstrPDFName, False, False, False)
						End Try
					End If
					' After the export the workbook closes unsaved, Excel quits, and the
					' intermediate workbook is deleted. Only the PDF remains.
					mxl.ActiveWorkbook.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF, mstrPDFName)
					mxl.ActiveWorkbook.Close(False)
					mxl.Quit()

					' delete file just saved

					Try
						Net.ssFileServices.ssDeleteFile(as_savedname)
					Catch ex As Exception

					End Try
					' PREVIEW opens the PDF in its associated application, and SAVE just returns
					' 1. PRINT uses the shell "print" verb, waits up to 10 seconds and closes the
					' viewer, then returns li_BackGroundPrint, which is still 0 on this path.
					Select Case as_method
						Case "PREVIEW"
							'Open the file in its assigned application.
							Try
								Process.Start(mstrPDFName)
							Catch ex As Exception
								MessageBox.Show("Your PC cannot open " & mstrPDFName, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							End Try
							li_BackGroundPrint = 1
							Return li_BackGroundPrint
						Case "SAVE" 'saving PDF
							'do nothing more
							Return 1

						Case "PRINT" 'printing to PDF
							'actually just print the PDF
							Dim pProcess As Process
							pProcess = New Process
							pProcess.StartInfo.CreateNoWindow = False
							pProcess.StartInfo.Verb = "print"
							pProcess.StartInfo.FileName = mstrPDFName
							pProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
							Try
								pProcess.Start()
							Catch ex As Exception
								MessageBox.Show("Your PC cannot open " & mstrPDFName, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							End Try
							Try
								pProcess.WaitForExit(10000)
								pProcess.CloseMainWindow()
								pProcess.Close()
								pProcess = Nothing
							Catch ex As Exception
							End Try
							Return li_BackGroundPrint
						Case Else
							Return 0
					End Select
				Else
					' Without PDF, PREVIEW saves and makes Excel visible, handing the open session
					' to the user. SAVE and PRINT save, close and quit, and PRINT prints intCopies
					' copies first.
					Select Case as_method
						Case "PREVIEW"
							mxl.ActiveWorkbook.Save()
							mxl.Visible = True
							li_BackGroundPrint = 1
							Return li_BackGroundPrint
						Case "SAVE"
							mxl.ActiveWorkbook.Save()
							mxl.ActiveWorkbook.Close()
							mxl.Quit()
							Return 1
						Case "PRINT"
							mxl.ActiveWorkbook.Save()
							mxl.ActiveWorkbook.PrintOut(Copies:=intCopies)
							mxl.ActiveWorkbook.Close()
							mxl.Quit()
							Return li_BackGroundPrint
						Case Else
							Return 0
					End Select
				End If

			Else
				iu_format = Nothing
				Return -1
			End If
			mxl = Nothing

		Else
			' On this path ls_type receives the whole template text. The replace helpers then fill
			' tags in that string before it is written out.
			ls_type = ""

			li_rc = Net.ssFileServices.ssStreamReadTextFile(as_templatename, ls_type, blnIsText, blnIsRTF)
			If li_rc < 1 Then
				iu_format = Nothing
				MessageBox.Show("The template file could not be read.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If


			' Only this path passes the matrix flag and column count, since matrix printing
			' applies to Word/RTF only.
			li_rc = uf_ReplaceHeaderAndFooter(dl, ids_Document, ls_type, ls_price_format, ls_qty_format, _
														 (ls_matrix_print = "Y"), ls_date_format, cPXWF, cPXSS)
			If li_rc < 1 Then
				iu_format = Nothing
				MessageBox.Show("UDO header and footer information not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If


			li_rc = uf_ReplaceItems(dl, ids_Document, ast_print, ls_type, ls_qty_format, ls_price_format, _
													    (ls_matrix_print = "Y"), li_matrix_columns, ls_date_format)
			If li_rc < 1 Then
				iu_format = Nothing
				MessageBox.Show("UDO item information not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			End If

			' For quotations with quoting enabled, clauses and comments are written into the text
			' before it is saved.
			If mst_print.Document_Type = "QT" Then
				If cPXWF.UseQuoting = "Y" Then
					If Not uf_ReplaceQuotatonClauses(dl, mst_print.strQuotationNo,
													 mst_print.intQuotationRevNo, ls_type) Then
						iu_format = Nothing
						MessageBox.Show("Excel quotation clauses not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
						Return -1
					End If
					If Not uf_ReplaceQuotatonComments(dl, mst_print.strQuotationNo, mst_print.intQuotationRevNo, _
													  ls_type) Then
						iu_format = Nothing
						MessageBox.Show("Document comments not replaced.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
						Return -1
					End If

				End If
			End If

			If ab_mandatory Then
				'do not write sub-file
			Else

				' Writes the filled text to the saved name. strWordError receives any error text
				' from the write.
				ll_handle = Net.ssFileServices.ssStreamWriteTextFile(as_savedname, ls_type, True, False, blnIsText, blnIsRTF, strWordError)

			End If

			If ll_handle < 1 Then
				iu_format = Nothing
				MessageBox.Show("Error (" & Convert.ToString(ll_handle) & "): The new file '" & as_savedname & "' could not be written.", strTitleToUse, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return -1
			Else
				' For PDF output, the written file is opened in a hidden Word session, exported,
				' closed unsaved and Word quits. The intermediate file is then deleted.
				If blnAsPDF Then
					'add check for moment previous version of PDF present - delete if possible
					mstrPDFName = Net.ssFileServices.ssFilePath(as_savedname) + "\" + Net.ssFileServices.ssFileName(as_savedname, False) + ".pdf"
					If Net.ssFileServices.ssFileExists(mstrPDFName) Then
						Try
							Net.ssFileServices.ssDeleteFile(mstrPDFName)
						Catch ex As Exception
							mstrPDFName = Net.ssFileServices.ssAddFreeSuffix(mstrPDFName, False, False, False)
						End Try
					End If
					'now a text file with a PDF created - the previously passed extension not overwritten since the suggested extension in the PDF
					' creation previously thought about removed
					If StartWordSession("") Then
						Try
							With wd
								.Visible = False
								.Documents.Open(as_savedname)
								' need to export to PDF at this point
								.ActiveDocument.ExportAsFixedFormat(mstrPDFName, Word.WdExportFormat.wdExportFormatPDF)
								.ActiveDocument.Close(False)
								.Quit()
							End With
						Catch ex As Exception
							' A failed export reports through strPDFError and returns -1 without a
							' message box. Word is quit quietly if it is still running.
							strPDFError = ex.Message
							Try
								wd.Quit(False)
							Catch
							End Try
							wd = Nothing
							iu_format = Nothing
							Return -1
						End Try
						wd = Nothing
						' delete file just saved
						Try
							Net.ssFileServices.ssDeleteFile(as_savedname)
						Catch ex As Exception

						End Try
						Select Case as_method
							Case "PREVIEW"
								'Open the file in its assigned application.
								Try
									Process.Start(mstrPDFName)
								Catch ex As Exception
									MessageBox.Show("Your PC cannot open " & mstrPDFName, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								End Try
								li_BackGroundPrint = 1
								Return li_BackGroundPrint
							Case "SAVE" 'saving PDF
								'do nothing more
								Return 1

							Case "PRINT" 'printing to PDF
								'actually just print the PDF
								Dim pProcess As Process
								pProcess = New Process
								pProcess.StartInfo.CreateNoWindow = False
								pProcess.StartInfo.Verb = "print"
								pProcess.StartInfo.FileName = mstrPDFName
								pProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
								Try
									pProcess.Start()
								Catch ex As Exception
									MessageBox.Show("Your PC cannot open " & mstrPDFName, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
								End Try
								Try
									pProcess.WaitForExit(10000)
									pProcess.CloseMainWindow()
									pProcess.Close()
									pProcess = Nothing
								Catch ex As Exception
								End Try
								Return li_BackGroundPrint
							Case Else
								Return 0
						End Select
					Else
						'leave as a TXT file
					End If
				Else
					' Without PDF, PREVIEW and PRINT return the shell call's result. SAVE has
					' nothing left to do because the file is already written.
					Select Case as_method
						Case "PREVIEW"
							li_BackGroundPrint = Net.ssOpSysServices.ssShellOpen(as_savedname)
							Return li_BackGroundPrint
						Case "SAVE"

							Return 1
						Case "PRINT"
							If blnUseWordToPrint Then
								If StartWordSession("") Then
									With wd
										.Visible = False
										' DoNotSetAsSysDefault prints to strPrinterName without
										' changing the system default printer.
										.WordBasic.FilePrintSetup(Printer:=strPrinterName, DoNotSetAsSysDefault:=1)
										.Documents.Open(as_savedname)
										.ActiveDocument.PrintOut(Copies:=intCopies)
										.ActiveDocument.Close(False)
										.Quit()
									End With
									wd = Nothing
									Return li_BackGroundPrint
								Else
									iu_format = Nothing
									Return -1
								End If
							Else
								li_BackGroundPrint = Net.ssOpSysServices.ssShellPrint(as_savedname)
								Return li_BackGroundPrint
							End If
						Case Else
							Return 0
					End Select

					iu_format = Nothing

				End If
			End If

		End If


		' Reached only when a PDF was requested but Word could not start. The written text file is
		' left in place and the method returns 1.
		System.Threading.Thread.Sleep(2000) 'don't know why this is here

		iu_format = Nothing

		Return 1

	End Function

	''' <summary>
	''' Used on Excel failure paths. It closes any open workbook without saving and quits Excel,
	''' ignoring errors in case the session is already gone. Clearing mxl means the next print
	''' starts a fresh session.
	''' </summary>
	Private Sub CloseExcelAfterFailure()
		Try
			If mxl.Workbooks.Count > 0 Then
				mxl.ActiveWorkbook.Close(False)
			End If
			mxl.Quit()
		Catch ex As Exception
		End Try
		mxl = Nothing
	End Sub

#End Region

End Class
