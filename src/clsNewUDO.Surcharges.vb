' Fills the surcharge section of an Excel template with the current document's surcharges. The
' surcharge rows are read into a DataSet, and each one gets its own copy of the template block
' between the Start_Surcharges and End_Surcharges tags, with its tags filled. A running balance
' starts at mdblTotalGross and changes with each surcharge. Before the first surcharge whose
' PRINT_SEQ reaches mintPretaxB4Seq, one Balance Due line holding the balance so far is inserted.
' Afterwards the template rows and tags are deleted, and the final balance fills any remaining
' EventualValue and EventualCreditor tags.
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class clsNewUDO

    ''' <summary>
    ''' Always returns 1; the result is the edited worksheet in mxl, and if the Start_Surcharges tag
    ''' is not found the sheet is left unchanged.
    ''' </summary>
    Private Function ReplaceSurcharges() As Integer
        Dim strSQL, strDescription, strClass, strSign As String
        Dim cn As New SqlConnection()
        Dim rsUDOs As DataRow
        Dim intCount, intCount1 As Integer
        Dim rng As Excel.Range
        Dim intLoopStart, intLoopEnd, intEventualCreditorRow As Integer
        Dim intSecondSurchargeRow, intDivide, intLoop2 As Integer
        ' Each surcharge adds or subtracts its SURCHARGE_VALUE here, so a gross of 1000 with a +50
        ' and a -20 surcharge ends at 1030.
        Dim dblTotalBalance As Double = mdblTotalGross
        ' Keeps the Balance Due line to at most one insertion; once True it also shifts every
        ' later surcharge block down by one row.
        Dim blnBalanceDue As Boolean = False

        strSQL = "SELECT S.SURCHARGE_CODE," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_REPLICA_SEQ," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_DETAIL," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_VALUE," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_CODE," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_PERCENTAGE," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_PRICE," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_QUANTITY," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_ISNEGATIVE," & vbCrLf
        ' Division name and account title come from the document header through the full document
        ' number, so they repeat on every row and row 0 can supply them after the loop.
        strSQL = strSQL & " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = (SELECT DIVISION FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @DOCUMENT_NO)) AS DIVISION_NAME," & vbCrLf
        strSQL = strSQL & " (SELECT ACCOUNT_TITLE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @DOCUMENT_NO) AS ACCOUNT_TITLE," & vbCrLf
        strSQL = strSQL & " M.PRINT_SEQ" & vbCrLf
        strSQL = strSQL & " FROM PCSDBA.D_DOCUMENT_SURCHARGES S" & vbCrLf
        strSQL = strSQL & " INNER JOIN PCSDBA.M_SURCHARGES M" & vbCrLf
        strSQL = strSQL & " ON M.COMPANY = S.COMPANY" & vbCrLf
        strSQL = strSQL & " AND M.SURCHARGE_CODE = S.SURCHARGE_CODE" & vbCrLf
        strSQL = strSQL & " WHERE S.DOCUMENT_LABEL = @DOCUMENT_LABEL" & vbCrLf
        ' DOCUMENT_NO takes the numeric tail of mstrDocumentNo from the fifth character on, while
        ' DOCUMENT_LABEL takes the first four characters; a non-numeric tail makes Convert.ToInt32
        ' throw before the query runs.
        strSQL = strSQL & " AND S.DOCUMENT_NO = " & CStr(Convert.ToInt32(Mid(mstrDocumentNo, 5))) & vbCrLf
        ' Blocks are laid out in this order, and the Balance Due line goes before the first row
        ' whose PRINT_SEQ reaches mintPretaxB4Seq, so ascending PRINT_SEQ matters.
        strSQL = strSQL & " ORDER BY M.PRINT_SEQ," & vbCrLf
        strSQL = strSQL & " S.SURCHARGE_REPLICA_SEQ"

        cn.ConnectionString = mdl.ConnectString
        cn.Open()
        ' The Try starts after the connection opens, so Finally closes it even when the query or
        ' an Excel call throws.
        Try
        Dim cmdSurcharges As New SqlCommand(strSQL, cn)
        cmdSurcharges.Parameters.AddWithValue("@DOCUMENT_NO", If(mstrDocumentNo, ""))
        cmdSurcharges.Parameters.AddWithValue("@DOCUMENT_LABEL", Left(mstrDocumentNo, 4))
        Dim adpReportTotals As New SqlDataAdapter
        Dim ds As New DataSet
        ds = New DataSet("dsSurcharges")
        adpReportTotals.SelectCommand = cmdSurcharges
        adpReportTotals.Fill(ds, "Surcharges")

        ' With zero rows the tag search still runs, so the empty template block and its tags are
        ' still deleted.
        intCount = ds.Tables(0).Rows.Count

        With mxl
            .Cells(1, 1).activate
            ' The search starts from A1 so that the first tag in the sheet is found.
            rng = .Cells.Find("<<" & strTagPrefix & "Start_Surcharges" & strTagSuffix & ">>", .ActiveCell, , , , Excel.XlSearchDirection.xlNext)
            If rng Is Nothing Then
                'do nothing
            Else
                rng.Activate()
                intLoopStart = rng.Row
                .Cells(1, 1).activate
                ' The end tag must exist whenever the start tag does, because this Find result is
                ' activated directly.
                .Cells.Find("<<" & strTagPrefix & "End_Surcharges" & strTagSuffix & ">>", .ActiveCell, , , , Excel.XlSearchDirection.xlNext).Activate
                intLoopEnd = .ActiveCell.Row
                ' Height of the template block, the rows strictly between the two tags; tags on
                ' rows 10 and 13 give 2.
                intDivide = intLoopEnd - intLoopStart - 1
                If intCount > 0 Then
                    For intCount1 = 0 To intCount - 1
                        rsUDOs = ds.Tables(0).Rows(intCount1)
                        If rsUDOs("PRINT_SEQ") >= mintPretaxB4Seq And intCount1 <= intCount - 1 Then
                            If blnBalanceDue = False Then
                                ' The last row of the blocks already written, so the line lands
                                ' right after them; with start 10, height 2 and one block done
                                ' this is 12, and the line goes into row 13.
                                intEventualCreditorRow = intLoopStart + intCount1 * intDivide
                                .Rows(intEventualCreditorRow + 1).Select()
                                .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                ' Copies the row now below the empty one, which is the first
                                ' template row, so the new line takes its layout before its text
                                ' is overwritten.
                                .Rows(intEventualCreditorRow + 2).copy()
                                .Cells(intEventualCreditorRow + 1, 1).select
                                .ActiveSheet.Paste()
                                .CutCopyMode = False
                                ' intLoopEnd follows the end tag down by the one inserted row.
                                .Cells(intEventualCreditorRow + 1, 2) = "Balance Due to <<EventualCreditor>> incl VAT"
                                intLoopEnd += 1
                                strDescription = "Selection"
                                ' Fills EventualValue in this line with the balance from the
                                ' surcharges placed before it.
                                ReplaceUDOtag(strDescription, "SurchargeValue", rsUDOs, "EventualValue", mstrPriceMask, False, False, "", False, dblTotalBalance.ToString, "", "")
                                ' For type "SI", a positive balance names the division as
                                ' creditor, and zero or negative names the account; any other type
                                ' names the account.
                                If mstrDocumentType = "SI" Then
                                    If dblTotalBalance > 0 Then
                                        ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "DIVISION_NAME", "", False, False, "", False, "", "", "")
                                    Else
                                        ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "ACCOUNT_TITLE", "", False, False, "", False, "", "", "")
                                    End If
                                Else
                                    ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "ACCOUNT_TITLE", "", False, False, "", False, "", "", "")
                                End If
                                .Cells(intEventualCreditorRow + 1, 6).select
                                With .Selection.Borders(Excel.XlBordersIndex.xlEdgeTop)
                                    .LineStyle = Excel.XlLineStyle.xlContinuous
                                    .Weight = Excel.XlBorderWeight.xlThin
                                    .ColorIndex = Excel.Constants.xlAutomatic
                                End With
                                blnBalanceDue = True
                            End If
                        End If
                        ' A block starts one row past the start tag, or two once the Balance Due
                        ' line has taken a row; with start 10, height 2 and the line already in,
                        ' index 2 goes to row 16.
                        If blnBalanceDue = True Then
                            intSecondSurchargeRow = ((intLoopStart + (intCount1 * intDivide)) + 2)
                        Else
                            intSecondSurchargeRow = ((intLoopStart + (intCount1 * intDivide)) + 1)
                        End If
                        .Rows(intSecondSurchargeRow).Select()
                        ' Each insert pushes the template rows and the end tag down one row, so
                        ' intLoopEnd is raised to keep pointing at the end tag.
                        For intLoop2 = 1 To intDivide
                            .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                            intLoopEnd += 1
                        Next
                        ' The template is always the intDivide rows just above the end tag, and
                        ' they are pasted into the fresh rows.
                        .Rows((CStr(intLoopEnd - 1) & ":" & CStr(intLoopEnd - intDivide))).Select()
                        .Selection.Copy()
                        .Cells(intSecondSurchargeRow, 1).activate()
                        .ActiveSheet.Paste()
                        .CutCopyMode = False
                        ' The new block is left selected for the ReplaceUDOtag calls that are
                        ' given "Selection".
                        .Rows((intSecondSurchargeRow & ":" & CStr((intSecondSurchargeRow + intDivide - 1)))).Select
                        strClass = rsUDOs("SURCHARGE_CODE")
                        strDescription = "Selection"
                        ' A SURCHARGE_ISNEGATIVE of 0 is an addition; any other value gets a
                        ' "Less: " prefix and a minus-prefixed mask, and it is subtracted from the
                        ' balance.
                        If rsUDOs("SURCHARGE_ISNEGATIVE") = 0 Then
                            strSign = "Add: "
                            ReplaceUDOtag(strDescription, "SurchargeValue", rsUDOs, "SURCHARGE_VALUE", mstrPriceMask, False, False, "", False, "", "", "")
                            dblTotalBalance = dblTotalBalance + rsUDOs("SURCHARGE_VALUE")
                        Else
                            strSign = "Less: "
                            ReplaceUDOtag(strDescription, "SurchargeValue", rsUDOs, "SURCHARGE_VALUE", "-" & mstrPriceMask, False, False, "", False, "", "", "")
                            dblTotalBalance = dblTotalBalance - rsUDOs("SURCHARGE_VALUE")
                        End If
                        ReplaceUDOtag(strDescription, "SurchargeDetails", rsUDOs, "SURCHARGE_DETAIL", "", False, False, "", False, "", strSign, "")
                    Next
                End If
                ' Deletes the template rows and the end tag row, intDivide + 1 rows, first;
                ' deleting the start tag row first would shift them and leave intLoopEnd stale.
                .Rows((CStr(intLoopEnd) & ":" & CStr(intLoopEnd - intDivide))).select
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
                .Rows((intLoopStart & ":" & CStr(intLoopStart))).Select
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
                If intCount > 0 Then
                    .Cells(1, 1).activate
                    ' After the block is gone, an EventualValue tag elsewhere in the sheet gets a
                    ' thin top border and then the final balance.
                    rng = .Cells.Find("<<" & strTagPrefix & "EventualValue" & strTagSuffix & ">>", .ActiveCell, , , , Excel.XlSearchDirection.xlNext)
                    If Not rng Is Nothing Then
                        .Cells(rng.Row, rng.Column).select()
                        With .Selection.Borders(Excel.XlBordersIndex.xlEdgeTop)
                            .LineStyle = Excel.XlLineStyle.xlContinuous
                            .Weight = Excel.XlBorderWeight.xlThin
                            .ColorIndex = Excel.Constants.xlAutomatic
                        End With
                    End If
                    strDescription = "Excel"
                    ' Row 0 supplies only the name columns, which are equal on every row.
                    rsUDOs = ds.Tables(0).Rows(0)
                    ReplaceUDOtag(strDescription, "EventualValue", rsUDOs, "EventualValue", mstrPriceMask, False, False, "", False, dblTotalBalance.ToString, "", "")
                    If mstrDocumentType = "SI" Then
                        If dblTotalBalance > 0 Then
                            ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "DIVISION_NAME", "", False, False, "", False, "", "", "")
                        Else
                            ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "ACCOUNT_TITLE", "", False, False, "", False, "", "", "")
                        End If
                    Else
                        ReplaceUDOtag(strDescription, "EventualCreditor", rsUDOs, "ACCOUNT_TITLE", "", False, False, "", False, "", "", "")
                    End If
                Else
                    ' With no surcharges, the creditor line is removed, and the row above it is
                    ' bordered from column 2 to the end of its contiguous cells: medium on the
                    ' outer edges, thin on top.
                    .Cells(1, 1).activate
                    rng = .Cells.Find("<<" & strTagPrefix & "EventualCreditor" & strTagSuffix & ">>", .ActiveCell, , , , Excel.XlSearchDirection.xlNext)
                    If rng Is Nothing Then
                    Else
                        rng.Activate()
                        intEventualCreditorRow = rng.Row
                        .Rows(intEventualCreditorRow).delete
                    ' After the delete, this is the row that sat directly above the removed line.
                    .Cells(intEventualCreditorRow - 1, 2).select
                    .Range(.Selection, .Selection.End(Excel.XlDirection.xlToRight)).Select()
                    With .Selection.Borders(Excel.XlBordersIndex.xlEdgeLeft)
                        .LineStyle = Excel.XlLineStyle.xlContinuous
                        .Weight = Excel.XlBorderWeight.xlMedium
                        .ColorIndex = Excel.Constants.xlAutomatic
                    End With
                    With .Selection.Borders(Excel.XlBordersIndex.xlEdgeTop)
                        .LineStyle = Excel.XlLineStyle.xlContinuous
                        .Weight = Excel.XlBorderWeight.xlThin
                        .ColorIndex = Excel.Constants.xlAutomatic
                    End With
                    With .Selection.Borders(Excel.XlBordersIndex.xlEdgeBottom)
                        .LineStyle = Excel.XlLineStyle.xlContinuous
                        .Weight = Excel.XlBorderWeight.xlMedium
                        .ColorIndex = Excel.Constants.xlAutomatic
                    End With
                    With .Selection.Borders(Excel.XlBordersIndex.xlEdgeRight)
                        .LineStyle = Excel.XlLineStyle.xlContinuous
                        .Weight = Excel.XlBorderWeight.xlMedium
                        .ColorIndex = Excel.Constants.xlAutomatic
                    End With
                    End If
                End If
            End If
        End With
        ' These are disposed only on the normal path; Finally only closes the connection.
        adpReportTotals.Dispose()
        ds.Dispose()
        Finally
        cn.Close()
        End Try
        Return 1
    End Function
End Class
