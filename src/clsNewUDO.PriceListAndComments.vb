' Fills tag placeholders in an Excel sheet, or in a plain text string, with values from data rows.
' ReplacePriceListItems copies the block of template rows between the Start_List and End_List tags
' once for each row of the first table in mdsDocument, then fills each copy. ReplaceComments reads
' comment rows from the database and fills the comment tags. Both work through ReplaceUDOtag,
' which builds each tag as strTagPrefix, field name, strTagSuffix and replaces it in the Excel
' selection or whole sheet through mxl, or in the passed string. The field blnFirstDateHadData
' links two ReplaceUDOtag calls for a date pair, so the first date of a pair must be filled before
' the second.
Imports Microsoft.Office.Interop

Imports FenbeNix.Common


Partial Public Class clsNewUDO

    ''' <summary>
    ''' Expands the price list template: each item gets its own copy of the template rows, filled
    ''' from its DataRow. Returns 0 when there is no start tag or any step fails; on success it
    ''' returns True converted to Integer, which VB gives as -1.
    ''' </summary>
    Private Function ReplacePriceListItems() As Integer
        Dim blnOK As Boolean = False

        Dim rngSearchRange As Excel.Range
        Dim i As Integer
        Dim intNumberOfItems As Integer
        Dim intStartRow As Integer
        Dim intEndRow As Integer
        Dim intRowCount As Integer
        Dim intItemRow As Integer
        Dim drItem As DataRow

        ' The item count comes from the first table of mdsDocument, one template copy per row.
        intNumberOfItems = mdsDocument.Tables(0).Rows.Count()
        Try
            With mxl
                ' Starting each search from A1 makes Find scan the sheet from the top down.
                .Cells(1, 1).activate()
                rngSearchRange = .Cells.Find(strTagPrefix & "Start_List" & strTagSuffix, .ActiveCell, Type.Missing, Type.Missing, Type.Missing, Excel.XlSearchDirection.xlNext, Type.Missing, Type.Missing, Type.Missing)

                If rngSearchRange Is Nothing Then
                    Return 0
                End If

                rngSearchRange.Activate()
                intStartRow = rngSearchRange.Row
                .Cells(1, 1).activate()
                ' Only the row of the end tag is kept. If the tag is missing, Find gives Nothing,
                ' the Activate call throws and the catch makes the method return 0.
                .Cells.Find(strTagPrefix & "End_List" & strTagSuffix, .ActiveCell, Type.Missing, Type.Missing, Type.Missing, Excel.XlSearchDirection.xlNext, Type.Missing, Type.Missing, Type.Missing).Activate()
                intEndRow = .ActiveCell.Row

                ' The template is the rows strictly between the two tag rows; for tags on rows 5
                ' and 8 that is 2 rows, 6 and 7.
                intRowCount = intEndRow - intStartRow - 1

                If intNumberOfItems > 0 Then
                    For i = 0 To intNumberOfItems - 1
                        drItem = mdsDocument.Tables(0).Rows(i)
                        ' Each filled copy goes just below the previous one. With start 5 and 2
                        ' template rows, item 0 lands on row 6 and item 1 on row 8, which is
                        ' always where the unfilled template's first row sits at that moment.
                        intItemRow = intStartRow + i * intRowCount + 1

                        .Rows(intItemRow).Select()

                        ' Inserting above the template pushes it and the end tag down one row each
                        ' time, so intEndRow keeps pointing at the end tag. For item 0 above, the
                        ' template moves to rows 8 and 9 and the end tag to row 10.
                        For lngRowU As Int16 = 1 To CType(intRowCount, Int16)
                            .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                            intEndRow = intEndRow + 1
                        Next
                        ' The two rows just above the end tag are the shifted template (rows 9 and
                        ' 8 in the example); copying them fills the rows opened up by the inserts.
                        .Rows(CStr(intEndRow - 1) & ":" & CStr(intEndRow - intRowCount)).Select()
                        .Selection.Copy()

                        .Cells(intItemRow, 1).activate()

                        .ActiveSheet.Paste()

                        ' Setting CutCopyMode to 0 ends Excel's copy mode once the paste is done.
                        .CutCopyMode = 0

                        ' Selecting only the new copy limits the "Selection" replacements below to
                        ' this item's rows, leaving the template's tags untouched for the next
                        ' item.
                        .Rows(CStr(intItemRow) & ":" & CStr(intItemRow + intRowCount - 1)).Select()

                        ReplaceUDOtag("Selection", "AI_ItemID", drItem, "ITEM_ID")
                        ReplaceUDOtag("Selection", "AI_Description", drItem, "DESCRIPTION")
                        ReplaceUDOtag("Selection", "AI_ItemPrice", drItem, "ITEM_PRICE", mstrPriceMask)
                        ReplaceUDOtag("Selection", "AI_ItemReference", drItem, "ITEM_REFERENCE")
                        ' The text "Until Further Notice" is written without the date mask; any
                        ' other value is formatted with mstrDateMask.
                        If drItem("effective_to") = "Until Further Notice" Then
                            ReplaceUDOtag("Selection", "AI_EffectiveTo", drItem, "EFFECTIVE_TO")
                        Else
                            ReplaceUDOtag("Selection", "AI_EffectiveTo", drItem, "EFFECTIVE_TO", mstrDateMask)
                        End If
                    Next
                End If

                ' Removes the unfilled template rows and the end tag row in one go (rows 10 to 12
                ' after two items in the example). With no items this removes the original
                ' template and end tag rows.
                .Rows(CStr(intEndRow) & ":" & CStr(intEndRow - intRowCount)).Select()
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
                .Rows(intStartRow).Select()
                ' The start tag row is deleted last; it sits above every change, so its row number
                ' never moved.
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)

            End With

            blnOK = True
        Catch ex As Exception
            ' Errors are shown only in test mode; otherwise the method just returns 0.
            If mdl.TestMode = True Then
                MessageBox.Show(ex.Message)
            End If
        End Try
        Return blnOK

    End Function

    ''' <summary>
    ''' Fills comment tags either from requirement comments or from document comments, depending on
    ''' mblnIsRequirement. drDummy is used only when no comment rows come back. The connection is
    ''' closed in Finally; exceptions are not caught, so they reach the caller.
    ''' </summary>
    Private Function ReplaceComments(ByVal drDummy As DataRow) As Boolean
        Dim blnSuccess As Boolean = False
        Dim strSQL As String

        Dim sqlConn As New SqlClient.SqlConnection

        Dim intLoop As Int16

        sqlConn.ConnectionString = mdl.ConnectString
        sqlConn.Open()
        Try

        If mblnIsRequirement = True Then
            strSQL = "SELECT COMMENTS" & vbCrLf
            strSQL &= " FROM PCSDBA.D_REQUIREMENT_COMMENTS" & vbCrLf
            strSQL &= " WHERE COMPANY = @Company" & vbCrLf
            ' mstrDocumentNo must be numeric as a whole here, otherwise Convert.ToInt32 throws
            ' before any query runs.
            strSQL &= " AND REQUIREMENT_ID = " & Convert.ToInt32(mstrDocumentNo) & vbCrLf
        Else
            strSQL = "SELECT COMMENT_TYPE," & vbCrLf
            strSQL &= " COMMENTS" & vbCrLf
            strSQL &= " FROM PCSDBA.D_DOCUMENT_COMMENTS" & vbCrLf
            strSQL &= " WHERE COMPANY = @Company" & vbCrLf
            strSQL &= " AND DOCUMENT_LABEL = @DocumentLabel" & vbCrLf
            ' The document number is split: the first four characters go into @DocumentLabel and
            ' the rest is converted to an integer, so "ABCD0012" gives label "ABCD" and number 12.
            strSQL &= " AND DOCUMENT_NO = " & Convert.ToInt32(Mid(mstrDocumentNo, 5)) & vbCrLf
        End If

        Dim sqlCmd As New SqlClient.SqlCommand(strSQL, sqlConn)
        ' Appending "" turns a Nothing company code into an empty string.
        sqlCmd.Parameters.AddWithValue("@Company", mdl.CompanyCode & "")
        If mblnIsRequirement = False Then
            sqlCmd.Parameters.AddWithValue("@DocumentLabel", Left(mstrDocumentNo, 4))
        End If
        Dim sqlDA As New SqlClient.SqlDataAdapter
        Dim dsComments As New DataSet

        Dim dr As DataRow

        dsComments = New DataSet("dsComments")
        sqlDA.SelectCommand = sqlCmd
        sqlDA.Fill(dsComments, "Comments")

        With mxl
            If dsComments.Tables(0).Rows.Count > 0 Then
                For intLoop = 0 To dsComments.Tables(0).Rows.Count - 1
                    dr = dsComments.Tables(0).Rows(intLoop)
                    If mblnIsRequirement = True Then

                        ' mstrData is passed ByRef, so in text mode it receives the replaced text.
                        ReplaceUDOtag(mstrData, "RequirementComments", dr, "COMMENTS")
                    Else
                        ' Each comment type has its own tag, so a row with COMMENT_TYPE 2 fills
                        ' DocumentComments2.
                        Dim n As String = CStr(dr("COMMENT_TYPE"))
                        ReplaceUDOtag(mstrData, "DocumentComments" & n, dr, "COMMENTS")
                    End If
                Next
            Else
                ' With no comment rows, the "AllDocumentComments" field makes ReplaceUDOtag blank
                ' every DocumentComments tag in the sheet at once.
                ReplaceUDOtag(mstrData, "DocumentComments", drDummy, "AllDocumentComments")
            End If

        End With

        sqlDA = Nothing
        dsComments = Nothing
        blnSuccess = True

        Finally
        sqlConn.Close()
        End Try
        Return blnSuccess
    End Function

    ''' <summary>
    ''' Replaces one tag and picks the value by strField: several fixed names take the value from
    ''' strOverrideValue, the app version or nothing, and any other name reads that column of
    ''' drLookup. In Excel mode strData "Selection" limits replacement to the selected cells, any
    ''' other value means the whole sheet, and "OK" is returned; in text mode strData itself is
    ''' rewritten and returned. Excel replacements match case.
    ''' </summary>
    Private Function ReplaceUDOtag(ByRef strData As String, ByVal strUDOfield As String, ByVal drLookup As DataRow, ByVal strField As String, Optional ByVal strMask As String = "", Optional ByVal blnFirstDateOfPair As Boolean = False, Optional ByVal blnSecondDateOfPair As Boolean = False, Optional ByVal strStatusLookup As String = "", Optional ByVal blnUoMLookup As Boolean = False, Optional ByVal strOverrideValue As String = "", Optional ByVal strPrefix As String = "", Optional ByVal strSuffix As String = "") As String
        Dim strData2 As String

        Select Case strField
            Case "TaltavelCSVersion"
                ' In text mode the version replaces the tag inside strData.
                strData2 = mdl.AppVersion(4)
                If mblnUseExcel = True Then
                    If strData = "Selection" Then
                        mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        mxl.Cells.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If

                    Return "OK"
                Else
                    strData = Replace(strData, strTagPrefix & strUDOfield & strTagSuffix, strData2)
                    Return strData
                End If

            Case "EventualValue"
                strData2 = strOverrideValue
                If strData = "Selection" Then
                    If strMask = "" Then
                        mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        ' A mask formats the override value as a number, so a non-numeric override
                        ' throws here.
                        strData2 = Format(Convert.ToDouble(strData2), strMask)
                        mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                Else
                    If strMask = "" Then
                        mxl.Cells.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        strData2 = Format(Convert.ToDouble(strData2), strMask)
                        mxl.Cells.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                End If

                Return "OK"

            Case "AllDocumentComments"
                ' The * is an Excel wildcard, so one Replace clears DocumentComments tags of every
                ' comment type in the sheet.
                Dim strData3 As String = "DocumentComments*"
                strData2 = ""
                mxl.Cells.Replace(What:=strTagPrefix & strData3 & strTagSuffix, Replacement:=strData2, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"

            Case "SeatsPerInvoice"
                mxl.Cells.Replace(strTagPrefix + strUDOfield + strTagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"
            Case "FProItemData"
                If mblnUseExcel = True Then
                    mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Return "OK"
                Else
                    strData = Replace(strData, strTagPrefix & strUDOfield & strTagSuffix, strOverrideValue)
                    Return strData
                End If
            Case "ComponentID", "ComponentDesc", "ComponentQty", "ComponentShortage"
                mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"
            ' The user-cancelled marker replaces nothing and returns as if done.
            Case FenbeNix.Net.ssStrings.ssUserCancelledString()
                If mblnUseExcel Then
                    Return "OK"
                Else
                    Return strData
                End If
            Case Else
                ' The first date of a pair resets the shared flag, so each pair starts clean.
                If blnFirstDateOfPair Then
                    blnFirstDateHadData = False
                End If

                Try
                    If drLookup.IsNull(strField) Then
                        ' A missing second date shows "None" only when the first date had a value:
                        ' from 1 Jan with no end date gives "None", but two empty dates give two
                        ' blanks.
                        If (blnSecondDateOfPair And blnFirstDateHadData = True) Then
                            strData2 = "None"
                        Else
                            strData2 = ""
                        End If
                    Else
                        If blnFirstDateOfPair Then
                            blnFirstDateHadData = True
                        End If
                        ' The override value is used only when the column itself is not null; a
                        ' null column still blanks the tag.
                        If strOverrideValue <> "" Then
                            strData2 = strOverrideValue
                        Else
                            If strField = "DummyQueryEndField" Then
                                'meaning all fields out of the drLookup have been used.
                                strData2 = strOverrideValue
                            Else
                                strData2 = drLookup(strField)
                                ' Colons are removed from every CORPORATE_EVENT_ field.
                                If Left(strField, 16) = "CORPORATE_EVENT_" Then
                                    strData2 = Replace(strData2, ":", "")
                                End If

                                If strField = "nominal" Then
                                    'Special case to handle VAT Return, in which the nominal is based on 2 fields.
                                    If InStr(strData2, "v") > 0 Then
                                        ' Every "v" in the nominal is replaced by DIVISION, so
                                        ' "4000v" with DIVISION "02" becomes "400002".
                                        strData2 = Replace(strData2, "v", drLookup("DIVISION"))
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If mblnUseExcel = True Then
                        If mstrUseWorksheetOrders = "Y" Then
                            If InStr(strUDOfield.ToUpper, "REFERENCE") > 0 Then
                                'worksheet orders and reference: prefix with ' to keep leading zeros
                                If Left(strData2, 1) = "0" Then
                                    ' The apostrophe makes Excel store the cell as text, so
                                    ' "00123" keeps its zeros instead of becoming 123.
                                    strData2 = "'" & strData2
                                End If
                            End If
                        End If
                    End If
                    If strMask = "" Then
                        'keep orig. behaviour
                        If mblnUseExcel = True Then
                            If strData = "Selection" Then
                                If strData2 = "" Then
                                    ' An empty value drops prefix and suffix too, so no stray
                                    ' decoration is left in the cell.
                                    strPrefix = ""
                                    strSuffix = ""
                                End If
                                mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strPrefix & cFormat.ReplaceControls(strData2) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                            Else
                                If strData2 = "" Then
                                    strPrefix = ""
                                    strSuffix = ""
                                End If
                                mxl.Cells.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strPrefix & cFormat.ReplaceControls(strData2) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                            End If
                        Else
                            strData = Replace(strData, strTagPrefix & strUDOfield & strTagSuffix, cFormat.ReplaceControls(strData2))
                        End If
                    Else
                        If strMask = "0%" Then
                            If IsNumeric(strData2) Then
                                ' The "0%" masks take whole percent values and divide by 100
                                ' before formatting, so "15" becomes "15%"; "0.0%" also accepts
                                ' decimals, so "12.5" becomes "12.5%".
                                strData2 = Format(Convert.ToInt16(strData2) / 100, strMask)
                            End If
                        ElseIf strMask = "0.0%" Then
                            If IsNumeric(strData2) Then
                                strData2 = Format(Convert.ToDouble(strData2) / 100, strMask)
                            End If
                        ElseIf IsNumeric(strData2) Then
                            ' Numbers are tried before dates, so a numeric string is never
                            ' formatted as a date.
                            strData2 = Format(Convert.ToDouble(strData2), strMask)
                        ElseIf IsDate(strData2) Then
                            strData2 = Format(Convert.ToDateTime(strData2), strMask)
                        ElseIf strData2 = "" Then
                            strData2 = ""
                        Else
                            ' Text that is neither numeric nor a date is passed to Format with the
                            ' mask as it stands.
                            strData2 = Format(strData2, strMask)
                        End If
                        If mblnUseExcel Then
                            If strData = "Selection" Then
                                If strData2 = "" Then
                                    strPrefix = ""
                                    strSuffix = ""
                                End If
                                mxl.Selection.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strPrefix & cFormat.ReplaceControls(strData2) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                            Else
                                If strData2 = "" Then
                                    strPrefix = ""
                                    strSuffix = ""
                                End If
                                mxl.Cells.Replace(What:=strTagPrefix & strUDOfield & strTagSuffix, Replacement:=strPrefix & cFormat.ReplaceControls(strData2) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                            End If
                        Else
                            ' Unlike the unmasked text path, this Replace ignores case, so the tag
                            ' is found whatever its letter case.
                            strData = Replace(strData, strTagPrefix & strUDOfield & strTagSuffix, cFormat.ReplaceControls(strData2), 1, -1, CompareMethod.Text)
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Any error above is swallowed, leaving the tag in place while the call still
                ' returns "OK" or the text.
                If mblnUseExcel = True Then
                    Return "OK"
                Else
                    Return strData
                End If
        End Select
    End Function
End Class
