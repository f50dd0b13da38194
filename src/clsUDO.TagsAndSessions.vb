Option Explicit On

Imports System.IO
Imports Microsoft.Reporting.WinForms
Imports Microsoft.VisualBasic.FileIO

Partial Public Class clsUDO

    ''' <summary>
    ''' Replaces is_TagPrefix &amp; strUDOfield &amp; is_TagSuffix with a value. In Excel mode it
    ''' writes to the current selection when strData is "Selection", or else to all cells, and
    ''' returns "OK". In text mode it returns strData with the tag replaced. Failures inside the Try
    ''' are swallowed, and the same return rule applies.
    ''' </summary>
    Private Function ReplaceUDOtag(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByRef strData As String, ByVal strUDOfield As String, ByVal drLookup As DataRow, ByVal strField As String,
                                   Optional ByVal strMask As String = "", Optional blnFirstDateOfPair As Boolean = False, Optional blnSecondDateOfPair As Boolean = False,
                                   Optional ByVal strStatusLookup As String = "", Optional blnUoMLookup As Boolean = False, Optional strOverrideValue As String = "",
                                   Optional strPrefix As String = "", Optional strSuffix As String = "", Optional blnMatrixRow As Boolean = False) _
            As String        'Replace simple strFields
        Dim strTemp As String = ""

        ' A matrix row uses the override value as it is, and the database lookup below is skipped
        ' for it.
        If blnMatrixRow = True Then strTemp = strOverrideValue       'This does a simple replace of the 
        Select Case strField
            Case "ProactisCSVersion"    ''Version
                strTemp = dl.AppVersion(4)
                If mst_print.blnUseExcel Then
                    If strData = "Selection" Then
                        mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                    Return "OK"
                Else
                    strData = Replace(strData, is_TagPrefix & strUDOfield & is_TagSuffix, strTemp)
                    Return strData
                End If

            Case "EventualValue"        ''Mask
                strTemp = strOverrideValue
                ' This case always writes through Excel. strData is only checked for the
                ' "Selection" marker.
                If strData = "Selection" Then
                    If strMask = "" Then
                        mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        ' This conversion is outside the Try, so a non-numeric value with a mask
                        ' throws to the caller.
                        strTemp = Format(Convert.ToDouble(strTemp), strMask)           'sets the required number of decimal places
                        mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                Else
                    If strMask = "" Then
                        mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        strTemp = Format(Convert.ToDouble(strTemp), strMask)           'sets the required number of decimal places
                        mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                End If
                Return "OK"
            Case "AllDocumentComments"   'this fields deletes the tags for all document comments for repeating spaces within the invoice body
                ' The asterisk is an Excel wildcard, so every tag beginning with DocumentComments
                ' is cleared in one pass.
                Dim strDummy As String = "DocumentComments*"
                strTemp = ""
                mxl.Cells.Replace(What:=is_TagPrefix & strDummy & is_TagSuffix, Replacement:=strTemp, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"
            Case "SeatsPerInvoice"                  'This is used in a very cust spec report. Biggest hack ever.
                mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"
            Case "FProItemData"
                If mst_print.blnUseExcel Then
                    mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Return "OK"
                Else
                    strData = Replace(strData, is_TagPrefix & strUDOfield & is_TagSuffix, strOverrideValue)
                    Return strData
                End If
            Case "ComponentID", "ComponentDesc", "ComponentQty", "ComponentShortage"                  'This is used in a very cust spec report. Biggest hack ever.
                mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strOverrideValue, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                Return "OK"
            ' A cancelled report replaces nothing.
            Case FenbeNix.Net.ssStrings.ssUserCancelledString  'If user cancelled the report then do nothing
                If mst_print.blnUseExcel Then
                    Return "OK"
                Else
                    Return strData
                End If
        End Select
        'This is the end of my silly work around ......
        If blnFirstDateOfPair Then blnFirstDateHadData = False
        Try

            If Not blnMatrixRow Then

                If drLookup.IsNull(strField) Then
                    ' blnFirstDateHadData is class state, so the first date of a pair must be
                    ' processed before the second. An empty second date shows "None" only when the
                    ' first date had data.
                    If blnSecondDateOfPair And blnFirstDateHadData Then
                        strTemp = "None"
                    Else
                        'changed 19/04/2007 to cater for empty matrix codes on documents 
                        strTemp = ""
                    End If

                Else
                    If blnFirstDateOfPair Then blnFirstDateHadData = True
                    ' A non-empty override value wins over the column value, but only when the
                    ' column is not null.
                    If strOverrideValue <> "" Then
                        strTemp = strOverrideValue

                    ElseIf strField = "DummyQueryEndField" Then
                        strTemp = strOverrideValue          ''some zero order clauses need this value added to the desc and ref
                    Else
                        strTemp = drLookup.Item(strField)
                        ' The prefix is exactly 16 characters long, so every field starting with
                        ' it has its colons removed.
                        If Left(strField, 16) = "CORPORATE_EVENT_" Then                             ''P_Cal records that are over two days look better in the excel output if the DoW colon is removed
                            strTemp = Replace(strTemp, ":", "")
                        End If

                        If strField = "nominal" Then            'change made 14/09/2012 to return the dept within the nominal. If there is only one dept record this process will have no effect
                            ' Every lowercase "v" is replaced by the DIVISION column, e.g. "4100v"
                            ' with DIVISION "07" becomes "410007". A row without a DIVISION column
                            ' throws into the Catch below.
                            If InStr(strTemp, "v") > 0 Then
                                strTemp = Replace(strTemp, "v", drLookup.Item("DIVISION"))
                            End If
                        End If

                        If strStatusLookup <> "" Then  'If the statslookup is set then do a lookup on the text field to retrieve the text for the correct code
                            strTemp = FenbeNix.Common.clsProactisLookups.GetProactisStatusDescription(dl, strTemp, strStatusLookup)
                        End If
                        If blnUoMLookup Then
                            strTemp = FenbeNix.Common.clsProactisLookups.GetProactisUoMDescription(dl, strTemp)
                        End If
                    End If
                End If
                If mst_print.blnUseExcel Then
                    If FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXWF.UseWorksheetOrders = "Y" Then
                        If InStr(strUDOfield.ToUpper, "REFERENCE") > 0 Then           'fix made 16/10/2013 to force the Customer Ref line 2 to come into Excel as a string. Previously extranous leading zeroes at the start were 
                            ' A leading apostrophe makes Excel store the value as text, so "0042"
                            ' keeps its zeroes instead of becoming 42. This applies only when
                            ' worksheet orders are on and the tag name contains REFERENCE.
                            If Left(strTemp, 1) = "0" Then                            'stripped out
                                strTemp = "'" & strTemp
                            End If
                        End If
                    End If
                Else
                    ' Text output uses is_NewLine in place of CRLF line breaks.
                    If strTemp.Contains(vbCrLf) Then
                        strTemp = strTemp.Replace(vbCrLf, is_NewLine)
                    End If
                End If
            End If

            If strMask = "" Then                                    ''simple data replacement
                If mst_print.blnUseExcel Then
                    If strData = "Selection" Then
                        ' An empty value drops the prefix and suffix, so no label is left around a
                        ' blank.
                        If strTemp = "" Then
                            strPrefix = ""
                            strSuffix = ""
                        End If
                        mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strPrefix & iu_format.ReplaceControls(strTemp) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        If strTemp = "" Then
                            strPrefix = ""
                            strSuffix = ""
                        End If
                        mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strPrefix & iu_format.ReplaceControls(strTemp) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                Else
                    strData = Replace(strData, is_TagPrefix & strUDOfield & is_TagSuffix, iu_format.ReplaceControls(strTemp))
                End If
            Else
                If strMask = "0%" Then
                    ' "0%" takes a whole percent and divides by 100, e.g. "15" becomes 0.15 and
                    ' formats as "15%". A value with a fractional part is rounded to a whole
                    ' percent by the mask.
                    If IsNumeric(strTemp) Then                          'changed to convert to currency 01/03/2007
                        strTemp = Format(Convert.ToDouble(strTemp) / 100, strMask)
                    End If
                ElseIf strMask = "0.0%" Then
                    ' "0.0%" keeps decimals, e.g. "12.5" becomes 0.125 and formats as "12.5%".
                    If IsNumeric(strTemp) Then                          'changed to convert to currency 01/03/2007
                        strTemp = Format(Convert.ToDouble(strTemp) / 100, strMask)
                    End If
                Else
                    ' Numeric is tested before date, so a value that passes both tests is
                    ' formatted as a number.
                    If IsNumeric(strTemp) Then                          'changed to convert to currency 01/03/2007
                        strTemp = Format(Convert.ToDouble(strTemp), strMask)           '***you will need to set the Locale info for number format in control panel
                    ElseIf IsDate(strTemp) Then
                        strTemp = Format(Convert.ToDateTime(strTemp), strMask)
                    ElseIf strTemp = "" Then
                        strTemp = ""
                    Else
                        strTemp = Format(strTemp, strMask)
                    End If
                End If
                If mst_print.blnUseExcel Then
                    If strData = "Selection" Then
                        If strTemp = "" Then
                            strPrefix = ""
                            strSuffix = ""
                        End If
                        mxl.Selection.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strPrefix & iu_format.ReplaceControls(strTemp) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    Else
                        If strTemp = "" Then
                            strPrefix = ""
                            strSuffix = ""
                        End If
                        mxl.Cells.Replace(What:=is_TagPrefix & strUDOfield & is_TagSuffix, Replacement:=strPrefix & iu_format.ReplaceControls(strTemp) & strSuffix, MatchCase:=True, SearchFormat:=False, ReplaceFormat:=False)
                    End If
                Else
                    ' In text mode a masked value is matched with vbTextCompare, so the tag is found
                    ' whatever its case. The unmasked replace above matches case exactly.
                    strData = Replace(strData, is_TagPrefix & strUDOfield & is_TagSuffix, iu_format.ReplaceControls(strTemp), , , vbTextCompare)
                End If
            End If

        Catch ex As Exception
            'This catches the condition where the report thinks that there is an accompanying query but there is not attached to the control
        End Try

        If mst_print.blnUseExcel Then
            Return "OK"
        Else
            Return strData
        End If
    End Function

    Private Function uf_GetTempPath() As String

        Dim llong_length As ULong
        Dim llong_filepath As String

        llong_length = 260
        llong_filepath = Space(llong_length)
        ' GetTempPathA returns the needed length when the buffer is too small, so the call is
        ' repeated with a buffer of that size.
        llong_length = GetTempPathA(llong_length, llong_filepath)

        If llong_length > 260 Then
            llong_filepath = Space(llong_length)
            llong_length = GetTempPathA(llong_length, llong_filepath)
        End If

        ' Zero means the call failed. The code falls back to the Windows directory's temp folder,
        ' or to c:\temp\ if that also fails.
        If llong_length <= 0 Then

            'try one more time to get a directory
            llong_filepath = uf_GetWindowsDirectory()
            If llong_filepath <> "" Then
                llong_filepath = llong_filepath & "\temp\"
            Else
                llong_filepath = "c:\temp\"
            End If
        End If

        'return the path
        Return llong_filepath

    End Function

    Private Function uf_GetTempFileName() As String

        Dim llong_ReturnValue As Long
        Dim lts_TmpFolder As String
        Dim lts_FileName As String

        'first grab the system's temp path
        lts_TmpFolder = uf_GetTempPath()
        If lts_TmpFolder = "" Then

            Return ""
        End If

        lts_FileName = Space(260)
        ' With 0 as the unique number, GetTempFileNameA creates an empty file under a new name
        ' built from the "dsd" prefix. The file exists on disk once this returns.
        llong_ReturnValue = GetTempFileNameA(lts_TmpFolder, "dsd", 0, lts_FileName)
        If llong_ReturnValue > 0 Then

            uf_GetTempFileName = lts_FileName

        Else

            'I simply returned an empty string to let the caller know of this failure.
            Return ""
        End If


    End Function

    Private Function uf_GetWindowsDirectory() As String

        Dim llong_length As UInt32

        Const cnst_bufferMax As UInt32 = 260
        Dim llong_WinPath As String

        llong_length = cnst_bufferMax


        'create a Zstring
        llong_WinPath = Space(llong_length)

        ' The same buffer rule as the temp path applies: a result above 260 is the size needed, so
        ' the call is retried.
        llong_length = GetWindowsDirectoryA(llong_WinPath, llong_length)
        If llong_length > cnst_bufferMax Then

            llong_WinPath = Space(llong_length)
            llong_length = GetWindowsDirectoryA(llong_WinPath, llong_length)
        End If

        If llong_length > 0 Then

            Return llong_WinPath

        Else

            'simply return an empty string

            Return ""
        End If

    End Function

    '################################################################################################
    Private Function uf_StoreTempFileName(ByVal as_FileNames() As String) As Long

        '%****************************************************************************
        '% Analyse and store a dynamic array of FileNames. This module does NOT
        '% check for duplicate entries.
        '%****************************************************************************

    

        Dim as_len_In As Long
        Dim index As Long
        Dim as_len_Works As Long

        ' Input is read from index 1, so element 0 of as_FileNames is never stored. is_FileNames
        ' must already be dimensioned, since UBound fails on an unset array.
        as_len_In = UBound(as_FileNames)
        as_len_Works = UBound(is_FileNames)

        For index = 1 To as_len_In
            as_len_Works = as_len_Works + 1
            ReDim Preserve is_FileNames(as_len_Works)
            is_FileNames(as_len_Works) = as_FileNames(index)
        Next

        ' Returns the new upper bound. For example, an existing bound of 2 plus an input bound of
        ' 3 stores three names and returns 5.
        uf_StoreTempFileName = as_len_Works


    End Function

    Public Function StartExcelSession(Optional strProfile As String = "") As Boolean
        StartExcelSession = False
        Try
            ' Late binding starts a new Excel instance. On failure the user sees the message and
            ' False is returned.
            mxl = CreateObject("Excel.Application")
            StartExcelSession = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Starting Excel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Function
    End Function

    Private Sub SetExcelFileProps(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal strTitle As String, ByVal strCompany As String)
        ' This needs an open workbook. With none, ActiveWorkbook is Nothing and this throws.
        With mxl.ActiveWorkbook
            .BuiltinDocumentProperties("Title") = strTitle
            .BuiltinDocumentProperties("Author") = dl.UserTitle
            .BuiltinDocumentProperties("Comments") = "Data exported from: " & dl.AppAndVersion(4)
            .BuiltinDocumentProperties("Company") = strCompany
        End With
    End Sub

    Public Function StartWordSession(Optional strProfile As String = "") As Boolean
        StartWordSession = False
        Try
            ' This works like the Excel session: a new Word instance, or a message and False on
            ' failure.
            wd = CreateObject("Word.Application")
            StartWordSession = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Starting Word", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Function
    End Function

    Public Property PDFName() As String
        Get
            Return mstrPDFName
        End Get
        Set(ByVal value As String)
            mstrPDFName = value
        End Set
    End Property

    Public Property DocumentSentTo() As String
        Get
            Return mstrDocumentSentTo
        End Get
        Set(ByVal value As String)
            mstrDocumentSentTo = value
        End Set
    End Property

End Class

Public Class clsShowProViewers
    Private mdl As FenbeNix.Common.clsDatabaseLogon
    Private mstrMyRegistryKey As String
    Private mstrMyEmailAddress As String
    Private mstrErrorLogFile As String
    Private mstrReportLoggingCode As String

    Public Sub New(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal strMyRegistryKey As String, ByVal strMyEmailAddress As String, ByVal strErrorLogFile As String, ByVal strReportLoggingCode As String)
        mdl = dl
        mstrMyRegistryKey = strMyRegistryKey
        mstrMyEmailAddress = strMyEmailAddress        'Required for the Create.SendMail method
        mstrReportLoggingCode = strReportLoggingCode
        mstrErrorLogFile = strErrorLogFile
    End Sub

    '****************************************************************************
    '% Show Report Viewer
    '****************************************************************************
    Public Sub ShowSimpleReportViewer(ByVal cOptions As clsUDOOptions)

        ' An audit entry is written each time a preview is requested, before the viewer opens.
        FenbeNix.Common.clsLogging.AddObjectAuditEntry(mdl, "R", mstrReportLoggingCode, mstrErrorLogFile, True)
        ' The viewer stays on top except in test mode.
        Dim frmTemp As New frmReportViewer With {.DatabaseLogon = mdl, .MyRegistryKey = mstrMyRegistryKey, .FormCaption = "Print Preview for Document " & cOptions.DocumentNo, .FormComment = "",
                .MelvizaLogoVisible = True, .TopBitsVisible = True, .CancelButtonText = "Done", .ActionButtonVisible = True, .ActionButtonText = "PDF", .TopMost = Not mdl.TestMode,
                .UDOOptions = cOptions}

        ' Show is non-modal, so this returns while the preview is still open.
        frmTemp.Show()
    End Sub
    Public Sub ShowSimpleReportViewer(ByVal strPrintMode As String, ByVal strTemplate As String, ByVal strDocumentNo As String, ByVal strDocumentType As String, ByVal strElectronicDocument As String, ByVal strStatus As String, ByVal cOptions As clsUDOOptions)
        FenbeNix.Common.clsLogging.AddObjectAuditEntry(mdl, "R", mstrReportLoggingCode, mstrErrorLogFile, True)
        Dim frmTemp As New frmReportViewer With {
            .DatabaseLogon = mdl, .MyRegistryKey = mstrMyRegistryKey, .FormCaption = "Print Preview for Document " & strDocumentNo, .FormComment = "", .MelvizaLogoVisible = True, .TopBitsVisible = True,
                .CancelButtonText = "Done", .ActionButtonVisible = True, .ActionButtonText = "PDF", .Template = strTemplate, .TopMost = Not mdl.TestMode, .PrintMode = strPrintMode, .DocumentNo = strDocumentNo,
                .DocumentType = strDocumentType, .ElectronicDocument = strElectronicDocument, .DocumentStatus = strStatus, .UDOOptions = cOptions}

        frmTemp.Show()
    End Sub

End Class
