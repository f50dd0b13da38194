' Two routines expand repeating sections of a print document: one repeats a comments block once
' per comment row, the other repeats a clauses block once per quotation clause. Comments are read
' with a SQL query against either the requirement or the document comments table, and clauses come
' from clsTaltavelLookups.GetQuotationClauses. When mst_print.blnUseExcel is set, the work happens
' on the worksheet held in mxl. Otherwise the text between the Start and End tags in as_data is
' cut out, copied once per row, filled through ReplaceUDOtag, and joined back between the text
' before and after the tags. Both routines read shared class state: mst_print, mxl, mstrExtension,
' is_TagPrefix, is_TagSuffix and is_NewLine.
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports Microsoft.Office.Interop
Imports FenbeNix.Common

Partial Public Class clsUDO
    'Added for SM Number 13169: UDO - Do not hardcode file type in comment tags

    Public Function uf_ReplaceComments(ByVal dl As Common.clsDatabaseLogon,
                                       ByVal strDocNumber As String,
                                       ByRef as_data As String,
                                       ByVal drDummy As DataRow) As Integer
        '----------------------------------------------------------------------------------------------------
        '  Public Method:  uf_ReplaceComments
        '  Returns :  Integer 0 = Failed 1 = Passed  -1 Invalid Start or End Tags
        '  Arguments: 1. strDocNumber
        ' Purpose  : UDO print routine Replacing The Comments .
        'Valid Document Tags
        ' StartComments - EndComments
        '----------------------------------------------------------------------------------------------------
        'Modification History
        '9/12/2002 set active cell were occasioanlly causing functions not to work.
        '2/15/2003 Check for valid start and end found date Sm . 5874
        '3/10/2003 Turned Off cut paste warning messages.
        '11/02/2006 Corrected issues around repeating comments if -e- -n- -n- -n Sm. 39675
        '06/15/2011 Code cleanup Sm. 125503
        '06/16/2011 Code cleanup Sm. 125503
        '06/20/2011 Code cleanup Sm. 125503
        '10/16/2012 SM 57536 The numbering number for document comment was not proper
        '01/24/2013 SM 61186 Incorrect comment number for document comment
        '02/28/2013 SM 50291 Incorrect message to be shown
        '04/22/2014 SM 69065 Reduce the number of used functions of classes
        '----------------------------------------------------------------------------------------------------
        Dim strsql As String
        Dim conn As New SqlClient.SqlConnection
        Dim rsComments As DataRow
        Dim cmdComments As SqlClient.SqlCommand
        Dim daComments As SqlClient.SqlDataAdapter
        Dim dsComments As DataSet
        Dim sttFetched As Short
        Dim strDocumentCommentType As String
        Dim i As Integer, intcount As Integer
        Dim strChangeText As String
        Dim lngStartPos As Long, lngEndPos As Long
        Dim StartCommentToRem1 As Integer
        Dim EndCommentToRem1 As Integer
        Dim tmp1 As String = ""
        Dim tmp2 As String = ""
        Dim tmp3 As String = ""

        ' The connection is opened before the Try, and the Finally closes it on every return path.
        ' The explicit Close calls before each Return therefore repeat a close, which
        ' SqlConnection allows.
        conn.ConnectionString = dl.ConnectString
        conn.Open()
        Try
        ' Requirements read COMMENTS only, with no COMMENT_TYPE. The Excel branch below relies on
        ' this difference when it builds tag names.
        If mst_print.blnIsRequirement Then
            'Document Type Is A Requirement
            strsql = "SELECT COMMENTS" & vbCrLf
            strsql &= " FROM PCSDBA.D_REQUIREMENT_COMMENTS" & vbCrLf
            strsql &= " WHERE COMPANY = @COMPANY" & vbCrLf
            ' The requirement number is converted to Int32 before it is concatenated. A
            ' non-numeric strDocNumber raises an exception here, which leaves the function through
            ' the Finally.
            strsql &= " AND REQUIREMENT_ID = " & Convert.ToInt32(strDocNumber) & vbCrLf
        Else
            'All other documents
            strsql = "SELECT COMMENT_TYPE," & vbCrLf
            strsql &= " COMMENTS" & vbCrLf
            strsql &= " FROM PCSDBA.D_DOCUMENT_COMMENTS" & vbCrLf
            strsql &= " WHERE COMPANY = @COMPANY" & vbCrLf
            strsql &= " AND DOCUMENT_LABEL = @DOCUMENT_LABEL" & vbCrLf
            ' strDocNumber is split into a four-character label and a numeric part starting at
            ' character 5. For example, "QUOT0123" gives DOCUMENT_LABEL "QUOT" (set below) and
            ' DOCUMENT_NO 123.
            strsql &= " AND DOCUMENT_NO = " & Convert.ToInt32(Mid(strDocNumber, 5)) & vbCrLf
        End If

        cmdComments = New SqlClient.SqlCommand(strsql, conn)
        ' A missing company code is sent as an empty string rather than Nothing, so the @COMPANY
        ' parameter always carries a value.
        cmdComments.Parameters.AddWithValue("@COMPANY", If(dl.CompanyCode, ""))
        If Not mst_print.blnIsRequirement Then
            cmdComments.Parameters.AddWithValue("@DOCUMENT_LABEL", Left(strDocNumber, 4))
        End If
        daComments = New SqlClient.SqlDataAdapter
        dsComments = New DataSet
        dsComments = New DataSet("dsComments")

        daComments.SelectCommand = cmdComments
        ' The DataSet is new, so the "Comments" table filled here is Tables(0), which every later
        ' lookup uses.
        daComments.Fill(dsComments, "Comments")

        If Not (dsComments Is Nothing) Then
            ' intcount is kept for the text path, which rebuilds as_data with one copy of the
            ' block per row.
            intcount = dsComments.Tables(0).Rows.Count
            ' In the Excel path, each row's COMMENTS is placed through its own tag. Requirements
            ' use "RequirementComments"; documents use "DocumentComments" plus the row's
            ' COMMENT_TYPE, so a type of "A" targets "DocumentCommentsA".
            If mst_print.blnUseExcel Then
                With mxl
                    'SM 61186
                    If dsComments.Tables(0).Rows.Count > 0 Then
                        ' When the query returns no rows, the Else branch still calls
                        ' ReplaceUDOtag once, with drDummy and the field name
                        ' "AllDocumentComments", so the DocumentComments tag is still processed
                        ' without data.
                        For sttFetched = 0 To dsComments.Tables(0).Rows.Count - 1
                            rsComments = CType(dsComments.Tables(0).Rows.Item(sttFetched), DataRow)
                            If mst_print.blnIsRequirement Then
                                ReplaceUDOtag(dl, as_data, "RequirementComments",
                                              rsComments, "COMMENTS", "", False, False, "", False, "", "", "", False)
                            Else
                                strDocumentCommentType = CStr(rsComments("COMMENT_TYPE"))
                                ReplaceUDOtag(dl, as_data, "DocumentComments" & strDocumentCommentType,
                                              rsComments, "COMMENTS", "", False, False, "", False, "", "", "", False)
                            End If
                        Next sttFetched
                    Else
                        'SM 57536
                        ReplaceUDOtag(dl, as_data, "DocumentComments",
                                      drDummy, "AllDocumentComments", "", False, False, "", False, "", "", "", False)
                    End If
                End With
            Else
                ' InStr is 1-based and returns 0 when a tag is absent. These positions feed the
                ' Mid arithmetic below directly.
                lngStartPos = InStr(as_data, is_TagPrefix & "Start_Comments" & is_TagSuffix)
                lngEndPos = InStr(as_data, is_TagPrefix & "End_Comments" & is_TagSuffix)
                ' The removal length is the tag name's length plus two: "Start_Comments" gives 16
                ' and "End_Comments" gives 14. The prefix and suffix lengths are added separately
                ' below.
                StartCommentToRem1 = Len("Start_Comments") + 2
                EndCommentToRem1 = Len("End_Comments") + 2

                ' CR 8567 2/15/2003 -check for valid start and end tags.
                If lngStartPos = 0 Then
                    ' A document without a start tag has no comments block. This counts as
                    ' success, and as_data is left unchanged.
                    conn.Close()
                    Return 1
                Else
                    ' An end tag that is missing or comes before the start tag returns -1, and
                    ' as_data is left unchanged.
                    If (lngStartPos < 1 Or lngEndPos < 1 Or lngStartPos >= lngEndPos) Then
                        conn.Close()
                        Return -1
                    Else
                        ' tmp1 is the text before the start tag. tmp2 is the block body after the
                        ' start tag and one is_NewLine, up to the end tag. tmp3 is everything
                        ' after the end tag and one is_NewLine. For example, with a one-character
                        ' prefix and suffix and a two-character newline, the body starts at
                        ' lngStartPos + 1 + 16 + 1 + 2.
                        If mstrExtension = "XML" Then
                            tmp1 = Mid(as_data, 1, lngStartPos - 1)
                            tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                        StartCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine),
                                        lngEndPos - lngStartPos - Len(is_TagPrefix) - StartCommentToRem1 - Len(is_TagSuffix) - Len(is_NewLine))
                            tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine))
                        ElseIf mstrExtension = "TML" Then
                            ' For TML the newline length is zero (Len("") = 0). The body therefore
                            ' starts right after the start tag, and tmp3 right after the end tag.
                            tmp1 = Mid(as_data, 1, lngStartPos - 1)
                            tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                        StartCommentToRem1 + Len(is_TagSuffix) + Len(""),
                                        lngEndPos - lngStartPos - Len(is_TagPrefix) - StartCommentToRem1 - Len(is_TagSuffix) - Len(""))
                            tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndCommentToRem1 + Len(is_TagSuffix) + Len(""))
                        ElseIf mstrExtension = "RTF" Then
                            tmp1 = Mid(as_data, 1, lngStartPos - 1)
                            tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                        StartCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine),
                                        lngEndPos - lngStartPos - Len(is_TagPrefix) - StartCommentToRem1 - Len(is_TagSuffix) - Len(is_NewLine))
                            tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine))
                        Else
                            tmp1 = Mid(as_data, 1, lngStartPos - 1)
                            tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                        StartCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine),
                                        lngEndPos - lngStartPos - Len(is_TagPrefix) - StartCommentToRem1 - Len(is_TagSuffix) - Len(is_NewLine))
                            tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndCommentToRem1 + Len(is_TagSuffix) + Len(is_NewLine))
                        End If
                    End If
                End If

                ' The block is rebuilt as tmp1, then one filled copy of tmp2 per row, then tmp3.
                ' Two rows give tmp1 & copy1 & copy2 & tmp3. Zero rows remove the block and both
                ' tags.
                as_data = tmp1
                If intcount > 0 Then
                    For i = 0 To (intcount - 1)
                        ' Each row starts from a fresh copy of the unfilled body, so a value
                        ' placed for one row never reaches the next row's copy.
                        strChangeText = tmp2
                        rsComments = CType(dsComments.Tables(0).Rows.Item(i), DataRow)
                        ' The text path always uses the "DocumentComments" tag, for requirements
                        ' too, and does not look at COMMENT_TYPE.
                        ReplaceUDOtag(dl, strChangeText, "DocumentComments",
                                      rsComments, "COMMENTS", "", False, False, "", False, "", "", "", False)
                        as_data &= strChangeText
                    Next i
                End If
                as_data &= tmp3
            End If
        End If

        daComments = Nothing
        dsComments = Nothing

        conn.Close()
        ' Any path that reaches here returns 1, including every Excel run that raises no
        ' exception.
        Return 1
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever it finishes without an exception, including when the tags are missing
    ''' or out of order, or when no clause DataSet is returned. Returns False when the Excel start
    ''' tag is not found or an exception is caught.
    ''' </summary>
    Public Function uf_ReplaceQuotatonClauses(ByVal dl As Common.clsDatabaseLogon,
                                              ByVal strDocNumber As String,
                                              ByVal intRevisionNo As Integer,
                                              ByRef as_data As String) As Boolean
        '----------------------------------------------------------------------------------------------------
        '  Public Function:  uf_ReplaceQuotatonClauses
        '  Arguments: ByVal strDocNumber as String
        '
        ' Purpose  : UDO print routine replacing the quotation clause.
        '
        '----------------------------------------------------------------------------------------------------
        '
        'Modification History
        '11/14/2000 Copied from Password Version
        '9/13/2002 Document reference tag incorrect unknown field now DOCUMENT_REFERENCE
        '10/14/2002 Active cell changes causing functions not to work
        '06/30/2011 Code cleanup Sm. 125503
        '07/06/2011 Code cleanup Sm. 125503
        '07/07/2011 Code cleanup Sm. 125503
        '04/22/2014 SM 69065 Reduce the number of used functions of classes
        '----------------------------------------------------------------------------------------------------
        Dim blnFound As Boolean = False
        Dim rngPriceLine As Excel.Range
        Dim i As Integer, j As Integer, k As Integer, intNumOfClauses As Integer, intStartSelection As Integer
        Dim dtsClauses As DataSet
        Dim drClauses As DataRow
        Dim intRowInc As Integer
        Dim strChangeText As String
        Dim sttFetched As Short
        Dim lngStartPos As Long, lngEndPos As Long
        Dim tmp1 As String = ""
        Dim tmp2 As String = ""
        Dim tmp3 As String = ""

        Try
            ' SM 69065
            dtsClauses = clsTaltavelLookups.GetQuotationClauses(dl, strDocNumber, intRevisionNo)

            If Not (dtsClauses Is Nothing) Then
                intNumOfClauses = dtsClauses.Tables(0).Rows.Count
                If mst_print.blnUseExcel Then
                    With mxl
                        ' Find searches after the given cell. Activating A1 first makes the search
                        ' run from the top of the sheet rather than from wherever the cursor was
                        ' left.
                        .Cells(1, 1).activate()
                        '-get the starting point---------------------------------------------------
                        rngPriceLine = CType(.Cells.Find(is_TagPrefix & "Start_Clauses" & is_TagSuffix, .ActiveCell), Excel.Range)
                        ' Without a start tag the worksheet is left untouched and the caller
                        ' receives False.
                        If (rngPriceLine Is Nothing) Then
                            Return False
                        Else
                            rngPriceLine.Activate()
                            intStartSelection = rngPriceLine.Row
                        End If
                        'Set Active Cell Back Up to begin of temp row
                        .Cells(1, 1).activate()

                        '-get the ending point-----------------------------------------------------
                        CType(.Cells.Find(is_TagPrefix & "End_Clauses" & is_TagSuffix, .ActiveCell), Excel.Range).Activate()
                        ' If no end tag exists, the Find result above is Nothing, so its Activate
                        ' call raises an exception. The Catch then handles it and the function
                        ' returns False. k then tracks the end tag's row as rows are inserted
                        ' above it.
                        k = .ActiveCell.Row
                        ' intRowInc counts the block rows strictly between the tags. A start tag
                        ' in row 5 and an end tag in row 9 give a three-row block, rows 6 to 8.
                        intRowInc = k - intStartSelection - 1
                        If intNumOfClauses > 0 Then
                            For i = 0 To (intNumOfClauses - 1)
                                drClauses = CType(dtsClauses.Tables(0).Rows.Item(i), DataRow)
                                'select new line
                                j = (intStartSelection + (i * intRowInc) + 1)
                                .Rows(j).Select()
                                ' Inserting intRowInc rows at j pushes the unfilled block and the
                                ' end tag down, and k follows the end tag. In the example, after
                                ' the first insert the block sits at rows 9 to 11 and the end tag
                                ' at row 12.
                                For sttFetched = 1 To intRowInc
                                    .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                    k = k + 1
                                Next sttFetched
                                ' The unfilled block always lies immediately above the end tag, at
                                ' rows k - intRowInc to k - 1. In the example that is rows 9 to
                                ' 11, which are copied and pasted into the inserted rows starting
                                ' at j.
                                .Rows(k - 1 & ":" & k - intRowInc).Select()
                                'Select the line and copy
                                .Selection.Copy()
                                .Cells(j, 1).activate()
                                .ActiveSheet.Paste()
                                ' Clearing CutCopyMode ends Excel's copy state before the next
                                ' selection.
                                .CutCopyMode = 0
                                .Rows(j & ":" & j + intRowInc - 1).Select()

                                ' The selected rows j to j + intRowInc - 1 hold this clause's copy
                                ' when ReplaceUDOtag is called with the literal text "Selection".
                                strChangeText = "Selection"
                                ReplaceUDOtag(dl, strChangeText, "ClauseText",
                                              drClauses, "CLAUSE_TEXT", "", False, False, "", False, "", "", "", False)

                            Next i
                        End If

                        'Delete the row with the UDO tag
                        .Rows(k & ":" & k - intRowInc).Select()
                        ' The lower rows are deleted first: the unfilled block plus the end tag
                        ' row, rows k - intRowInc to k. This keeps intStartSelection pointing at
                        ' the start tag row for the next delete. After two clauses in the example,
                        ' rows 12 to 15 go.
                        .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
                        'Delete the row with the clause tag.
                        .Rows(intStartSelection).Select()
                        ' Removing the start tag row shifts the filled copies up by one, so they
                        ' begin where the tag was.
                        .Selection.Delete(Shift:=Excel.XlDirection.xlUp)

                        dtsClauses = Nothing
                    End With
                Else
                    ' REPLACE THE START AND END COMMENT TAG WITH NOTHING.
                    lngStartPos = InStr(as_data, is_TagPrefix & "Start_Clauses" & is_TagSuffix)
                    ' The text path works the same way as the comments routine. Positions are
                    ' 1-based, and the tag name lengths plus two are used in the cut arithmetic.
                    lngEndPos = InStr(as_data, is_TagPrefix & "End_Clauses" & is_TagSuffix)
                    Dim StartClausesToRem As Integer = Len("Start_Clauses") + 2
                    Dim EndClausesToRem As Integer = Len("End_Clauses") + 2
                    ' No start tag means there is no clauses block. as_data is returned unchanged
                    ' and the result is True.
                    If lngStartPos = 0 Then
                        Return True
                    Else
                        ' CR 8567 2/15/2003 -check for valid start and end tags.
                        If (lngStartPos < 1 Or lngEndPos < 1 Or lngStartPos >= lngEndPos) Then
                            ' Unlike the comments routine, a missing or misplaced end tag also
                            ' returns True here, with as_data unchanged.
                            Return True
                        Else
                            ' tmp1, tmp2 and tmp3 split as_data into the text before the start
                            ' tag, the block body after the start tag and one newline, and the
                            ' text after the end tag and one newline.
                            If mstrExtension = "XML" Then
                                tmp1 = Mid(as_data, 1, lngStartPos - 1)
                                tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                            StartClausesToRem + Len(is_TagSuffix) + Len(is_NewLine),
                                            lngEndPos - lngStartPos - Len(is_TagPrefix) - StartClausesToRem - Len(is_TagSuffix) - Len(is_NewLine))
                                tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndClausesToRem + Len(is_TagSuffix) + Len(is_NewLine))
                            ElseIf mstrExtension = "TML" Then
                                ' TML skips the newline length, so the cuts fall right after each
                                ' tag.
                                tmp1 = Mid(as_data, 1, lngStartPos - 1)
                                tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                            StartClausesToRem + Len(is_TagSuffix) + Len(""),
                                            lngEndPos - lngStartPos - Len(is_TagPrefix) - StartClausesToRem - Len(is_TagSuffix) - Len(""))
                                tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndClausesToRem + Len(is_TagSuffix) + Len(""))
                            ElseIf mstrExtension = "RTF" Then
                                tmp1 = Mid(as_data, 1, lngStartPos - 1)
                                tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                            StartClausesToRem + Len(is_TagSuffix) + Len(is_NewLine),
                                            lngEndPos - lngStartPos - Len(is_TagPrefix) - StartClausesToRem - Len(is_TagSuffix) - Len(is_NewLine))
                                tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndClausesToRem + Len(is_TagSuffix) + Len(is_NewLine))
                            Else
                                tmp1 = Mid(as_data, 1, lngStartPos - 1)
                                tmp2 = Mid(as_data, lngStartPos + Len(is_TagPrefix) +
                                            StartClausesToRem + Len(is_TagSuffix) + Len(is_NewLine),
                                            lngEndPos - lngStartPos - Len(is_TagPrefix) - StartClausesToRem - Len(is_TagSuffix) - Len(is_NewLine))
                                tmp3 = Mid(as_data, lngEndPos + Len(is_TagPrefix) + EndClausesToRem + Len(is_TagSuffix) + Len(is_NewLine))
                            End If
                        End If
                    End If

                    ' One filled copy of the body is appended per clause, between the text before
                    ' and after the block. With no clauses, the block and its tags are removed.
                    as_data = tmp1
                    If intNumOfClauses > 0 Then
                        For i = 0 To (intNumOfClauses - 1)
                            strChangeText = tmp2
                            drClauses = CType(dtsClauses.Tables(0).Rows.Item(i), DataRow)
                            ReplaceUDOtag(dl, strChangeText, "ClauseText",
                                          drClauses, "CLAUSE_TEXT", "", False, False, "", False, "", "", "", False)
                            as_data = as_data & strChangeText
                        Next i
                    End If
                    as_data = as_data & tmp3
                End If
            End If
            ' Reached by every path that did not return early or raise an exception, including the
            ' case where no clause DataSet came back.
            blnFound = True
        Catch err As System.Exception
            ' Exceptions are not rethrown. The message is shown only in test mode, and the caller
            ' sees False.
            If dl.TestMode Then
                MessageBox.Show(err.Message)
            End If
        End Try

        Return blnFound
    End Function

End Class
