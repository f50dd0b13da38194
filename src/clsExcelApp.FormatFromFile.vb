' Copies row and column formatting from a separate format workbook onto the active sheet of an
' already open target workbook, and also builds a pivot table on the active sheet.
' ApplyFormatFromFile opens the format file and reads its FORMAT sheet from row 6 down to the row
' whose column A reads **END. It lines those rows up against the target rows by the text in column
' A, inserting rows where the two differ. With the drill option it first widens the format sheet
' by three columns and later copies column 3 and the description column onto the row after each
' block of drill lines; without it, it copies columns 3 and 7 whole. Unqualified Cells, Range and
' Selection calls act on whichever sheet was last activated, so each Activate must stay before the
' calls that follow it.
Imports FenbeNix.Net
Imports Microsoft.Office.Core
Imports xl = Microsoft.Office.Interop.Excel

Partial Public Class clsExcelApp

    ''' <summary>
    ''' Errors are not raised to the caller; they are written with a timestamp to strErrorLogFile.
    ''' </summary>
    Public Sub ApplyFormatFromFile(ByVal strTargetWorkbookName As String, ByVal strFormatFilePath As String, _
            ByVal blnHasDrill As Boolean, ByVal strErrorLogFile As String)

        Dim strFormatFileName As String
        ' The result is used as the key into Workbooks, so it must match the Name Excel gives the
        ' workbook opened from strFormatFilePath.
        strFormatFileName = FenbeNix.Net.ssFileServices.ssFileName(strFormatFilePath, True)
        ' Applies format from file at strFormatFilePath to the workbook named strTargetWorkbookName
        ' Workbook strTargetWorkbookName must be open

        Dim intsourcerowcounter As Integer
        Dim intdestrowcounter As Integer

        Dim sngCopyFromColumn As Short
        Dim sngCopyToColumn As Short
        Dim sngCopyDescColumn As Short
        Dim sngVerifyColumn As Integer

        ' In the format sheet, columns 3 to 6 are copied as a row and column 7 holds the
        ' description; sngVerifyColumn is used as the last row, 1000, of the whole-column copies.
        sngCopyFromColumn = 3
        sngCopyToColumn = 6
        sngCopyDescColumn = 7
        sngVerifyColumn = 1000

        ' Three columns are inserted at column 4 of the format sheet in drill mode, so column 6
        ' moves to 9 and column 7 to 10.
        If blnHasDrill Then
            sngCopyToColumn = 9
            sngCopyDescColumn = 10
        Else
            'there is no drill format line
        End If

        Dim wbFormat As xl.Workbook = Nothing

        Try
            With mxl
                ' Switched off for the whole run and switched back on both here and in Finally.
                .DisplayAlerts = False

                wbFormat = .Workbooks.Open(strFormatFilePath)

                ' Inserts three empty columns at column 4, shifting columns 4 and up to the right
                ' by three.
                If blnHasDrill Then
                    .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                    .Workbooks(strFormatFileName).ActiveSheet.columns((sngCopyFromColumn + 1)).Select()
                    .Selection.Insert(Shift:=xl.XlDirection.xlToRight)
                    .Selection.Insert(Shift:=xl.XlDirection.xlToRight)
                    .Selection.Insert(Shift:=xl.XlDirection.xlToRight)

                End If

                ' Data starts at row 6 on both sheets, and the two counters advance together, one
                ' row per pass.
                intsourcerowcounter = 6
                intdestrowcounter = 6

                'add a row right before a row with data
                Do While .Workbooks(strFormatFileName).Worksheets("FORMAT").Cells(intsourcerowcounter, 1).Text <> "**END"
                    Dim blnaddedrow As Boolean
                    blnaddedrow = False
                    If blnHasDrill Then
                        ' A target row whose column A repeats the row above, for example rows 7
                        ' and 8 both reading the same key, is treated as a drill line: it gets no
                        ' inserted row and no pasted format.
                        If .Workbooks(strTargetWorkbookName).ActiveSheet.Cells(intdestrowcounter, 1).Text = .Workbooks(strTargetWorkbookName).ActiveSheet.Cells((intdestrowcounter - 1), 1).Text Then
                            blnaddedrow = True
                        End If
                    End If

                    ' On a mismatch a blank row is inserted in the target and the format row,
                    ' columns 1 to sngCopyToColumn, is pasted into it, so the target row then
                    ' matches the format row.
                    If .Workbooks(strFormatFileName).Worksheets("FORMAT").Cells(intsourcerowcounter, 1).Text <> .Workbooks(strTargetWorkbookName).ActiveSheet.Cells(intdestrowcounter, 1).Text Then
                        If blnaddedrow = False Then
                            ' Activating the target sheet here and the format sheet below is what
                            ' makes the unqualified Range and Cells calls point at the right
                            ' sheet.
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Rows(intdestrowcounter).Select()
                            .Selection.Insert(Shift:=xl.XlDirection.xlDown)

                            .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                            .Range(.Cells(intsourcerowcounter, 1), .Cells(intsourcerowcounter, sngCopyToColumn)).Select()
                            .Selection.Copy()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                            .Cells(intdestrowcounter, 1).select()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Paste()
                            .CutCopyMode = False
                        End If
                    End If

                    If blnHasDrill Then
                        If blnaddedrow = False Then
                            Dim shtnum As Short = 0
                            ' For each consecutive non-empty cell in target column 4 from the
                            ' current row down, a blank row is inserted in the format sheet at the
                            ' source row, pushing the current format row down by one each time so
                            ' later format rows keep step with the target's extra drill lines.
                            Do Until .Workbooks(strTargetWorkbookName).ActiveSheet.Cells((intdestrowcounter + shtnum), sngCopyFromColumn + 1).Text = ""
                                .Workbooks(strFormatFileName).ActiveSheet.Activate()
                                .Workbooks(strFormatFileName).ActiveSheet.Rows(intsourcerowcounter).Select()
                                .Selection.Insert(Shift:=xl.XlDirection.xlDown)
                                shtnum = shtnum + 1
                            Loop
                        End If

                    End If

                    intdestrowcounter = intdestrowcounter + 1
                    intsourcerowcounter = intsourcerowcounter + 1
                Loop


                If blnHasDrill Then
                    ' The second pass rescans from row 6 and skips format rows with a blank column
                    ' A, including those inserted above.
                    intsourcerowcounter = 6
                    'copy format to a line

                    Do While .Workbooks(strFormatFileName).Worksheets("format").Cells(intsourcerowcounter, 1).Text <> "**END"

                        'copies the description column format
                        If .Workbooks(strFormatFileName).Worksheets("format").Cells(intsourcerowcounter, 1).Text <> "" Then
                            intdestrowcounter = 6
                            ' Finds the first target row from row 6 whose column A matches this
                            ' format row.
                            Do While .Workbooks(strTargetWorkbookName).ActiveSheet.Cells(intdestrowcounter, 1).Text <> .Workbooks(strFormatFileName).Worksheets("format").Cells(intsourcerowcounter, 1).Text
                                intdestrowcounter = intdestrowcounter + 1
                            Loop


                            ' Steps past the drill lines, landing on the first row below where
                            ' column 4 is empty.
                            Do While .Workbooks(strTargetWorkbookName).ActiveSheet.Cells(intdestrowcounter, sngCopyFromColumn + 1).Text <> ""
                                intdestrowcounter = intdestrowcounter + 1
                            Loop

                            ' Copies single cells: column 3 first, then the description column, to
                            ' the same columns of that target row.
                            .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                            .Cells(intsourcerowcounter, sngCopyFromColumn).Select()
                            .Selection.Copy()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                            .Cells(intdestrowcounter, sngCopyFromColumn).select()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Paste()
                            .CutCopyMode = False

                            .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                            .Cells(intsourcerowcounter, sngCopyDescColumn).Select()
                            .Selection.Copy()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                            .Cells(intdestrowcounter, sngCopyDescColumn).select()
                            .Workbooks(strTargetWorkbookName).ActiveSheet.Paste()
                            .CutCopyMode = False
                        End If

                        intsourcerowcounter = intsourcerowcounter + 1
                    Loop

                Else
                    'if there is no drill format line
                    .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                    ' Copies rows 1 to 1000 of column 3, and then of the description column, into
                    ' the same cells of the target.
                    .Range(.Cells(1, sngCopyFromColumn), .Cells(sngVerifyColumn, sngCopyFromColumn)).Select()
                    .Selection.Copy()

                    .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                    .Cells(1, sngCopyFromColumn).select()
                    .Workbooks(strTargetWorkbookName).ActiveSheet.Paste()
                    .CutCopyMode = False

                    .Workbooks(strFormatFileName).Worksheets("FORMAT").Activate()
                    .Range(.Cells(1, sngCopyDescColumn), .Cells(sngVerifyColumn, sngCopyDescColumn)).Select()
                    .Selection.Copy()

                    .Workbooks(strTargetWorkbookName).ActiveSheet.Activate()
                    .Cells(1, sngCopyDescColumn).select()
                    .Workbooks(strTargetWorkbookName).ActiveSheet.Paste()
                    .CutCopyMode = False
                End If

                ' The format workbook is closed without saving, so the inserted rows and columns
                ' never reach the file; clearing wbFormat stops Finally from closing it again.
                .Workbooks(strFormatFileName).Activate()
                .ActiveWorkbook.Close(False)
                wbFormat = Nothing

                .DisplayAlerts = True
            End With
        Catch ex As Exception
            ' A message box appears only in test mode; the log entry is always written.
            If FenbeNix.Net.ssTesting.AllowTestMode Then System.Windows.Forms.MessageBox.Show("Error in ApplyFormatFromFile: " & ex.Message)
            Dim strMsg As String = CStr(Date.Now) & "***Error in ApplyFormatFromFile: " & ex.Message
            FenbeNix.Net.ssLogFiles.AddToFile(strErrorLogFile, strMsg)
        Finally
            ' Closes the format workbook when an exception stopped the run before the normal
            ' close.
            If wbFormat IsNot Nothing Then
                Try
                    wbFormat.Close(False)
                Catch
                End Try
            End If
            mxl.DisplayAlerts = True
        End Try

    End Sub

    ''' <summary>
    ''' Calls PivotTableWizard on whichever sheet is active at the time of the call; on failure it
    ''' shows a message box and no exception reaches the caller.
    ''' </summary>
    Public Function PivotTableWizard(ByVal SourceType As xl.XlPivotTableSourceType, _
                ByVal SourceData As xl.Range, ByVal TableDestination As xl.Range, ByVal TableName As String) As xl.PivotTable
        ' Creates a pivot table.  Data is given in SourceData, pivot table
        Dim pTable As xl.PivotTable = Nothing

        Try
            With mxl
                pTable = .ActiveSheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName)
            End With
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error creating pivot table:" & vbCrLf & ex.Message, "Melviza Excel Utilities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Nothing when the wizard failed.
        Return pTable
    End Function

End Class
