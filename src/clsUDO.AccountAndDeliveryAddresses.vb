' Fills address placeholders in a print template from the first row of the first table of a
' document DataSet, once for the account address and once for the delivery address. Each method
' reads eight address columns and cleans them with iu_format.ReplaceControls. It then either edits
' the worksheet held in mxl or rewrites the caller's as_data string, as mst_print.blnUseExcel
' selects. Placeholders are built as is_TagPrefix & name & is_TagSuffix. After the single fields
' are replaced, the non-empty parts are joined into one block for the EntireAddress tag, so the
' array must be fully filled before that step.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports system.math
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports FenbeNix

Partial Public Class clsUDO

    ''' <summary>
    ''' Returns 1 after substituting the account address tags. When mst_print.blnIsRequirement is
    ''' set, it returns the Integer default 0 without touching anything. Only Rows(0) is read, so a
    ''' table with no rows raises an error here.
    ''' </summary>
    Public Function uf_a_address(ByVal ads_document As DataSet, ByRef as_data As String) As Integer

        ' Slots 1 to 8 hold name, three address lines, post town, county, country and post code,
        ' in print order; slot 0 is never filled.
        Dim a_address(8) As String
        Dim ls_full_address As String
        Dim lesh_headings As Short

        If mst_print.blnIsRequirement Then Exit Function

        With ads_document.Tables(0).Rows(0)

            ' Clearing every slot first means a null column yields an empty string, so its
            ' placeholder is removed from the output rather than left showing.
            For lesh_headings = 0 To 8
                a_address(lesh_headings) = ""
            Next

            ' Each value is cleaned once here, before either output path, so Excel and text mode
            ' receive the same address text.
            If Not .IsNull("address_name") Then a_address(1) = iu_format.ReplaceControls(.Item("address_name"))
            If Not .IsNull("address1") Then a_address(2) = iu_format.ReplaceControls(.Item("address1"))
            If Not .IsNull("address2") Then a_address(3) = iu_format.ReplaceControls(.Item("address2"))
            If Not .IsNull("address3") Then a_address(4) = iu_format.ReplaceControls(.Item("address3"))
            If Not .IsNull("post_town") Then a_address(5) = iu_format.ReplaceControls(.Item("post_town"))
            If Not .IsNull("county") Then a_address(6) = iu_format.ReplaceControls(.Item("county"))
            If Not .IsNull("country") Then a_address(7) = iu_format.ReplaceControls(.Item("country"))
            If Not .IsNull("post_code") Then a_address(8) = iu_format.ReplaceControls(.Item("post_code"))

            ' In Excel mode the caller's as_data is left unchanged and the worksheet in mxl is
            ' edited instead; in text mode mxl is not touched.
            If mst_print.blnUseExcel Then
                With mxl
                    ' The True argument is MatchCase, so placeholders must match the template's
                    ' capitalisation exactly; the trailing False arguments turn off format search
                    ' and format replace.
                    .Cells.Replace(is_TagPrefix & "a_AddressName" & is_TagSuffix, a_address(1), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_Address1" & is_TagSuffix, a_address(2), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_Address2" & is_TagSuffix, a_address(3), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_Address3" & is_TagSuffix, a_address(4), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_PostTown" & is_TagSuffix, a_address(5), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_County" & is_TagSuffix, a_address(6), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_Country" & is_TagSuffix, a_address(7), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "a_PostCode" & is_TagSuffix, a_address(8), , , True, , False, False)
                    ' Quote documents (type "QT") keep any AddressTag placeholder unreplaced. For
                    ' other types, a null tag_value also leaves the placeholder as it is, since no
                    ' empty-string replacement is made for it.
                    If mst_print.Document_Type <> "QT" Then
                        If Not ads_document.Tables(0).Rows(0).IsNull("tag_value") Then .Cells.Replace(is_TagPrefix & "a_AddressTag" & is_TagSuffix, ads_document.Tables(0).Rows(0).Item("tag_value"), , , True, , False, False)
                    End If
                End With
            Else
                as_data = Replace(as_data, is_TagPrefix & "a_AddressName" & is_TagSuffix, a_address(1))
                as_data = Replace(as_data, is_TagPrefix & "a_Address1" & is_TagSuffix, a_address(2))
                as_data = Replace(as_data, is_TagPrefix & "a_Address2" & is_TagSuffix, a_address(3))
                as_data = Replace(as_data, is_TagPrefix & "a_Address3" & is_TagSuffix, a_address(4))
                as_data = Replace(as_data, is_TagPrefix & "a_PostTown" & is_TagSuffix, a_address(5))
                as_data = Replace(as_data, is_TagPrefix & "a_County" & is_TagSuffix, a_address(6))
                as_data = Replace(as_data, is_TagPrefix & "a_Country" & is_TagSuffix, a_address(7))
                as_data = Replace(as_data, is_TagPrefix & "a_PostCode" & is_TagSuffix, a_address(8))
                If mst_print.Document_Type <> "QT" Then
                    If Not .IsNull("tag_value") Then as_data = Replace(as_data, is_TagPrefix & "a_AddressTag" & is_TagSuffix, iu_format.ReplaceControls(.Item("tag_value")))
                End If
            End If

            ' Build full Address...
            ls_full_address = ""

            ' Joins only non-empty parts, in slot order, so missing fields leave no blank lines.
            ' For example, name "Acme", empty address lines, post town "Leeds" and post code "LS1"
            ' give "Acme", "Leeds" and "LS1" on three lines.
            For lesh_headings = 1 To 8
                If Len(a_address(lesh_headings)) > 0 Then
                    If ls_full_address = "" Then
                        ls_full_address = a_address(lesh_headings)
                    Else
                        ' Excel treats a line feed inside a cell value as a line break within that
                        ' cell, so vbLf is used there; text output uses is_NewLine instead.
                        If mst_print.blnUseExcel Then
                            ls_full_address = ls_full_address & vbLf & a_address(lesh_headings)
                        Else
                            If Right(ls_full_address, 1) = "," Then
                                ls_full_address = ls_full_address & is_NewLine & a_address(lesh_headings)
                            Else
                                ls_full_address = ls_full_address & is_NewLine & a_address(lesh_headings)
                            End If
                        End If
                    End If
                End If
            Next

            ' The joined block goes into its own EntireAddress tag, so a template may use the
            ' individual tags, the whole block, or both.
            If mst_print.blnUseExcel Then
                mxl.Cells.Replace(is_TagPrefix & "a_EntireAddress" & is_TagSuffix, ls_full_address, , , True, , False, False)
            Else
                as_data = Replace(as_data, is_TagPrefix & "a_EntireAddress" & is_TagSuffix, ls_full_address)
            End If

        End With

        ' Lets callers tell a completed substitution (1) from the skipped requirement case (0).
        Return 1

    End Function

    ''' <summary>
    ''' Follows the same steps as uf_a_address but reads the dely_ prefixed columns and fills d_
    ''' prefixed tags, so both addresses can appear in one template without their placeholders
    ''' clashing.
    ''' </summary>
    Public Function uf_d_address(ByVal ads_document As DataSet, ByRef as_data As String) As Integer

        Dim d_address(8) As String
        Dim ls_full_address As String
        Dim lesh_headings As Short

        ' As in uf_a_address, a requirement print returns 0 with no replacement made.
        If mst_print.blnIsRequirement Then Exit Function

        With ads_document.Tables(0).Rows(0)

            For lesh_headings = 0 To 8
                d_address(lesh_headings) = ""
            Next

            If Not .IsNull("dely_address_name") Then d_address(1) = iu_format.ReplaceControls(.Item("dely_address_name"))
            If Not .IsNull("dely_address1") Then d_address(2) = iu_format.ReplaceControls(.Item("dely_address1"))
            If Not .IsNull("dely_address2") Then d_address(3) = iu_format.ReplaceControls(.Item("dely_address2"))
            If Not .IsNull("dely_address3") Then d_address(4) = iu_format.ReplaceControls(.Item("dely_address3"))
            If Not .IsNull("dely_post_town") Then d_address(5) = iu_format.ReplaceControls(.Item("dely_post_town"))
            If Not .IsNull("dely_county") Then d_address(6) = iu_format.ReplaceControls(.Item("dely_county"))
            If Not .IsNull("dely_country") Then d_address(7) = iu_format.ReplaceControls(.Item("dely_country"))
            If Not .IsNull("dely_post_code") Then d_address(8) = iu_format.ReplaceControls(.Item("dely_post_code"))

            ' The mode switch behaves as for the account address: either the mxl worksheet or the
            ' ByRef as_data string is changed, never both.
            If mst_print.blnUseExcel Then
                With mxl
                    .Cells.Replace(is_TagPrefix & "d_AddressName" & is_TagSuffix, d_address(1), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_Address1" & is_TagSuffix, d_address(2), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_Address2" & is_TagSuffix, d_address(3), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_Address3" & is_TagSuffix, d_address(4), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_PostTown" & is_TagSuffix, d_address(5), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_County" & is_TagSuffix, d_address(6), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_Country" & is_TagSuffix, d_address(7), , , True, , False, False)
                    .Cells.Replace(is_TagPrefix & "d_PostCode" & is_TagSuffix, d_address(8), , , True, , False, False)
                    If mst_print.Document_Type <> "QT" Then
                        ' Uses dely_tag_value and, like the account version, skips it for "QT"
                        ' documents and leaves the placeholder in place when the value is null.
                        If Not ads_document.Tables(0).Rows(0).IsNull("dely_tag_value") Then .Cells.Replace(is_TagPrefix & "d_AddressTag" & is_TagSuffix, ads_document.Tables(0).Rows(0).Item("dely_tag_value"), , , True, , False, False)
                    End If
                End With
            Else
                as_data = Replace(as_data, is_TagPrefix & "d_AddressName" & is_TagSuffix, d_address(1))
                as_data = Replace(as_data, is_TagPrefix & "d_Address1" & is_TagSuffix, d_address(2))
                as_data = Replace(as_data, is_TagPrefix & "d_Address2" & is_TagSuffix, d_address(3))
                as_data = Replace(as_data, is_TagPrefix & "d_Address3" & is_TagSuffix, d_address(4))
                as_data = Replace(as_data, is_TagPrefix & "d_PostTown" & is_TagSuffix, d_address(5))
                as_data = Replace(as_data, is_TagPrefix & "d_County" & is_TagSuffix, d_address(6))
                as_data = Replace(as_data, is_TagPrefix & "d_Country" & is_TagSuffix, d_address(7))
                as_data = Replace(as_data, is_TagPrefix & "d_PostCode" & is_TagSuffix, d_address(8))
                If mst_print.Document_Type <> "QT" Then
                    If Not .IsNull("dely_tag_value") Then as_data = Replace(as_data, is_TagPrefix & "d_AddressTag" & is_TagSuffix, iu_format.ReplaceControls(.Item("dely_tag_value")))
                End If
            End If

            ' Build full Address...
            ls_full_address = ""

            ' Same joining rule as the account address: empty delivery fields are skipped, and the
            ' separator depends on the output mode.
            For lesh_headings = 1 To 8
                If Len(d_address(lesh_headings)) > 0 Then
                    If ls_full_address = "" Then
                        ls_full_address = d_address(lesh_headings)
                    Else
                        If mst_print.blnUseExcel Then
                            ls_full_address = ls_full_address & vbLf & d_address(lesh_headings)
                        Else
                            If Right(ls_full_address, 1) = "," Then
                                ls_full_address = ls_full_address & is_NewLine & d_address(lesh_headings)
                            Else
                                ls_full_address = ls_full_address & is_NewLine & d_address(lesh_headings)
                            End If
                        End If
                    End If
                End If
            Next

            ' Fills d_EntireAddress separately from a_EntireAddress, so a template holding both
            ' blocks receives each address in its own place.
            If mst_print.blnUseExcel Then
                mxl.Cells.Replace(is_TagPrefix & "d_EntireAddress" & is_TagSuffix, ls_full_address, , , True, , False, False)
            Else
                as_data = Replace(as_data, is_TagPrefix & "d_EntireAddress" & is_TagSuffix, ls_full_address)
            End If

        End With

        Return 1

    End Function

End Class
