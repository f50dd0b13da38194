' Fills the surcharge section of an Excel print template with one copy of a template block per
' surcharge on a document, and keeps a running gross that ends in a final value and creditor line.
' The query rows drive a loop that copies the rows between the Start_Surcharges and End_Surcharges
' tags and fills their tags through ReplaceUDOtag. A subtotal row is inserted once, before the
' first surcharge whose print sequence reaches a configured threshold. The tag rows are then
' removed, and the EventualValue and EventualCreditor tags are either filled or, when there are no
' surcharges, the creditor row is deleted and the row above it is boxed.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports FenbeNix.Common.clsPrintShared
Imports Microsoft.Reporting.WinForms

Partial Public Class clsUDO

    ''' <summary>
    ''' Returns 1 on every path that returns, including when the start tag is missing and the sheet
    ''' is left unchanged. It works on mxl's active sheet and on the instance fields mdblTotalGross,
    ''' is_TagPrefix, is_TagSuffix and mst_print.
    ''' </summary>
    Public Function uf_ReplaceSurcharges( _
                                          ByVal dl As FenbeNix.Common.clsDatabaseLogon, _
                                          ByVal strDocNumber As String, _
                                          ByVal as_pricemask As String) As Integer

        Dim strSQL As String
        Dim sqlc_1 As New SqlConnection
        Dim drw_LoopRow As DataRow
    Dim strAction As String
    Dim strSurchargeCode As String
    Dim ll_count As Integer
    Dim ll_loop As Integer
    
    Dim rng As Excel.Range
    
    Dim ll_col As Integer
    
    Dim ll_row As Integer
    Dim ll_creditorRow As Integer
    Dim ll_start As Integer
    Dim ll_end As Integer
    Dim ll_totallines As Integer
    Dim ll_loop2 As Integer
    ' The running gross starts at the document's total gross and moves up or down with each
    ' surcharge in print order.
    Dim ldbl_EventualGross As Double = Me.mdblTotalGross
    Dim sort_order As Integer
    
    ' Surcharges whose PRINT_SEQ is at or above this threshold come after the inserted subtotal
    ' row.
    sort_order = FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXSS.PretaxSurchargesBeforeSeq

    Dim bFirstTotalsSheet As Boolean = False
    Dim strTemp As String
    
        ' Gets the document's surcharges together with the division name and account title of its
        ' document, sorted by print sequence and then by replica sequence, so the sheet shows them
        ' in that order.
        strSQL = "SELECT S.SURCHARGE_CODE,"                                  & vbCrLf
        strSQL += " S.SURCHARGE_REPLICA_SEQ,"                                & vbCrLf
        strSQL += " S.SURCHARGE_DETAIL,"                                     & vbCrLf
        strSQL += " S.SURCHARGE_VALUE,"                                      & vbCrLf
        strSQL += " S.SURCHARGE_CODE,"                                       & vbCrLf
        strSQL += " S.SURCHARGE_PERCENTAGE,"                                 & vbCrLf
        strSQL += " S.SURCHARGE_PRICE,"                                      & vbCrLf
        strSQL += " S.SURCHARGE_QUANTITY,"                                   & vbCrLf
        strSQL += " S.SURCHARGE_ISNEGATIVE,"                                 & vbCrLf
        strSQL += " (SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = (SELECT DIVISION FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @DocNumber)) AS DIVISION_NAME," & vbCrLf
        strSQL += " (SELECT ACCOUNT_TITLE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = @DocNumber) AS ACCOUNT_TITLE," & vbCrLf
        strSQL += " M.PRINT_SEQ"                                             & vbCrLf
        strSQL += " FROM PCSDBA.D_DOCUMENT_SURCHARGES S"                     & vbCrLf
        strSQL += " INNER JOIN PCSDBA.M_SURCHARGES M"                        & vbCrLf
        strSQL += " ON M.COMPANY = S.COMPANY"                                & vbCrLf
        strSQL += " AND M.SURCHARGE_CODE = S.SURCHARGE_CODE"                 & vbCrLf
        strSQL += " WHERE S.DOCUMENT_LABEL = @DocLabel"                      & vbCrLf
        ' The document number is split in two: the first four characters are the label, and the
        ' rest is read as an integer. For example, "ABCD0001234" gives label "ABCD" and number
        ' 1234. A non-numeric tail makes Convert.ToInt32 throw before the connection opens.
        strSQL += " AND S.DOCUMENT_NO = " & CStr(Convert.ToInt32(Mid(strDocNumber, 5))) & vbCrLf
        strSQL += " ORDER BY M.PRINT_SEQ,"                                   & vbCrLf
        strSQL += " S.SURCHARGE_REPLICA_SEQ" 

        sqlc_1.ConnectionString = dl.ConnectString
        sqlc_1.Open()
        Try

        Dim sqlcmd_1 As New SqlCommand(strSQL, sqlc_1)
        sqlcmd_1.Parameters.AddWithValue("@DocNumber", strDocNumber)
        ' @DocNumber, used by the two subqueries, keeps the full string, while @DocLabel holds
        ' only its first four characters.
        sqlcmd_1.Parameters.AddWithValue("@DocLabel", Left(strDocNumber, 4))
        Dim sqlda_1 As New SqlDataAdapter
        Dim ds_1 As New DataSet
    
        ds_1 = New DataSet("dsSurcharges")
        
        'Get the necessary Data
        sqlda_1.SelectCommand = sqlcmd_1
        sqlda_1.Fill(ds_1, "Surcharges")
        
        ll_count = ds_1.Tables(0).Rows.Count()
  
        With mxl
            .Cells(1, 1).activate
            ' Searching from A1 finds the start tag. Its row bounds the template block from above.
            rng = .Cells.Find(is_TagPrefix & "Start_Surcharges" & is_TagSuffix, .ActiveCell)
            
            If rng Is Nothing Then
                sqlc_1.Close()
                Return 1
            End If
            
            rng.Activate()
            ll_start = rng.Row
            
            .Cells(1, 1).activate
            .Cells.Find(is_TagPrefix & "End_Surcharges" & is_TagSuffix, .ActiveCell).Activate
            ll_end = .ActiveCell.Row
            
            ' Counts only the template rows strictly between the two tag rows. For example, start
            ' row 10 and end row 13 give a block of 2 rows.
            ll_totallines = ll_end - ll_start - 1
            
            If ll_count > 0 Then
                For ll_loop = 0 To ll_count - 1
                    drw_LoopRow = ds_1.Tables(0).Rows.Item(ll_loop)
                    
                    ' The subtotal row is added at most once, just before the first surcharge that
                    ' reaches the threshold, since bFirstTotalsSheet then stays True.
                    If drw_LoopRow("PRINT_SEQ") >= sort_order And (ll_loop <= ll_count - 1) Then
                        If Not bFirstTotalsSheet Then
                            
                            ' This is where the current surcharge block would start. The subtotal
                            ' goes into the row just after it, ahead of this surcharge.
                            ll_row = ll_start + ll_loop * ll_totallines
                            ' Inserts an empty row and fills it with the formatting and tags of
                            ' the row below. The new text in column 2 then brings in the
                            ' EventualCreditor tag.
                            .Rows(ll_row + 1).Select
                            .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                            .Rows(ll_row + 2).copy
                            .Cells(ll_row + 1, 1).select
                            .ActiveSheet.Paste()
                            .CutCopyMode = False
                            
                            .Cells(ll_row + 1, 2) = "Balance Due to <<EventualCreditor>> incl VAT"
                            
                            ' The insert pushes the end tag down one row, so ll_end must follow it
                            ' or the later copies would take the wrong rows.
                            ll_end = ll_end + 1
                            
                            strAction = "Selection"
                            ' Fills the subtotal row with the gross as it stands before this
                            ' surcharge, passing the running total as an explicit value.
                            Me.ReplaceUDOtag(dl, strAction, "SurchargeValue", drw_LoopRow, "EventualValue", as_pricemask, _
                                False, False, "", False, ldbl_EventualGross.ToString(), "", "", False)
                            
                            ' For SI documents a positive gross names the division, and any other
                            ' gross names the account title. Every other document type always uses
                            ' the account title.
                            If mst_print.Document_Type = "SI" Then
                                If ldbl_EventualGross > 0 Then
                                    Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "DIVISION_NAME", "", _
                                        False, False, "", False, "", "", "", False)
                                Else
                                    Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "ACCOUNT_TITLE", "", _
                                        False, False, "", False, "", "", "", False)
                                End If
                            Else
                                Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "ACCOUNT_TITLE", "", _
                                    False, False, "", False, "", "", "", False)
                            End If
                            
                            ' Draws a thin top rule on column 6 of the subtotal row.
                            .Cells(ll_row + 1, 6).select
                            With .Selection.Borders(Excel.XlBordersIndex.xlEdgeTop)
                                .LineStyle = Excel.XlLineStyle.xlContinuous
                                .Weight = Excel.XlBorderWeight.xlThin
                                .ColorIndex = Excel.Constants.xlAutomatic
                            End With
                            bFirstTotalsSheet = True
                        End If
                    End If
                        
                    ' Once the subtotal row exists, every later block starts one row lower.
                    If bFirstTotalsSheet Then
                        ll_row = ll_start + ll_loop * ll_totallines + 2
                    Else
                        ll_row = ll_start + ll_loop * ll_totallines + 1
                    End If
                    
                    .Rows(ll_row).Select
                    
                    ' Each inserted row pushes the template block and the end tag down. In the
                    ' example (start 10, end 13, 2 rows), the first pass inserts at row 11 and the
                    ' end tag moves to 15.
                    For ll_loop2 = 1 To ll_totallines
                        .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                        ll_end = ll_end + 1
                    Next
                    
                    ' Copies the template block, which now sits just above the end tag (rows 13:14
                    ' in the example), into the empty rows (11:12). The template stays in place
                    ' for the next surcharge.
                    .Rows(ll_end - 1 & ":" & ll_end - ll_totallines).Select
                    .Selection.Copy()
                    .Cells(ll_row, 1).activate
                    .ActiveSheet.Paste()
                    .CutCopyMode = False
                    ' Leaves the freshly pasted block selected, so the "Selection" calls below
                    ' replace tags only inside this surcharge's rows.
                    .Rows(ll_row & ":" & ll_row + ll_totallines - 1).Select
                
                    strSurchargeCode = drw_LoopRow("SURCHARGE_CODE")
                    strAction = "Selection"
                    
                    ' A zero flag adds the value and labels the detail "Add: ". Any other flag
                    ' subtracts the value, prefixes the mask with "-" and labels it "Less: ". For
                    ' example, a gross of 1000 with +50 and then −30 ends at 1020.
                    If drw_LoopRow("SURCHARGE_ISNEGATIVE") = 0 Then
                        strTemp = "Add: "
                        Me.ReplaceUDOtag(dl, strAction, "SurchargeValue", drw_LoopRow, "SURCHARGE_VALUE", as_pricemask, _
                            False, False, "", False, "", "", "", False)
                        ldbl_EventualGross = ldbl_EventualGross + drw_LoopRow("SURCHARGE_VALUE")    
                    Else
                        strTemp = "Less: "
                        Me.ReplaceUDOtag(dl, strAction, "SurchargeValue", drw_LoopRow, "SURCHARGE_VALUE", "-" & as_pricemask, _
                            False, False, "", False, "", "", "", False)
                        ldbl_EventualGross = ldbl_EventualGross - drw_LoopRow("SURCHARGE_VALUE")
                    End If

                    ' The strTemp prefix is passed along with the detail text for the
                    ' SurchargeDetails tag.
                    Me.ReplaceUDOtag(dl, strAction, "SurchargeDetails", drw_LoopRow, "SURCHARGE_DETAIL", "", _
                    False, False, "", False, "", strTemp, "", False)
                Next
            End If
            
            ' Removes the leftover template rows and the end tag row, which is T+1 rows in all,
            ' and then the start tag row. Only the filled blocks remain.
            .Rows(ll_end & ":" & ll_end - ll_totallines).Select
            .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
            .Rows(ll_start).Select
            .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
            
            If ll_count > 0 Then
                .Cells(1, 1).activate
                ' Draws a thin rule above the cell holding the final value tag, if the template
                ' has one.
                rng = .Cells.Find(is_TagPrefix & "EventualValue" & is_TagSuffix, .ActiveCell)
                If Not rng Is Nothing Then
                    .Cells(rng.Row, rng.Column).select
                    With .Selection.Borders(Excel.XlBordersIndex.xlEdgeTop)
                        .LineStyle = Excel.XlLineStyle.xlContinuous
                        .Weight = Excel.XlBorderWeight.xlThin
                        .ColorIndex = Excel.Constants.xlAutomatic
                    End With
                End If
                strAction = "Excel"
                ' Any row serves as the source for the division name and account title, since
                ' every row carries the same subquery values. The first row is used.
                drw_LoopRow = ds_1.Tables(0).Rows.Item(0)
                ' The action switches to "Excel" so that the final gross and creditor tags are
                ' filled outside the surcharge blocks.
                Me.ReplaceUDOtag(dl, strAction, "EventualValue", drw_LoopRow, "EventualValue", as_pricemask, _
                    False, False, "", False, ldbl_EventualGross.ToString(), "", "", False)
                    
                If mst_print.Document_Type = "SI" Then
                    If ldbl_EventualGross > 0 Then
                        Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "DIVISION_NAME", "", _
                            False, False, "", False, "", "", "", False)
                    Else
                        Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "ACCOUNT_TITLE", "", _
                            False, False, "", False, "", "", "", False)
                    End If
                Else
                    Me.ReplaceUDOtag(dl, strAction, "EventualCreditor", drw_LoopRow, "ACCOUNT_TITLE", "", _
                        False, False, "", False, "", "", "", False)
                End If
                    
            Else
                .Cells(1, 1).activate
                ' With no surcharges, the creditor line has nothing to report, so its row is
                ' deleted. ll_creditorRow stays 0 if the tag is absent.
                rng = .Cells.Find(is_TagPrefix & "EventualCreditor" & is_TagSuffix, .ActiveCell)
                If Not rng Is Nothing Then
                    rng.Activate()
                    ll_creditorRow = rng.Row
                    .Rows(ll_creditorRow).delete
                End If
                
                ' Finds the last row and the last column that hold any value by searching
                ' backwards from the sheet's last cell. The column bounds the box drawn below.
                .Cells(.Cells.Find("*", .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell), , , Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlPrevious).Row, _
                            .Cells.Find("*", .ActiveCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell), , , Excel.XlSearchOrder.xlByColumns, Excel.XlSearchDirection.xlPrevious).Column).Select
                ll_col = .ActiveCell.Column
                
                If ll_creditorRow > 0 Then
                ' After the delete, the row above the removed creditor row gets medium left, right
                ' and bottom edges and a thin top edge, running from column 2 to the last used
                ' column.
                .Range(.Cells(ll_creditorRow - 1, 2), .Cells(ll_creditorRow - 1, ll_col)).Select()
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
        End With
        
        ' Close the database connection

        sqlda_1 = Nothing
        ds_1 = Nothing
        Finally
        ' Closes the connection on every path, including after an exception or the early return.
        sqlc_1.Close()
        End Try

        Return 1
    
End Function

End Class
