' Fills print templates. uf_MatrixItems groups an item table by parent document, group and matrix
' code, and lays each group out as a grid: ATTRIBUTE_1 values form the column headings and
' ATTRIBUTE_2 values form the rows. It renders every grid row by substituting M_ tags in a text
' template through uf_AddMatrixRow. The two works-order methods work on the Excel object in mxl
' instead. Each finds a block marked by start and end tags, repeats the rows between the tags once
' per dataset row, fills each copy's tags from that row, and then deletes the tags and the
' template rows. Both paths do their tag substitution through ReplaceUDOtag.
Imports FenbeNix.Common
Imports FenbeNix.Common.clsPrintShared
Imports FenbeNix.Net.modDataUtils
Imports FenbeNix.Net.ssFunctions
Imports FenbeNix.Net.ssStrings
Imports System.Xml
Imports System.Data.SqlClient
Imports Microsoft.Office.Core
Imports ADODB
Imports System.Data.SQLite
Imports FenbeNix.Common.FuncProg
Imports mshtml
Imports Microsoft.Reporting.WinForms

Partial Public Class clsUDO
#Region "Word and Excel Style Formatting"
#End Region
    ''' <summary>
    ''' Builds as_data from as_Start, then one rendered as_Middle for each heading or detail row,
    ''' then as_End, and returns 1. Rows are grouped by ITEM_PARENT_DOCUMENT_NO, then by GROUP_ID
    ''' and MATRIX_CODE. Groups whose MATRIX_CODE is null produce no output.
    ''' </summary>
    Public Function uf_MatrixItems(dl As clsDatabaseLogon, ads_document As DataSet, as_Start As String, as_Middle As String, as_End As String, ast_print As stPrint, ByRef as_data As String, as_quantitymask As String, as_pricemask As String, ai_columns As Integer, as_datemask As String) As Integer

        Dim dr_DocumentHeader As DataRow, dr_header As DataRow, dr_LineHeader As DataRow, dr_Matrix As DataRow
        Dim ls_datemask As String = "dd MMM yyyy", ls_documenttype As String
        Dim lds_copy As DataTable, lds_order As DataView, lds_Header, lds_MatrixLines, lds_LineHeader, lds_temp, lds_Attributes, lds_Details, lds_Matrix As DataTable
        Dim li_row, li_col, ll_columncounter, ll_row As Integer
        Dim lb_toomanycolumns, lb_rowused As Boolean
        Dim ls_netprice As String = "", ld_totalqty As Double
        Dim ls_linevalue As String = ""
        Dim ls_MatrixCode As String
        Dim cMatrixRow As clsMatrixRow = Nothing
        as_data = as_Start
        dr_DocumentHeader = ids_Document.Tables(0).Rows(0)
        ls_documenttype = dr_DocumentHeader("document_type")
        ' Works on a copy, so the null replacements below do not alter the caller's table.
        lds_copy = ads_document.Tables(0).Copy
        'find the gouping fields
        For li_row = 0 To lds_copy.Rows.Count - 1
            dr_header = lds_copy.Rows(li_row)
            ' A null parent number becomes a single space and a null reference becomes an empty
            ' string. The distinct list and the quoted filter below then treat them as ordinary
            ' values, and all items without a parent document fall into one " " group.
            If dr_header.IsNull("ITEM_PARENT_DOCUMENT_NO") Then
                dr_header("ITEM_PARENT_DOCUMENT_NO") = " "
            End If
            If dr_header.IsNull("ITEM_PARENT_REFERENCE") Then
                dr_header("ITEM_PARENT_REFERENCE") = ""
            End If
        Next
        lds_order = New DataView(lds_copy)
        ' ToTable(True, ...) returns the distinct parent document numbers, and each one drives one
        ' pass of the outer loop.
        lds_Header = lds_order.ToTable(True, {"ITEM_PARENT_DOCUMENT_NO"})
        Try
        Catch ex As Exception
        End Try

        'print item lines
        For li_row = 0 To lds_Header.Rows.Count - 1
            dr_header = lds_Header.Rows(li_row)

            ' lb_rowused lets only the first detail row printed for this parent document carry its
            ' reference and despatch number.
            lb_rowused = False
            lds_order = New DataView(lds_copy)
            ' The parent number is quoted into the filter text, so the filter matches the exact
            ' string, including the " " placeholder.
            lds_order.RowFilter = "ITEM_PARENT_DOCUMENT_NO = '" & dr_header(0) & "'"
            lds_order.Sort = "MATRIX_CODE"
            lds_MatrixLines = lds_order.ToTable



            'Now get the lines for this Matrix Code
            lds_order = New DataView(lds_MatrixLines)
            ' Each distinct GROUP_ID and MATRIX_CODE pair is one matrix block.
            lds_LineHeader = lds_order.ToTable(True, {"GROUP_ID", "MATRIX_CODE"})

            For li_col = 0 To lds_LineHeader.Rows.Count - 1
                dr_LineHeader = lds_LineHeader.Rows(li_col)

                'For each ID that is part of this group
                lds_order = New DataView(lds_MatrixLines)
                ' GROUP_ID is inserted unquoted, unlike the text filters. The block's rows are
                ' selected by group alone, and MATRIX_CODE is only tested afterwards.
                lds_order.RowFilter = "GROUP_ID = " & dr_LineHeader(0) & ""
                lds_order.Sort = "MATRIX_CODE"
                lds_temp = lds_order.ToTable


                '***********************************************************
                ' Need to check to see if Matrix is correctly defined
                '***********************************************************

                If Not dr_LineHeader.IsNull("MATRIX_CODE") Then
                    'This Matrix has a code so keep going

                    'Heading row with the column attributes
                    lds_order = New DataView(lds_temp)
                    ' The distinct ATTRIBUTE_1 values become the column headings, in the order
                    ' ToTable returns them.
                    lds_Attributes = lds_order.ToTable(True, {"ATTRIBUTE_1"})
                    lb_toomanycolumns = False
                    ' When there are more distinct headings than ai_columns, the heading row is
                    ' skipped, but the detail rows below are still built.
                    If lds_Attributes.Rows.Count > ai_columns Then
                        lb_toomanycolumns = True
                    End If
                    If Not lb_toomanycolumns Then
                        cMatrixRow = New clsMatrixRow(ai_columns)
                        For ll_columncounter = 0 To lds_Attributes.Rows.Count - 1
                            ' m_Col is filled from index 1, so heading n goes to column n.
                            cMatrixRow.m_Col(ll_columncounter + 1) = lds_Attributes.Rows(ll_columncounter).Item("ATTRIBUTE_1")
                        Next
                        ' Heading rows are rendered with the bold flag set.
                        as_data += uf_AddMatrixRow(dl, cMatrixRow, as_Middle, ai_columns, True)
                    End If

                    'Extract the details
                    lds_order = New DataView(lds_temp)
                    ' Each distinct combination of ATTRIBUTE_2, description and price becomes one
                    ' detail row. Because the filter below matches on ATTRIBUTE_2 alone, two
                    ' combinations that share an ATTRIBUTE_2 each pick up every item with that
                    ' ATTRIBUTE_2.
                    lds_Details = lds_order.ToTable(True, {"ATTRIBUTE_2", "PRINT_DESCRIPTION", "ITEM_PRICE"})
                    For ll_columncounter = 0 To lds_Details.Rows.Count - 1
                        dr_Matrix = lds_Details.Rows(ll_columncounter)

                        cMatrixRow = New clsMatrixRow(ai_columns)
                        'Build up Row object for this row
                        lds_order = New DataView(lds_temp)
                        lds_order.RowFilter = "ATTRIBUTE_2 = '" & dr_Matrix(0) & "'"
                        lds_order.Sort = "ITEM_ID" 'Sort this into item order so that they print in item order 
                        lds_Matrix = lds_order.ToTable

                        ' Only the first detail row of a block can carry the reference and
                        ' despatch number, and lb_rowused narrows this to the first block of the
                        ' parent document.
                        If ll_columncounter = 0 Then
                            If lb_rowused = False Then
                                cMatrixRow.m_Ref = lds_Matrix.Rows(ll_columncounter).Item("ITEM_PARENT_REFERENCE")
                                cMatrixRow.m_Despatch_No = lds_Matrix.Rows(ll_columncounter).Item("ITEM_PARENT_DOCUMENT_NO")
                                lb_rowused = True
                            End If
                        End If

                        ' Reset for each detail row; quantities accumulate across that row's
                        ' items.
                        ld_totalqty = 0
                        'Find row for that cell
                        For ll_row = 0 To lds_Matrix.Rows.Count - 1
                            'get the quantity
                            If ll_row = 0 Then
                                'Only do this once per clsMatrixRow
                                ls_MatrixCode = lds_Matrix.Rows(ll_row).Item("ITEM_ID")
                                ' The printed code is rebuilt from the first item's ITEM_ID in
                                ' ITEM_ID order: ssLeftOfChar's part for "/", then a "/", then
                                ' ssBetweenTwoChars's part for "/".
                                ls_MatrixCode = ssLeftOfChar(ls_MatrixCode, "/") & "/" & ssBetweenTwoChars(ls_MatrixCode, "/")
                                cMatrixRow.m_Code = ls_MatrixCode
                                cMatrixRow.m_Desc = lds_Matrix.Rows(ll_row).Item("PRINT_DESCRIPTION")
                            End If
                            ' Quantities are placed by position in ITEM_ID order, item k into
                            ' column k, rather than by matching the item's ATTRIBUTE_1 to a
                            ' heading.
                            cMatrixRow.m_Col(ll_row + 1) = lds_Matrix.Rows(ll_row).Item("QUANTITY")
                            ld_totalqty += lds_Matrix.Rows(ll_row).Item("QUANTITY")
                            If lds_Matrix.Rows(ll_row).IsNull("PRICE_BEFORE_DISCOUNT") Then
                                ls_netprice = Format(0, as_pricemask)
                                ls_linevalue = Format(0, as_pricemask)
                            Else
                                ls_netprice = Format(lds_Matrix.Rows(ll_row).Item("PRICE_BEFORE_DISCOUNT"), as_pricemask)
                                ' Unit price and line value are overwritten for each item, so
                                ' after the loop they come from the last item. For example,
                                ' quantities 2 and 3 with a last price of 5 give Qty 5, Unit 5 and
                                ' Total 25. If the last item's price is null, both show a
                                ' formatted zero.
                                ls_linevalue = Format(ld_totalqty * lds_Matrix.Rows(ll_row).Item("PRICE_BEFORE_DISCOUNT"), as_pricemask)
                            End If

                        Next
                        cMatrixRow.m_Qty = Format(ld_totalqty, as_quantitymask)
                        cMatrixRow.m_Unit = ls_netprice
                        cMatrixRow.m_Total = ls_linevalue

                        ' Detail rows are rendered without bold.
                        as_data += uf_AddMatrixRow(dl, cMatrixRow, as_Middle, ai_columns, False)
                    Next
                Else
                    'This row doesn't have a matrix code defined but maybe a post code's amount.  It will be printed in the cost section
                    'So skip this line.
                End If

            Next
        Next
        ' as_End closes the output even when no rows were produced.
        as_data += as_End
        Return 1

    End Function
    ''' <summary>
    ''' Returns the as_data template with this row's M_ tags replaced. The function's own result
    ''' variable is passed to every ReplaceUDOtag call, so each replacement works on the text left
    ''' by the previous one.
    ''' </summary>
    Public Function uf_AddMatrixRow(dl As clsDatabaseLogon, cMR As clsMatrixRow, as_data As String, ai_columns As Integer, blnBold As Boolean) As String
        Dim i As Integer

        uf_AddMatrixRow = as_data
        ' Each call passes Nothing for the data row and the clsMatrixRow field value in the value
        ' argument.
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Comment", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Comment, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Desp", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Despatch_No, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Ref", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Ref, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Code", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Code, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Desc", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Desc, "", "", True)
        'Having done the item descriptions, carry out a replace for each row (columns)
        For i = 1 To ai_columns
            ' A cell holding exactly "0" is blanked, so zero quantities print empty.
            If cMR.m_Col(i) = "0" Then
                cMR.m_Col(i) = ""
            End If
            If blnBold Then
                ' The bold marker is added after the zero check, so a blanked heading cell becomes
                ' the marker alone.
                cMR.m_Col(i) = IS_BOLD & cMR.m_Col(i)
            End If
            ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Col" & i.ToString, Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Col(i), "", "", True)
        Next
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Qty", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Qty, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Unit", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Unit, "", "", True)
        ReplaceUDOtag(dl, uf_AddMatrixRow, "M_Total", Nothing, "DummyQueryEndField", "", False, False, "", False, cMR.m_Total, "", "", True)


        Return uf_AddMatrixRow


    End Function

    ''' <summary>
    ''' Expands the Start_Updates/End_Updates block in mxl once per row of
    ''' GetWorksOrderUpdateDataset and fills each copy's tags. Returns True when finished or when
    ''' there is no start tag. Any exception is swallowed and gives False, and the sheet may already
    ''' be partly changed when that happens.
    ''' </summary>
    Public Function ReplaceWorksOrderUpdateTags(dl As clsDatabaseLogon, strDocNumber As String, as_datemask As String, as_pricemask As String) As Boolean
        Dim blnReturn As Boolean = False

        Try
            'Get the tag row
            Dim rowStart As Microsoft.Office.Interop.Excel.Range = Nothing
            Dim lxlRow, intSubRows, intCount, intEndLastRow As Integer
            ' The dataset is fetched before the tag search, so it is queried even when the sheet
            ' has no update block.
            Dim ds As DataSet = GetWorksOrderUpdateDataset(dl, strDocNumber)
            Dim dr As DataRow
            Dim intSubRow As Short
            Dim strSub As String
            intCount = ds.Tables(0).Rows.Count

            With mxl
                ' Both searches start from cell A1, so each tag is the first match Find reaches
                ' from there.
                .Cells(1, 1).activate
                rowStart = .Cells.Find(is_TagPrefix + "Start_Updates" + is_TagSuffix, .ActiveCell, , , , Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, , , )
                If rowStart Is Nothing Then
                    Return True
                End If
                rowStart.Activate()
                lxlRow = rowStart.Row
                .Cells(1, 1).activate
                ' If the end tag is missing, Find returns Nothing and Activate throws into the
                ' catch.
                .Cells.Find(is_TagPrefix + "End_Updates" + is_TagSuffix, .ActiveCell, , , , Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, , , ).Activate()
                intEndLastRow = .ActiveCell.Row
                ' The template height is the number of rows strictly between the tags. For
                ' example, a start tag at row 10 and an end tag at row 13 give intSubRows = 2
                ' (rows 11 and 12).
                intSubRows = intEndLastRow - lxlRow - 1

                If intCount > 0 Then
                    'Insert the rows we need and copy the format down
                    For i = 0 To intCount - 1
                        dr = ds.Tables(0).Rows(i)
                        ' Copies are stacked directly under the start tag. With a start row of 10
                        ' and intSubRows of 2, copy 0 goes to row 11 and copy 1 to row 13.
                        Dim thisRow As Integer = (lxlRow) + (i * intSubRows) + 1

                        .Rows(thisRow).Select
                        ' Inserting blank rows at thisRow pushes the template and the end tag
                        ' down, and intEndLastRow follows the end tag. In the example, after the
                        ' first insert the template sits at rows 13 to 14 and the end tag at row
                        ' 15.
                        For intSubRow = 1 To intSubRows
                            .Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                            intEndLastRow += 1
                        Next
                        ' Select the range to copy
                        .Rows(intEndLastRow - 1 & ":" & intEndLastRow - intSubRows).Select    ' Select what to copy
                        .Selection.Copy()                            ' Copy the selection to the clipboard
                        .Cells(thisRow, 1).activate                    ' Activate the cell to paste into
                        .ActiveSheet.Paste() ' Paste from the copy
                        .CutCopyMode = False                    ' End the marching ants
                        .Rows(thisRow & ":" & thisRow + intSubRows - 1).Select    ' Select the pasted rows

                        ' The pasted copy is left selected, and the text "Selection" is passed as
                        ' the target of each replacement below.
                        strSub = "Selection"
                        ' Rows whose first column is 1 fill the update header tags from the row,
                        ' using as_datemask for the dates. Other rows pass a space, or "made from"
                        ' for UpdateEndDate, in the value argument, with no mask.
                        If dr(0) = 1 Then
                            ReplaceUDOtag(dl, strSub, "UpdateNumber", dr, "UpdateNumber", "", False, False, "", False, "", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateDate", dr, "UpdateDate", as_datemask, False, False, "", False, "", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateStartDate", dr, "UpdateStartDate", as_datemask, False, False, "", False, "", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateEndDate", dr, "UpdateEndDate", as_datemask, False, False, "", False, "", "", "", False)
                        Else
                            ReplaceUDOtag(dl, strSub, "UpdateNumber", dr, "UpdateNumber", "", False, False, "", False, " ", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateDate", dr, "UpdateDate", "", False, False, "", False, " ", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateStartDate", dr, "UpdateStartDate", "", False, False, "", False, " ", "", "", False)
                            ReplaceUDOtag(dl, strSub, "UpdateEndDate", dr, "UpdateEndDate", "", False, False, "", False, "made from", "", "", False)
                        End If
                        ' Item tags are filled for every row; only UpdateItemPrice uses a mask,
                        ' as_pricemask.
                        ReplaceUDOtag(dl, strSub, "UpdateComments", dr, "UpdateComments", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemID", dr, "UpdateItemID", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemSeq", dr, "UpdateItemSeq", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemDescription", dr, "UpdateItemDescription", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemQtyBefore", dr, "UpdateItemQtyBefore", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemQtyMade", dr, "UpdateItemQtyMade", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemQtyAfter", dr, "UpdateItemQtyAfter", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemUoM", dr, "UpdateItemUoM", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "UpdateItemPrice", dr, "UpdateItemPrice", as_pricemask, False, False, "", False, "", "", "", False)

                    Next
                End If

                ' This deletes the end tag row and the template rows above it (rows 15 to 17 after
                ' two copies in the example), then the start tag row. Deleting the lower block
                ' first keeps lxlRow pointing at the start tag. With an empty dataset, only the
                ' tags and the template are removed.
                .Rows(intEndLastRow & ":" & intEndLastRow - intSubRows).Select
                .Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)
                .Rows(lxlRow).Select
                .Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)
            End With
            ds = Nothing
            blnReturn = True
        Catch ex As Exception

        End Try
        Return blnReturn

    End Function

    ''' <summary>
    ''' Uses the same row-copy scheme as ReplaceWorksOrderUpdateTags, for the
    ''' Start_MadeFrom/End_MadeFrom block filled from GetWorksOrderMadeFromDataset. Each copy gets
    ''' the five MadeFrom tags from its row, with no masks. Returns True if the start tag is absent,
    ''' and False if any step throws.
    ''' </summary>
    Public Function ReplaceWorksOrderMadeFromTags(dl As clsDatabaseLogon, strDocNumber As String) As Boolean
        Dim blnReturn As Boolean = False

        Try
            'Get the tag row
            Dim rowStart As Microsoft.Office.Interop.Excel.Range = Nothing
            Dim lxlRow, intSubRows, intCount, intEndLastRow As Integer
            Dim ds As DataSet = GetWorksOrderMadeFromDataset(dl, strDocNumber)
            Dim dr As DataRow
            Dim intSubRow As Short
            Dim strSub As String
            intCount = ds.Tables(0).Rows.Count

            With mxl
                .Cells(1, 1).activate
                rowStart = .Cells.Find(is_TagPrefix + "Start_MadeFrom" + is_TagSuffix, .ActiveCell, , , , Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, , , )
                If rowStart Is Nothing Then
                    Return True
                End If
                rowStart.Activate()
                lxlRow = rowStart.Row
                .Cells(1, 1).activate
                ' A missing end tag makes Find return Nothing, and Activate then throws into the
                ' catch.
                .Cells.Find(is_TagPrefix + "End_MadeFrom" + is_TagSuffix, .ActiveCell, , , , Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, , , ).Activate()
                intEndLastRow = .ActiveCell.Row
                intSubRows = intEndLastRow - lxlRow - 1

                If intCount > 0 Then
                    'Insert the rows we need and copy the format down
                    For i = 0 To intCount - 1
                        dr = ds.Tables(0).Rows(i)
                        ' Copy i lands i * intSubRows rows below the row after the start tag, as
                        ' in the update block.
                        Dim thisRow As Integer = (lxlRow) + (i * intSubRows) + 1

                        .Rows(thisRow).Select
                        For intSubRow = 1 To intSubRows
                            .Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                            intEndLastRow += 1
                        Next
                        ' Select the range to copy
                        .Rows(intEndLastRow - 1 & ":" & intEndLastRow - intSubRows).Select    ' Select what to copy
                        .Selection.Copy()                            ' Copy the selection to the clipboard
                        .Cells(thisRow, 1).activate                    ' Activate the cell to paste into
                        .ActiveSheet.Paste() ' Paste from the copy
                        .CutCopyMode = False                    ' End the marching ants
                        .Rows(thisRow & ":" & thisRow + intSubRows - 1).Select    ' Select the pasted rows

                        strSub = "Selection"
                        ReplaceUDOtag(dl, strSub, "MadeFromItemID", dr, "MadeFromItemID", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "MadeFromDescription", dr, "MadeFromDescription", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "MadeFromQty", dr, "MadeFromQty", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "MadeFromUnits", dr, "MadeFromUnits", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strSub, "MadeFromItemDefaultLocation", dr, "MadeFromItemDefaultLocation", "", False, False, "", False, "", "", "", False)
                    Next
                End If

                ' Removes the template and end tag first, then the start tag, so lxlRow still
                ' refers to the start tag when it is deleted.
                .Rows(intEndLastRow & ":" & intEndLastRow - intSubRows).Select
                .Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)
                .Rows(lxlRow).Select
                .Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)
            End With
            ds = Nothing
            blnReturn = True
        Catch ex As Exception

        End Try
        Return blnReturn

    End Function

End Class
