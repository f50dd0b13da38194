Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports FenbeNix.Common.StringFunctions

Partial Public Class clsUDO
	
#Region "Process Data"
	''' <summary>
	''' Fills the invoice address placeholders, either in the Excel sheet held in mxl or in the text
	''' passed in as_data, from the first row of the document's first table. The eight fields are
	''' read, then written out one by one, then joined into a single block. The method returns 1 on
	''' every path that reaches the end.
	''' </summary>
	Public Function uf_i_address(ByVal ads_document As DataSet, ByRef as_data As String) As Integer
		' -------------
		' *  Purpose *
		' -----------------------------------------------------------------------------------------------------------
		'   Description: Populate document (invoice) address data.
		'   Variables  : ads_document - document (invoice) data
		'                as_data      - data to process
		'   Returns    : Integer            - Number of rows processed. 0 = No rows processed. -1 = error.
		' -----------------------------------------------------------------------------------------------------------
		Dim ls_address(8) As String
		Dim ls_address_line As String
		Dim ln_address_field As Short
		Dim lor_document As DataRow
		
		' Only the first row of table 0 is used, so the caller must supply at least one row. An
		' empty table throws here.
		lor_document = ads_document.Tables(0).Rows(0)
		
		'Clear address variables
		For ln_address_field = 0 To 8
			' Slot 0 is cleared but never read. Slots 1 to 8 hold name, three address lines, town,
			' county, country and post code, in the order the joined block is built.
			ls_address(ln_address_field) = ""
		Next ln_address_field
		
		' blnIsRequirement decides which column set feeds the address: the plain address columns,
		' or the inv_-prefixed ones. Null columns stay as empty strings, so later steps treat them
		' as absent.
		If mst_print.blnIsRequirement Then 
			' Each value goes through iu_format.ReplaceControls before use, so the Excel and text
			' outputs receive the same cleaned text.
			If Not lor_document.IsNull("address_name") Then ls_address(1) = iu_format.ReplaceControls(lor_document("address_name"))
			If Not lor_document.IsNull("address1") Then ls_address(2) = iu_format.ReplaceControls(lor_document("address1"))
			If Not lor_document.IsNull("address2") Then ls_address(3) = iu_format.ReplaceControls(lor_document("address2"))
			If Not lor_document.IsNull("address3") Then ls_address(4) = iu_format.ReplaceControls(lor_document("address3"))
			If Not lor_document.IsNull("post_town") Then ls_address(5) = iu_format.ReplaceControls(lor_document("post_town"))
			If Not lor_document.IsNull("county") Then ls_address(6) = iu_format.ReplaceControls(lor_document("county"))
			If Not lor_document.IsNull("country") Then ls_address(7) = iu_format.ReplaceControls(lor_document("country"))
			If Not lor_document.IsNull("post_code") Then ls_address(8) = iu_format.ReplaceControls(lor_document("post_code"))
		Else
			If Not lor_document.IsNull("inv_address_name") Then ls_address(1) = iu_format.ReplaceControls(lor_document("inv_address_name"))
			If Not lor_document.IsNull("inv_address1") Then ls_address(2) = iu_format.ReplaceControls(lor_document("inv_address1"))
			If Not lor_document.IsNull("inv_address2") Then ls_address(3) = iu_format.ReplaceControls(lor_document("inv_address2"))
			If Not lor_document.IsNull("inv_address3") Then ls_address(4) = iu_format.ReplaceControls(lor_document("inv_address3"))
			If Not lor_document.IsNull("inv_post_town") Then ls_address(5) = iu_format.ReplaceControls(lor_document("inv_post_town"))
			If Not lor_document.IsNull("inv_county") Then ls_address(6) = iu_format.ReplaceControls(lor_document("inv_county"))
			If Not lor_document.IsNull("inv_country") Then ls_address(7) = iu_format.ReplaceControls(lor_document("inv_country"))
			If Not lor_document.IsNull("inv_post_code") Then ls_address(8) = iu_format.ReplaceControls(lor_document("inv_post_code"))
		End If
		
        ' In Excel mode the tags are replaced across the worksheet's cells with a case-sensitive
        ' match. In text mode they are replaced in as_data, which is ByRef so the caller gets the
        ' changed text back. A tag that is absent from the template is left untouched either way.
        If mst_print.blnUseExcel Then
            With mxl
                .Cells.Replace(is_TagPrefix & "i_AddressName" & is_TagSuffix, ls_address(1), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_Address1" & is_TagSuffix, ls_address(2), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_Address2" & is_TagSuffix, ls_address(3), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_Address3" & is_TagSuffix, ls_address(4), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_PostTown" & is_TagSuffix, ls_address(5), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_County" & is_TagSuffix, ls_address(6), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_Country" & is_TagSuffix, ls_address(7), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                .Cells.Replace(is_TagPrefix & "i_PostCode" & is_TagSuffix, ls_address(8), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                ' The address tag is filled only when the document type is not "QT" and
                ' inv_tag_value is not null. Otherwise its placeholder stays in the output as
                ' written.
                If mst_print.Document_Type <> "QT" Then
                    If Not lor_document.IsNull("inv_tag_value") Then
                        .Cells.Replace(is_TagPrefix & "i_AddressTag" & is_TagSuffix, lor_document("inv_tag_value"), MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                End If
            End With
        Else
            as_data = Replace(as_data, is_TagPrefix & "i_AddressName" & is_TagSuffix, ls_address(1))
            as_data = Replace(as_data, is_TagPrefix & "i_Address1" & is_TagSuffix, ls_address(2))
            as_data = Replace(as_data, is_TagPrefix & "i_Address2" & is_TagSuffix, ls_address(3))
            as_data = Replace(as_data, is_TagPrefix & "i_Address3" & is_TagSuffix, ls_address(4))
            as_data = Replace(as_data, is_TagPrefix & "i_PostTown" & is_TagSuffix, ls_address(5))
            as_data = Replace(as_data, is_TagPrefix & "i_County" & is_TagSuffix, ls_address(6))
            as_data = Replace(as_data, is_TagPrefix & "i_Country" & is_TagSuffix, ls_address(7))
            as_data = Replace(as_data, is_TagPrefix & "i_PostCode" & is_TagSuffix, ls_address(8))
            If mst_print.Document_Type <> "QT" Then
                If Not lor_document.IsNull("inv_tag_value") Then
                    as_data = Replace(as_data, is_TagPrefix & "i_AddressTag" & is_TagSuffix, iu_format.ReplaceControls(lor_document("inv_tag_value")))
                End If
            End If
        End If

        'Create entire address field
        ls_address_line = ""
        ' Empty fields are skipped, so no blank lines appear in the block. For example, name "A",
        ' address1 empty and post_town "B" give "A", a separator, then "B".
        For ln_address_field = 1 To 8
            If Len(ls_address(ln_address_field)) > 0 Then
                If ls_address_line = "" Then
                    ls_address_line = ls_address(ln_address_field)
                Else
                    If mst_print.blnUseExcel Then
                        ' Excel mode separates lines with Chr(10), the line feed that starts a new
                        ' line inside one worksheet cell.
                        ls_address_line = ls_address_line & Chr(10) & ls_address(ln_address_field)
                    Else
                        ' Whether or not the block so far ends in a comma, the next part is
                        ' appended after is_NewLine.
                        If Right(ls_address_line, 1) = "," Then
                            ls_address_line = ls_address_line & is_NewLine & ls_address(ln_address_field)
                        Else
                            ls_address_line = ls_address_line & is_NewLine & ls_address(ln_address_field)
                        End If
                    End If
                End If
            End If
        Next ln_address_field

        If mst_print.blnUseExcel Then
            If mst_print.blnIsRequirement Then
                ' The prompt text is placed only in Excel mode, only for requirement documents,
                ' and only when all eight fields were empty. Text output gets an empty string in
                ' that case.
                If ls_address_line = "" Then
                    'Prompt user if data is blank - for pre-printed stationary forms.
                    ls_address_line = "Please enter address in boxes below..."
                End If
            End If

            'Place address data into worksheet
            With mxl
                .Cells.Replace(is_TagPrefix & "i_EntireAddress" & is_TagSuffix, ls_address_line, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
            End With
        Else
            ' The whole-address tag is replaced last, after the single-field tags have already
            ' been substituted in as_data.
            as_data = Replace(as_data, is_TagPrefix & "i_EntireAddress" & is_TagSuffix, ls_address_line)
        End If

        ' A return of 1 is set whatever was found or replaced, so callers cannot tell from it
        ' whether any tag matched.
        uf_i_address = 1
    End Function

#End Region
End Class
