' Expands a tagged block of template rows in the worksheet reached through mxl, once for each row
' of a document's finishing-items dataset. The rows between the start and end tags are the
' template. For each data row, a copy is inserted above the template and its tags are filled
' through ReplaceUDOtag. The template and both tag rows are then deleted, and errors surface only
' through the Boolean result.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop


Partial Public Class clsUDO

#Region "clsUDO"

#End Region

#Region "Methods"

    Public Function ReplaceFinishingOrderItems(ByVal dl As FenbeNix.Common.clsDatabaseLogon, ByVal strDocNumber As String) As Boolean

        ' Stays False if anything below throws, because the Catch block is empty.
        ReplaceFinishingOrderItems = False

        Try

            Dim rngFound As excel.Range
            Dim intRow1 As Integer
            Dim intRow2 As Integer
            Dim intCurrentRow As Integer
            Dim intTemplateRowCount As Integer
            Dim i As Integer
            Dim j As Short
            Dim ds As DataSet
            Dim dr As DataRow
            Dim strItemName As String
            Dim intRowCount As Integer

            ds = GetFinishingItemsDataset(dl, strDocNumber)
            intRowCount = ds.Tables(0).Rows.Count

            'Find the beginning of the finishing items
            With mxl
                Call .Cells(1, 1).activate
                rngFound = .Cells.Find(is_TagPrefix & "Start_FinishingItems" & is_TagSuffix, .ActiveCell)
                If rngFound Is Nothing Then
                    ' Without a start tag the sheet is left untouched and the call counts as
                    ' success.
                    Return True
                End If
                rngFound.Activate()
                intRow1 = rngFound.Row

                Call .Cells(1, 1).activate
                ' With no end tag, Find returns Nothing and this line throws, so the function
                ' returns False.
                .Cells.Find(is_TagPrefix & "End_FinishingItems" & is_TagSuffix, .ActiveCell).Activate()
                intRow2 = .ActiveCell.Row

                intTemplateRowCount = intRow2 - intRow1 - 1

                If intRowCount > 0 Then

                    For i = 0 To intRowCount - 1

                        'Get the next row of data
                        dr = ds.Tables(0).Rows.Item(i)

                        ' Copies stack directly under each other: start tag at row 5 and end tag
                        ' at row 8 give two template rows, so copies land at rows 6 and 8.
                        intCurrentRow = intRow1 + (i * intTemplateRowCount) + 1
                        .Rows(intCurrentRow).Select()

                        'Insert new rows
                        For j = 1 To intTemplateRowCount
                            .Selection.Insert(Shift:=excel.XlDirection.xlDown)
                            ' Inserting above the template pushes it and the end tag down, so
                            ' intRow2 keeps pointing at the end-tag row.
                            intRow2 = intRow2 + 1
                        Next j

                        'Copy from template in the new rows, then paste to just above the new rows
                        .Rows((intRow2 - 1) & ":" & (intRow2 - intTemplateRowCount)).select()
                        ' The preceding selection is the template at its shifted place, the rows
                        ' just above the end tag.
                        .Selection.Copy()
                        .Cells(intCurrentRow, 1).activate()
                        .ActiveSheet.Paste()
                        .CutCopyMode = False

                        'Fill in the details
                        .Rows(intCurrentRow & ":" & intCurrentRow + intTemplateRowCount - 1).Select()

                        strItemName = "Selection"
                        ' Each tag name is paired with the same-named column of the current data
                        ' row.
                        ReplaceUDOtag(dl, strItemName, "IssueItemID", dr, "IssueItemID", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strItemName, "IssueItemDescription", dr, "IssueItemDescription", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strItemName, "IssueQty", dr, "IssueQty", "", False, False, "", False, "", "", "", False)
                        ReplaceUDOtag(dl, strItemName, "IssueItemDefaultLocation", dr, "IssueItemDefaultLocation", "", False, False, "", False, "", "", "", False)

                    Next i

                End If

                'Delete the template rows
                .Rows(intRow2 & ":" & (intRow2 - intTemplateRowCount)).select()
                ' Removes the template rows and the end-tag row together; in the example that is
                ' rows 10 to 12.
                .Selection.Delete(Shift:=excel.XlDirection.xlUp)

                'Delete the tags
                .Rows(intRow1).select()
                ' The start tag is still at intRow1 because every insert happened below it.
                .Selection.Delete(Shift:=excel.XlDirection.xlUp)

                ds = Nothing

            End With

            ReplaceFinishingOrderItems = True

        Catch ex As Exception

        End Try

    End Function

#End Region

End Class
