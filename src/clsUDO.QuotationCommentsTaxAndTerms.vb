' Expands repeating template blocks in quotation output, for comment blocks and tax-rate summary
' blocks, and builds a settlement-terms phrase from account discount data. Each block sits between
' Start_ and End_ tags wrapped in is_TagPrefix and is_TagSuffix. The block is copied once per data
' row, ReplaceUDOtag fills the copy's tags, and the delimiters are then removed. When output goes
' to the Excel workbook in mxl, rows are inserted, copied and deleted on the worksheet. Otherwise
' the template text in as_data is split into before, block and after parts and rebuilt.
Imports System.Data.SqlClient

Imports Microsoft.Office.Interop

Imports FenbeNix
Imports FenbeNix.Common


Partial Public Class clsUDO

	''' <summary>
	''' Returns False only when the Excel start tag is missing or an exception is caught. The text
	''' path returns True and leaves as_data unchanged when either tag is missing or they are out of
	''' order. With zero comment rows, both paths remove the block and its tags.
	''' </summary>
	Public Function uf_ReplaceQuotatonComments(ByVal dl As clsDatabaseLogon, ByVal strDocNumber As String, ByVal intRevisionNo As Integer, ByRef as_data As String) As Boolean

		' Replace notes

		Dim lb_ret As Boolean
		Dim xlrange As Excel.Range
		Dim xlrangeEnd As Excel.Range

		Dim ll_start As Integer
		Dim ll_end As Integer
		Dim ll_newstart As Integer
		Dim i As Integer
		Dim y As Integer
		Dim j As Integer
		Dim ds_Items As DataSet
		Dim r As DataRow
		Dim ls_string As String
		Dim noRows As Short
		Dim tag_pos1 As Long
		Dim tag_pos2 As Long
		Dim as_BeforeText As String = ""
		Dim as_CommentText As String = ""
		Dim as_AfterText As String = ""

		Try
			lb_ret = False

			ds_Items = clsTaltavelLookups.GetQuotationComments(dl, strDocNumber, intRevisionNo, True)

			If ds_Items IsNot Nothing Then
				y = ds_Items.Tables(0).Rows.Count
				If mst_print.blnUseExcel Then

					' Find searches after the active cell, so A1 is activated first to make each
					' search start from the top of the sheet.
					With mxl
						.Cells(1, 1).activate() ' reset to top left

						xlrange = .Cells.Find(is_TagPrefix & "Start_Comments" & is_TagSuffix, .ActiveCell)
						If xlrange Is Nothing Then Return False
						xlrange.Activate()
						ll_start = xlrange.Row
						.Cells(1, 1).activate() ' reset to top left
						xlrangeEnd = .Cells.Find(is_TagPrefix & "End_Comments" & is_TagSuffix, .ActiveCell)
						xlrangeEnd.Activate()
						ll_end = .ActiveCell.Row

						' This is the number of template rows between the tags. A start tag on row
						' 10 and an end tag on row 13 give 2, covering rows 11 and 12.
						ll_newstart = ll_end - ll_start - 1

						If y > 0 Then
							For i = 0 To y - 1
								r = ds_Items.Tables(0).Rows(i)

								' Each comment gets its own band of ll_newstart rows under the
								' start tag. With start 10 and 2 template rows, comment 0 goes to
								' rows 11-12 and comment 1 to rows 13-14.
								j = ll_start + (i * ll_newstart) + 1

								.Rows(j).Select()

								' Inserting at row j pushes the template and end tag down, so
								' ll_end is bumped once per inserted row to keep tracking the
								' end-tag row.
								For noRows = 1 To ll_newstart
									.Selection.Insert(Shift:=Excel.XlDirection.xlDown)
									ll_end = ll_end + 1
								Next

								' The untouched template always sits directly above the end tag.
								' For i=0 in the example, the end tag moves to 15 and rows 13:14
								' are copied back into 11:12.
								.Rows(CStr(ll_end - 1) & ":" & CStr(ll_end - ll_newstart)).Select()
								.Selection.Copy()
								.Cells(j, 1).activate() ' reset to top left
								.ActiveSheet.Paste()
								.CutCopyMode = False
								.Rows(CStr(j) & ":" & CStr(j + ll_newstart - 1)).Select()
								' ls_string holds the word Selection instead of template text. The
								' rows just selected are the fresh copy that should receive the
								' COMMENT column value.
								ls_string = "Selection"
								ReplaceUDOtag(dl, ls_string, "CommentText", r, "COMMENT", "", False, False, "", False, "", "", "", False)

							Next
						End If

						'Delete start and end comment loop tag
						.Rows(ll_end & ":" & CStr(ll_end - ll_newstart)).Select()
						' This removes the leftover template rows plus the end-tag row, for
						' example rows 15:17 after two comments. The start-tag row goes last,
						' because deleting it first would shift ll_end up by one.
						.Selection.Delete(Shift:=Excel.XlDirection.xlUp)
						.Rows(ll_start).Select()
						.Selection.Delete(Shift:=Excel.XlDirection.xlUp)

						ds_Items = Nothing

					End With

				Else

					' InStr is 1-based and returns 0 when the tag is absent.
					tag_pos1 = InStr(as_data, is_TagPrefix & "Start_Comments" & is_TagSuffix)
					tag_pos2 = InStr(as_data, is_TagPrefix & "End_Comments" & is_TagSuffix)
					' The tag length counts the name plus 2. The Mid offsets below skip the
					' prefix, this length and the suffix, and for most extensions the newline
					' following each tag.
					Dim tag_StartForMarkFirst As Integer = Len("Start_Comments") + 2
					Dim tag_EndForMarkFirst As Integer = Len("End_Comments") + 2

					If tag_pos1 = 0 Then Return True
					If tag_pos1 < 1 Or tag_pos2 < 1 Or tag_pos1 >= tag_pos2 Then Return True

					' Only TML skips no newline after the tags. XML, RTF and any other extension
					' skip is_NewLine.
					If mstrExtension = "XML" Then
						as_BeforeText = Mid(as_data, 1, tag_pos1 - 1)
						as_CommentText = Mid(as_data, tag_pos1 + Len(is_TagPrefix) + tag_StartForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine), tag_pos2 - tag_pos1 - Len(is_TagPrefix) - tag_StartForMarkFirst - Len(is_TagSuffix) - Len(is_NewLine))
						as_AfterText = Mid(as_data, tag_pos2 + Len(is_TagPrefix) + tag_EndForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine))
					ElseIf mstrExtension = "TML" Then
						as_BeforeText = Mid(as_data, 1, tag_pos1 - 1)
						as_CommentText = Mid(as_data, tag_pos1 + Len(is_TagPrefix) + tag_StartForMarkFirst + Len(is_TagSuffix) + Len(""), tag_pos2 - tag_pos1 - Len(is_TagPrefix) - tag_StartForMarkFirst - Len(is_TagSuffix) - Len(""))
						as_AfterText = Mid(as_data, tag_pos2 + Len(is_TagPrefix) + tag_EndForMarkFirst + Len(is_TagSuffix) + Len(""))
					ElseIf mstrExtension = "RTF" Then
						as_BeforeText = Mid(as_data, 1, tag_pos1 - 1)
						as_CommentText = Mid(as_data, tag_pos1 + Len(is_TagPrefix) + tag_StartForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine), tag_pos2 - tag_pos1 - Len(is_TagPrefix) - tag_StartForMarkFirst - Len(is_TagSuffix) - Len(is_NewLine))
						as_AfterText = Mid(as_data, tag_pos2 + Len(is_TagPrefix) + tag_EndForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine))
					Else
						as_BeforeText = Mid(as_data, 1, tag_pos1 - 1)
						as_CommentText = Mid(as_data, tag_pos1 + Len(is_TagPrefix) + tag_StartForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine), tag_pos2 - tag_pos1 - Len(is_TagPrefix) - tag_StartForMarkFirst - Len(is_TagSuffix) - Len(is_NewLine))
						as_AfterText = Mid(as_data, tag_pos2 + Len(is_TagPrefix) + tag_EndForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine))
					End If


					as_data = as_BeforeText

					' For each comment a fresh copy of the block text is filled and appended in
					' row order. With no rows, the block and both tags simply disappear.
					If y > 0 Then
						For i = 0 To y - 1

							ls_string = as_CommentText
							r = ds_Items.Tables(0).Rows(i)
							ReplaceUDOtag(dl, ls_string, "CommentText", r, "COMMENT", "", False, False, "", False, "", "", "", False)
							as_data &= ls_string
						Next
					End If
					as_data &= as_AfterText

				End If
			End If

			lb_ret = True

		Catch ex As Exception
			If dl.TestMode Then
				MessageBox.Show(ex.Message)
			End If
		End Try


		Return lb_ret


	End Function

	''' <summary>
	''' Turns each literal ~r~n marker into is_NewLine followed by one space.
	''' </summary>
	Public Function uf_multiline(ByVal as_string As String) As String

		Return Replace(as_string, "~r~n", is_NewLine & " ")

	End Function

	''' <summary>
	''' Fills the Excel tax block with one band per code and rate group summed from
	''' DSDBA.DOCUMENT_ITEMS. The method returns 1 in every case that reaches a return, including
	''' when the Start_Tax tag is absent.
	''' </summary>
	Public Function uf_taxdetailsExcel(ByVal dl As clsDatabaseLogon, ByVal strDocNumber As String) As Integer

		Dim ls_sql As String
		Dim sqlcon As New SqlConnection
		Dim r As DataRow
		Dim ls_string As String
		Dim c As Integer
		Dim i As Integer

		Dim xlrange As Excel.Range
		Dim xlrangeEnd As Excel.Range

		Dim ll_start As Integer
		Dim ll_end As Integer
		Dim ll_newstart As Integer
		Dim x As Integer
		Dim y As Integer
		Dim ll_found As Integer

		'MPE-519
		Dim vatCodeFieldExist As Boolean
		' When the override_vat_code column exists, a non-empty override takes precedence over
		' TAX_CODE in the CODE column.
		vatCodeFieldExist = ssDatabaseServices.ssFieldExists(dl, "dsdba.document_items", "override_vat_code")

		ls_sql = "SELECT" & vbNewLine
		If vatCodeFieldExist Then
			ls_sql &= " CASE WHEN ISNULL(OVERRIDE_VAT_CODE,'') <> '' THEN OVERRIDE_VAT_CODE ELSE TAX_CODE END AS 'CODE'," & vbNewLine
		Else
			ls_sql &= " TAX_CODE AS 'CODE'," & vbNewLine
		End If

		ls_sql &= " TAX_RATE AS 'RATE'," & vbNewLine
		ls_sql &= " COUNT(*) AS 'LINES'," & vbNewLine
		ls_sql &= " SUM(ISNULL(HOME_NET_VALUE,0)) AS 'VALUE'," & vbNewLine
		ls_sql &= " SUM(ISNULL(VAT_VALUE,0)) AS 'VAT'," & vbNewLine
		ls_sql &= " SUM(ISNULL(HOME_NET_VALUE,0)) + SUM(ISNULL(VAT_VALUE,0)) AS 'TOTAL'" & vbNewLine
		ls_sql &= " FROM DSDBA.DOCUMENT_ITEMS" & vbNewLine
		ls_sql &= " WHERE DOCUMENT_NO = @DocNumber" & vbNewLine
		' The grouping includes OVERRIDE_VAT_CODE when it exists. Lines with different original
		' codes that share one override therefore yield separate rows with the same CODE.
		ls_sql &= " GROUP BY TAX_CODE," & vbNewLine
		If vatCodeFieldExist Then ls_sql &= " OVERRIDE_VAT_CODE, "
		ls_sql &= " TAX_RATE "

		sqlcon.ConnectionString = dl.ConnectString
		sqlcon.Open()

		Dim sqlcomm As New SqlCommand(ls_sql, sqlcon)
		sqlcomm.Parameters.AddWithValue("@DocNumber", strDocNumber)
		Dim sqlDa As New SqlDataAdapter
		Dim ds_lookup As New DataSet

		ds_lookup = New DataSet("dsTax")

		sqlDa.SelectCommand = sqlcomm
		sqlDa.Fill(ds_lookup, "Tax")
		sqlcon.Close()

		' One band of template rows is produced per grouped row, using the same row arithmetic as
		' the comment block.
		x = ds_lookup.Tables(0).Rows.Count

		With mxl

			.Cells(1, 1).activate() ' reset to top left

			xlrange = .Cells.Find(is_TagPrefix & "Start_Tax" & is_TagSuffix, .ActiveCell)
			If xlrange Is Nothing Then
				Return 1
			End If
			xlrange.Activate()
			ll_start = xlrange.Row
			.Cells(1, 1).activate() ' reset to top left
			xlrangeEnd = .Cells.Find(is_TagPrefix & "End_Tax" & is_TagSuffix, .ActiveCell)
			xlrangeEnd.Activate()
			ll_end = .ActiveCell.Row

			ll_newstart = ll_end - ll_start - 1

			If x > 0 Then
				For i = 0 To x - 1
					r = ds_lookup.Tables(0).Rows(i)

					y = ll_start + (i * ll_newstart) + 1
					.Rows(y).Select()


					For c = 1 To ll_newstart
						.Selection.Insert(Shift:=Excel.XlDirection.xlDown)
						ll_end = ll_end + 1
					Next


					.Rows(CStr(ll_end - 1) & ":" & CStr(ll_end - ll_newstart)).Select()
					.Selection.Copy()
					.Cells(y, 1).activate() ' reset to top left
					.ActiveSheet.Paste()
					.CutCopyMode = False

					.Rows(CStr(y) & ":" & CStr(y + ll_newstart - 1)).Select()

					ls_string = "Selection"
					' Masks: RATE as 0.0%, LINES as a whole number, and the money columns with two
					' decimals.
					ReplaceUDOtag(dl, ls_string, "TaxRateCode", r, "CODE", "", False, False, "", False, "", "", "", False)
					ReplaceUDOtag(dl, ls_string, "TaxRate", r, "RATE", "0.0%", False, False, "", False, "", "", "", False)
					ReplaceUDOtag(dl, ls_string, "LinesAtRate", r, "LINES", "0", False, False, "", False, "", "", "", False)
					ReplaceUDOtag(dl, ls_string, "ValueAtRate", r, "VALUE", "0.00", False, False, "", False, "", "", "", False)
					ReplaceUDOtag(dl, ls_string, "TaxAtRate", r, "VAT", "0.00", False, False, "", False, "", "", "", False)
					ReplaceUDOtag(dl, ls_string, "TotalAtRate", r, "TOTAL", "0.00", False, False, "", False, "", "", "", False)

				Next
			End If

			' The template rows and end tag go first, then the start tag, so ll_end is still valid
			' when it is used.
			.Rows(ll_end & ":" & CStr(ll_end - ll_newstart)).Select()
			.Selection.Delete(Shift:=Excel.XlDirection.xlUp)
			.Rows(ll_start).Select()
			.Selection.Delete(Shift:=Excel.XlDirection.xlUp)

		End With

		sqlDa = Nothing
		ds_lookup = Nothing
		sqlcon.Close()

		Return 1


	End Function

	''' <summary>
	''' Text-mode tax block. Returns -1 when the tags are missing or out of order, otherwise 1. It
	''' builds one block copy per VAT code found on the first document row.
	''' </summary>
	Public Function uf_taxdetails(ByVal dl As clsDatabaseLogon, ByRef as_data As String, ByVal ads_document As DataSet, ByVal as_pricemask As String) As Integer

		Dim tag_pos1 As Long
		Dim tag_pos2 As Long
		Dim as_BeforeText As String = ""
		Dim as_BetweenText As String = ""
		Dim as_AfterText As String = ""
		Dim il_vatc As Integer
		Dim ll_vat As Integer
		Dim ls_newrow As String
		Dim ls_vatc As String
		Dim ls_vatrate As String
		Dim ls_vatcount As String
		Dim ll_vatcount As Short
		Dim ld_vatvalue As Double
		Dim ld_vattotal As Double

		Dim j As Integer
		Dim innerer_loop As Short
		Dim ll_documents As Integer

		Dim r As DataRow

		tag_pos1 = InStr(as_data, is_TagPrefix & "Start_Tax" & is_TagSuffix)
		tag_pos2 = InStr(as_data, is_TagPrefix & "End_Tax" & is_TagSuffix)

		Dim tag_StartForMarkFirst As Integer = Len("Start_Tax") + 2
		Dim tag_EndForMarkFirst As Integer = Len("End_Tax") + 2

		If tag_pos1 < 1 Or tag_pos2 < 1 Or tag_pos1 >= tag_pos2 Then Return -1

		as_BeforeText = Left(as_data, tag_pos1 - 1)
		' Unlike the comment block, the newline after each tag is always skipped, whatever the
		' extension.
		as_BetweenText = Mid(as_data, tag_pos1 + Len(is_TagPrefix) + tag_StartForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine), tag_pos2 - tag_pos1 - Len(is_TagPrefix) - tag_StartForMarkFirst - Len(is_TagSuffix) - Len(is_NewLine))
		as_AfterText = Mid(as_data, tag_pos2 + Len(is_TagPrefix) + tag_EndForMarkFirst + Len(is_TagSuffix) + Len(is_NewLine))

		ll_documents = ads_document.Tables(0).Rows.Count

		' The number of rates comes from which vat_code_rate columns are filled. A non-null rate3
		' gives 3 regardless of rate2; otherwise a non-null rate2 gives 2, else 1.
		r = ads_document.Tables(0).Rows(0)
		If r.IsNull("vat_code_rate3") Then
			If r.IsNull("vat_code_rate2") Then
				il_vatc = 1
			Else
				il_vatc = 2
			End If
		Else
			il_vatc = 3
		End If

		as_data = as_BeforeText
		For j = 1 To il_vatc

			ll_vatcount = 0
			ld_vatvalue = 0
			ld_vattotal = 0

			ls_newrow = as_BetweenText
			ls_vatc = CStr(r.Item("vat_code_rate" & Format(j)))
			' The rate shown is always the constant 20, not a value read from the data.
			ls_vatrate = CStr(20)
			ld_vattotal += r.Item("vat_total_rate" & Format(j))

			' Lines and net value are totalled from the class field ids_Document, not from
			' ads_document. A line counts when item_tax_code equals the current code.
			For innerer_loop = 0 To ids_Document.Tables(0).Rows.Count - 1 Step 1
				r = ids_Document.Tables(0).Rows(innerer_loop)

				If r.Item("item_tax_code") = ls_vatc Then
					r = ids_Document.Tables(0).Rows(innerer_loop)

					ll_vatcount += 1
					ld_vatvalue += r.Item("item_home_net_value")

				End If
			Next

			' Each value is computed here and passed as a string argument alongside the column
			' name DummyQueryEndField, with its own format mask.
			ReplaceUDOtag(dl, ls_newrow, "TaxRateCode", r, "DummyQueryEndField", "", False, False, "", False, ls_vatc, "", "", False)
			ReplaceUDOtag(dl, ls_newrow, "TaxRate", r, "DummyQueryEndField", "###,##0.00", False, False, "", False, ls_vatrate, "", "", False)
			ReplaceUDOtag(dl, ls_newrow, "TaxAtRate", r, "DummyQueryEndField", as_pricemask, False, False, "", False, ld_vattotal.ToString, "", "", False)
			ReplaceUDOtag(dl, ls_newrow, "LinesAtRate", r, "DummyQueryEndField", "", False, False, "", False, ll_vatcount.ToString, "", "", False)
			ReplaceUDOtag(dl, ls_newrow, "ValueAtRate", r, "DummyQueryEndField", as_pricemask, False, False, "", False, ld_vatvalue.ToString, "", "", False)
			' For example, a VAT total of 20 and a net value of 100 give 120.
			ReplaceUDOtag(dl, ls_newrow, "TotalAtRate", r, "DummyQueryEndField", as_pricemask, False, False, "", False, (ld_vattotal + ld_vatvalue).ToString, "", "", False)
			as_data &= ls_newrow
		Next

		as_data &= as_AfterText
		' The Rates tag anywhere in the output receives the number of rate blocks produced, such
		' as 2.
		as_data = Replace(as_data, is_TagPrefix & "Rates" & is_TagSuffix, iu_format.ReplaceControls(Format(il_vatc)))
		Return 1

	End Function

	''' <summary>
	''' Reads discount or terms rows for the account and ledger and joins them into a phrase.
	''' Returns -1 when the account has no rows.
	''' </summary>
	Public Function uf_getsettlementterms(ByVal dl As clsDatabaseLogon, ByVal as_account As String, ByVal as_ledger As String, ByVal al_seqno As Long, _
														ByRef as_text As String, ByRef as_terms As String, ByRef ad_lowest As Double) As Integer

		Dim ll_seqno As Long, li_rows As Long, li_rowno As Long
		Dim ls_value As String, ls_sql As String
		Dim sqlcon As New SqlConnection
		sqlcon.ConnectionString = dl.ConnectString
		sqlcon.Open()

		' When dl.DreamVersion is 0, the query reads DSDBA.ACCOUNT_DISCOUNTS. Any other value
		' reads SQSDBA.D_NAMETERMS, with columns aliased to the same names.
		If dl.DreamVersion = 0 Then
			ls_sql = "SELECT" & vbTab & "A.ACCOUNT," & vbNewLine
			ls_sql &= " A.LEDGER," & vbNewLine
			ls_sql &= " A.DISCOUNT_SEQNO," & vbNewLine
			ls_sql &= " A.DISCOUNT_TYPE AS RATE_DESC," & vbNewLine
			ls_sql &= " A.MONTHS," & vbNewLine
			ls_sql &= " A.DAYS AS RATE_DAYS," & vbNewLine
			ls_sql &= " A.RATE AS RATE" & vbNewLine
			ls_sql &= " FROM DSDBA.ACCOUNT_DISCOUNTS A" & vbNewLine
			ls_sql &= " WHERE ACCOUNT = @Account" & vbNewLine
			ls_sql &= " AND LEDGER = @Ledger"
		Else
			ls_sql = "SELECT N.ACCOUNT," & vbNewLine
			ls_sql &= " N.LEDGER," & vbNewLine
			' The unnamed column packs the terms into one number. For example, terms N, 1 month,
			' 30 days and rate 2 give 2 + 10 + 3000 + 20000 = 23012.
			ls_sql &= " (CASE TERMS WHEN 'O' THEN 1 WHEN 'N' THEN 2 WHEN 'M' THEN 3 ELSE 4 END) + TERMMONTHS * 10 + TERMDAYS * 100 + TERMRATE * 10000," & vbNewLine
			ls_sql &= " CAST(N.TERMS AS VARCHAR(2)) AS RATE_DESC," & vbNewLine
			ls_sql &= " N.TERMMONTHS," & vbNewLine
			ls_sql &= " N.TERMDAYS AS RATE_DAYS," & vbNewLine
			ls_sql &= " N.TERMRATE AS RATE" & vbNewLine
			ls_sql &= " FROM SQSDBA.D_NAMETERMS N" & vbNewLine
			ls_sql &= " WHERE N.ACCOUNT = @Account" & vbNewLine
			ls_sql &= " AND N.LEDGER = @Ledger"
		End If

		Dim sqlcomm As New SqlCommand(ls_sql, sqlcon)
		sqlcomm.Parameters.AddWithValue("@Account", as_account)
		sqlcomm.Parameters.AddWithValue("@Ledger", as_ledger)
		Dim sqlda As New SqlDataAdapter
		Dim ds_lookup As New DataSet("dsLookup")

		sqlda.SelectCommand = sqlcomm
		sqlda.Fill(ds_lookup, "Lookup")
		sqlcon.Close()

		Dim r As DataRow

		' Two rows such as A/30 and B/60 give "Terms A 30 or B 60 from invoice date. Nett
		' thereafter".
		li_rows = ds_lookup.Tables(0).Rows().Count
		If li_rows > 0 Then
			r = ds_lookup.Tables(0).Rows(0)
			ls_value = "Terms "
			For li_rowno = 1 To li_rows
				r = ds_lookup.Tables(0).Rows(CInt(li_rowno - 1))
				If li_rowno > 1 Then ls_value += " or "
				ls_value &= r.Item("rate_desc") & " " & r.Item("rate_days")
			Next
			ls_value += " from invoice date. Nett thereafter"
			If ll_seqno > 0 Then
				as_text = "Develpment"
				as_terms = "Develpment"
				ad_lowest = "Develpment"
				Return 1

			Else
				Return -1
			End If
		Else
			' No terms rows for this account and ledger.
			Return -1

		End If

	End Function
End Class
