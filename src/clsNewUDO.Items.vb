' Expands the repeating item section of a document template once for each row of the first table
' in mdsDocument, filling each copy's tags from that row. The section lies between Start_Table and
' End_Table tags. It is found either as worksheet rows through the Excel application object mxl,
' or as a substring of the template text mstrData. A tag is filled only if it actually appears in
' the section. In text mode mstrData is rebuilt as head, then one edited copy per item, then tail;
' in spreadsheet mode rows are inserted, copied and filled in place, and the template and tag rows
' are deleted at the end. All value formatting and substitution goes through ReplaceUDOtag, guided
' by shared state such as the masks, document type and currency flag.
Imports FenbeNix.Net

Partial Public Class clsNewUDO

#Region " Item-Level Processing "

    ' Replace the item-level tags in the document template with the data of each document line.
    Private Function ReplaceItems() As Boolean

        ' Starts as False and is set to True only at the end of the text path. The early exits
        ' return True directly, so "nothing to expand" counts as success.
        Dim blnReturnValue As Boolean = False
        ' An empty item table leaves the template untouched and is reported as success.
        If mdsDocument.Tables(0).Rows.Count = 0 Then Return True

        ' Declare its variables.
        Dim dsBatches As DataSet
        Dim rowItem As DataRow
        ' Positions returned by InStr for the start and end tags in mstrData. InStr counts from 1
        ' and returns 0 when a tag is not found, which the guards further down rely on.
        Dim lngStartPos As Long
        Dim lngEndPos As Long
        Dim lngCounter As Long
        Dim lngItemCount As Long
        ' Text-mode pieces of the template: everything before the start tag, the repeating item
        ' section between the tags, and everything after the end tag.
        Dim strHead As String = ""
        Dim strItem As String = ""
        Dim strTail As String = ""
        ' Per-item working string. In text mode it is a fresh copy of strItem for every item; in
        ' spreadsheet mode it is set to the literal "Selection" before the tag calls.
        Dim strItemEdited As String = ""
        Dim strTemp As String
        Dim strBatchNos As String
        Dim strItemID As String
        Dim strPercent As String
        Dim intItemNo As Integer
        Dim lngCounter2 As Integer
        Dim dblItemQty As Double
        Dim dblLineNetValue As Double
        Dim dblLineVATValue As Double
        Dim dblDocumentTotal As Double
        Dim dblLinePreDiscValue As Double
        Dim dblBatchBalance As Double
        Dim dblOutstandingQty As Double
        Dim dblDeliveredQty As Double
        Dim dblParentUndelivered As Double
        Dim dblUndeliveredQty As Double
        Dim blnItemID As Boolean
        Dim blnClientReference As Boolean
        Dim blnAttrCertAuth As Boolean
        Dim blnAttrSize As Boolean
        Dim blnManufacturedDate As Boolean
        Dim blnUseByDate As Boolean
        Dim blnExternalID As Boolean
        Dim blnPWProductCode As Boolean
        Dim blnDesc1 As Boolean
        Dim blnShortDesc As Boolean
        Dim blnDesc2 As Boolean
        Dim blnInternalComments As Boolean
        Dim blnBatch As Boolean
        Dim blnQty As Boolean
        Dim blnDocumentQty As Boolean
        Dim blnDeliveredQty As Boolean
        Dim blnPrice As Boolean
        Dim blnVATRate As Boolean
        Dim blnVATCode As Boolean
        Dim blnUnits As Boolean
        Dim blnRequisitioner As Boolean
        Dim blnRequisitionDate As Boolean
        Dim blnUnitsTitle As Boolean
        Dim blnUnitsCode As Boolean
        Dim blnItemDeliveryDate As Boolean
        Dim blnCombinedDeliveryDate As Boolean
        Dim blnItemLocation As Boolean
        Dim blnTFItemLocation As Boolean
        Dim blnVATAmount As Boolean
        Dim blnNet As Boolean
        Dim blnPreDisc As Boolean
        Dim blnGross As Boolean
        Dim blnLineNo As Boolean
        Dim blnBasePrice As Boolean
        Dim blnBaseUnits As Boolean
        Dim blnBaseQty As Boolean
        Dim blnItemRef As Boolean
        Dim blnItemDept As Boolean
        Dim blnItemNom As Boolean
        Dim blnItemAcc As Boolean
        Dim blnItem2ndAcc As Boolean
        Dim blnDiscount As Boolean
        Dim blnCommission As Boolean
        Dim blnPriceDisc As Boolean
        Dim blnNetDisc As Boolean
        Dim blnBarcode As Boolean
        Dim blnOutstandingQty As Boolean
        Dim blnMass As Boolean
        Dim blnCommodityCode As Boolean
        Dim blnItemCountryOfOrigin As Boolean
        Dim blnPrintDescription As Boolean
        Dim blnCountedQty As Boolean
        Dim blnTextField1 As Boolean
        Dim blnTextField2 As Boolean
        Dim blnTextField3 As Boolean
        Dim blnTextField4 As Boolean
        Dim blnTextField5 As Boolean
        Dim blnTextField6 As Boolean
        Dim blnRequestedQty As Boolean
        Dim blnItemObjects As Boolean
        Dim blnItemStatus As Boolean
        Dim blnItemInvoiceStatus As Boolean
        Dim blnAccountItemRef As Boolean
        Dim blnAccountItemPriceValidFrom As Boolean
        Dim blnAccountItemPriceValidTo As Boolean
        Dim blnRetailPrice As Boolean
        Dim blnItemParentDocument As Boolean
        Dim blnItemParentRef As Boolean
        Dim blnNetRetailPrice As Boolean
        Dim blnSupplierLedger As Boolean
        Dim blnSupplierAccount As Boolean
        Dim blnSupplierAccountTitle As Boolean
        Dim blnUndeliveredQty As Boolean
        Dim blnPerformance As Boolean
        Dim blnEvent As Boolean
        Dim blnComponent As Boolean
        ' Holds the performance value of the previous item so that changes of group can be
        ' detected. It starts as the user-cancelled sentinel string from the imported string
        ' helpers, so the first item is never treated as the start of a new group.
        Dim strModifiedItem As String = FenbeNix.Net.ssStrings.ssUserCancelledString()
        ' Summary sequence of the previous item. In spreadsheet mode it is seeded from the first
        ' item, so that only later changes of SUMMARYSEQ insert the "Other Charges" block.
        Dim intPrevSummarySeq As Integer = 0

        Dim intCounter1 As Integer
        Dim intCounter2 As Integer
        Dim intNoOfItems As Integer
        Dim rowComps As DataRow
        Dim intRowNo As Short
        Dim lngInsertRowNo As Integer

        ' Row bookkeeping for the spreadsheet path. intInsertRows1 is the start-tag row.
        ' lngInsertRows2 follows the end-tag row as rows are inserted above it. lngInsertRows3 is
        ' the number of template rows between the tags. lngInsertRows counts the extra rows added
        ' for spacing, summaries and components, so that each later item is pasted below them.
        Dim intInsertRows1 As Integer
        Dim lngInsertRows2 As Integer
        Dim lngInsertRows3 As Integer
        Dim lngInsertRows As Integer

        ' The row count drives both the per-item loops below and the row arithmetic of the
        ' spreadsheet path.
        intNoOfItems = mdsDocument.Tables(0).Rows.Count
        If intNoOfItems = 0 Then Return True

        ' Prepare document item-specific tags for replacement
        rowItem = mdsDocument.Tables(0).Rows(0)
        ' Only the first row's item_id is checked. If it is null, the whole item section is left
        ' unexpanded, tags and all, even if later rows hold items.
        If rowItem.IsNull("item_id") Then
            Return True
        End If

        ' Look for start table tag.
        If mblnUseExcel Then
            ' Spreadsheet mode: the item section is a block of rows, and the tags are located with
            ' Range.Find instead of InStr.
            With mxl
                ' Activating A1 first makes the Find, which searches after the active cell, start
                ' from the top of the sheet. The first Start_Table cell in the forward search
                ' order is therefore the one used.
                .Cells(1, 1).activate()
                .Cells.Find(strTagPrefix & "Start_Table" & strTagSuffix,
                    .ActiveCell, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value).Activate()

                ' Row of the cell the Find activated. Later row arithmetic treats this row as the
                ' start tag, and it is deleted at the very end.
                intInsertRows1 = .ActiveCell.Row   'Start tag or blank row after start tag

                ' The search returns to A1 so that the End_Table search also starts from the top
                ' and does not depend on where the start tag was found.
                .Cells(1, 1).activate()

                ' Look for end table tag.
                .Cells.Find(strTagPrefix & "End_Table" & strTagSuffix,
                .ActiveCell, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Microsoft.Office.Interop.Excel.XlSearchDirection.xlNext, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value).Activate()
                lngInsertRows2 = .ActiveCell.Row 'End tag or blank row before end tag
                ' Number of template rows strictly between the two tag rows. For example, a start
                ' tag on row 5 and an end tag on row 9 give 9 - 5 - 1 = 3 template rows, 6 to 8.
                lngInsertRows3 = lngInsertRows2 - intInsertRows1 - 1
                'copy of blank rows between start and end tags
                strItem = ""
                ' Only columns 1 to 20 of the template rows are read. A tag placed beyond column
                ' 20 would not be detected and its field would not be filled.
                .Range(.Cells(intInsertRows1 + 1, 1), .Cells(lngInsertRows2 - 1, 20)).Select()

                ' The text of every cell in the selection is joined into strItem. That string is
                ' used only to decide which tags are present; the rows themselves are what get
                ' copied.
                For Each rngBlankRow As Microsoft.Office.Interop.Excel.Range In .Selection.Cells
                    strItem = strItem + rngBlankRow.Text
                Next

            End With
        Else
            ' Retrieve the header, item and footer sections of the document from the UDO.
            lngStartPos = InStr(mstrData, strTagPrefix & "Start_Table" & strTagSuffix)
            ' A missing tag gives 0 here, and the guards below turn that into an early successful
            ' return.
            lngEndPos = InStr(mstrData, strTagPrefix & "End_Table" & strTagSuffix)

            ' The skip length used to step over a tag is Len(strTagPrefix) + this value +
            ' Len(strTagSuffix), i.e. the tag name length plus 2 more characters. Start_Table
            ' gives 11 + 2 = 13.
            intCounter1 = Len("Start_Table") + 2 ' don't need it really but here to show the inserting of this value
            intCounter2 = Len("End_Table") + 2   ' don't need it really but here to show the inserting of this value

            ' Chop the items out of the main
            If lngStartPos = 0 Then Return True

            ' If only the start tag has been found but not the end tag or vice versa
            ' OR if the end tag has been found before the start tag then return.
            If lngStartPos < 1 Or lngEndPos < 1 Or lngStartPos >= lngEndPos Then
                ' This covers an end tag without a start tag, and an end tag that appears at or
                ' before the start tag. The template is then left unchanged.
                Return True
            Else

                ' Each extension chooses how much to skip after a tag. XML, RTF and any other
                ' extension skip one strNewLine after the tag; only TML skips nothing extra.
                If mstrExtension = "XML" Then
                    ' The head runs up to the character just before the start tag, which is
                    ' lngStartPos - 1 characters.
                    strHead = Mid$(mstrData, 1, lngStartPos - 1)
                    ' The item section starts after the start tag and its line break, and stops
                    ' just before the end tag. For example, with one-character prefix and suffix,
                    ' a two-character strNewLine and the start tag at 101, it begins at 101 + 1 +
                    ' 13 + 1 + 2 = 118. Its length is lngEndPos - 101 - 17.
                    strItem = Mid$(mstrData, lngStartPos + Len(strTagPrefix) + intCounter1 + Len(strTagSuffix) + Len(strNewLine),
                    lngEndPos - lngStartPos - Len(strTagPrefix) - intCounter1 - Len(strTagSuffix) - Len(strNewLine))
                    ' The tail starts after the end tag plus the same skip length. That skip uses
                    ' intCounter2, the End_Table name length plus 2 = 11.
                    strTail = Mid$(mstrData, lngEndPos + Len(strTagPrefix) + intCounter2 + Len(strTagSuffix) + Len(strNewLine))
                ElseIf mstrExtension = "TML" Then
                    ' TML templates have no line break skipped around the tags, so the offsets add
                    ' Len("") = 0 in place of the newline length.
                    strHead = Mid$(mstrData, 1, lngStartPos - 1)
                    strItem = Mid$(mstrData, lngStartPos + Len(strTagPrefix) + intCounter1 + Len(strTagSuffix) + Len(""),
                    lngEndPos - lngStartPos - Len(strTagPrefix) - intCounter1 - Len(strTagSuffix) - Len(""))
                    strTail = Mid$(mstrData, lngEndPos + Len(strTagPrefix) + intCounter2 + Len(strTagSuffix) + Len(""))
                ElseIf mstrExtension = "RTF" Then
                    strHead = Mid$(mstrData, 1, lngStartPos - 1)
                    ' RTF uses the same offsets as XML. Any difference between the formats would
                    ' have to be made inside these lines.
                    strItem = Mid$(mstrData, lngStartPos + Len(strTagPrefix) + intCounter1 + Len(strTagSuffix) + Len(strNewLine),
                   lngEndPos - lngStartPos - Len(strTagPrefix) - intCounter1 - Len(strTagSuffix) - Len(strNewLine))
                    strTail = Mid$(mstrData, lngEndPos + Len(strTagPrefix) + intCounter2 + Len(strTagSuffix) + Len(strNewLine))
                Else
                    ' Any other extension falls back to the same newline-skipping offsets as XML
                    ' and RTF.
                    strHead = Mid$(mstrData, 1, lngStartPos - 1)
                    strItem = Mid$(mstrData, lngStartPos + Len(strTagPrefix) + intCounter1 + Len(strTagSuffix) + Len(strNewLine),
                       lngEndPos - lngStartPos - Len(strTagPrefix) - intCounter1 - Len(strTagSuffix) - Len(strNewLine))
                    strTail = Mid$(mstrData, lngEndPos + Len(strTagPrefix) + intCounter2 + Len(strTagSuffix) + Len(strNewLine))
                End If
            End If
        End If


        ' Begin by working out which data needs to be retrieved for this
        ' document, so data is not retrieved that isn't going to be used.
        blnItemID = (InStr(strItem, strTagPrefix & "Item_ID" & strTagSuffix) > 0)
        blnClientReference = (InStr(strItem, strTagPrefix & "ClientReference" & strTagSuffix) > 0)
        blnAttrCertAuth = (InStr(strItem, strTagPrefix & "AttrCertAuth" & strTagSuffix) > 0)
        blnAttrSize = (InStr(strItem, strTagPrefix & "AttrSize" & strTagSuffix) > 0)
        blnManufacturedDate = (InStr(strItem, strTagPrefix & "ManufacturedDate" & strTagSuffix) > 0)
        blnUseByDate = (InStr(strItem, strTagPrefix & "UseByDate" & strTagSuffix) > 0)
        blnExternalID = (InStr(strItem, strTagPrefix & "ExternalID" & strTagSuffix) > 0)
        blnPWProductCode = (InStr(strItem, strTagPrefix & "PWProductCode" & strTagSuffix) > 0)
        blnDesc1 = (InStr(strItem, strTagPrefix & "Description1" & strTagSuffix) > 0)
        blnShortDesc = (InStr(strItem, strTagPrefix & "ShortDescription" & strTagSuffix) > 0)
        blnDesc2 = (InStr(strItem, strTagPrefix & "Description2" & strTagSuffix) > 0)
        blnInternalComments = (InStr(strItem, strTagPrefix & "ItemInternalComments" & strTagSuffix) > 0)
        ' The Batch flag costs a per-item dataset lookup, so it is worth leaving out of templates
        ' that do not print batches.
        blnBatch = (InStr(strItem, strTagPrefix & "Batch" & strTagSuffix) > 0)
        blnQty = (InStr(strItem, strTagPrefix & "Qty" & strTagSuffix) > 0)
        blnDocumentQty = (InStr(strItem, strTagPrefix & "DocumentQty" & strTagSuffix) > 0)
        blnDeliveredQty = (InStr(strItem, strTagPrefix & "DeliveredQty" & strTagSuffix) > 0)
        blnPrice = (InStr(strItem, strTagPrefix & "Price" & strTagSuffix) > 0)
        blnVATRate = (InStr(strItem, strTagPrefix & "VATRate" & strTagSuffix) > 0)
        blnVATCode = (InStr(strItem, strTagPrefix & "VATCode" & strTagSuffix) > 0)
        blnUnits = (InStr(strItem, strTagPrefix & "Units" & strTagSuffix) > 0)
        blnRequisitioner = (InStr(strItem, strTagPrefix & "ItemRequisitioner" & strTagSuffix) > 0)
        blnRequisitionDate = (InStr(strItem, strTagPrefix & "RequisitionDate" & strTagSuffix) > 0)
        blnUnitsTitle = (InStr(strItem, strTagPrefix & "UnitsTitle" & strTagSuffix) > 0)
        blnUnitsCode = (InStr(strItem, strTagPrefix & "UnitsCode" & strTagSuffix) > 0)
        blnItemDeliveryDate = (InStr(strItem, strTagPrefix & "ItemDeliveryDate" & strTagSuffix) > 0)
        blnCombinedDeliveryDate = (InStr(strItem, strTagPrefix & "CombinedDeliveryDate" & strTagSuffix) > 0)
        blnItemLocation = (InStr(strItem, strTagPrefix & "ItemLocation" & strTagSuffix) > 0)
        blnTFItemLocation = (InStr(strItem, strTagPrefix & "TransfFromItemLocation" & strTagSuffix) > 0)
        blnVATAmount = (InStr(strItem, strTagPrefix & "VATAmount" & strTagSuffix) > 0)
        ' Net, PreDisc and Gross are computed values. They are filled from locals through the
        ' placeholder column "DummyQueryEndField", not read straight from a column.
        blnNet = (InStr(strItem, strTagPrefix & "Net" & strTagSuffix) > 0)
        blnPreDisc = (InStr(strItem, strTagPrefix & "PreDisc" & strTagSuffix) > 0)
        blnGross = (InStr(strItem, strTagPrefix & "Gross" & strTagSuffix) > 0)
        blnLineNo = (InStr(strItem, strTagPrefix & "LineNo" & strTagSuffix) > 0)
        blnBasePrice = (InStr(strItem, strTagPrefix & "BasePrice" & strTagSuffix) > 0)
        blnBaseUnits = (InStr(strItem, strTagPrefix & "BaseUnits" & strTagSuffix) > 0)
        blnBaseQty = (InStr(strItem, strTagPrefix & "BaseQty" & strTagSuffix) > 0)
        blnItemRef = (InStr(strItem, strTagPrefix & "ItemRef" & strTagSuffix) > 0)
        blnItemDept = (InStr(strItem, strTagPrefix & "ItemDept" & strTagSuffix) > 0)
        blnItemNom = (InStr(strItem, strTagPrefix & "ItemNom" & strTagSuffix) > 0)
        blnItemAcc = (InStr(strItem, strTagPrefix & "ItemAcc" & strTagSuffix) > 0)
        blnItem2ndAcc = (InStr(strItem, strTagPrefix & "Item2ndAcc" & strTagSuffix) > 0)
        blnDiscount = (InStr(strItem, strTagPrefix & "Discount" & strTagSuffix) > 0)
        blnCommission = (InStr(strItem, strTagPrefix & "Commission" & strTagSuffix) > 0)
        blnPriceDisc = (InStr(strItem, strTagPrefix & "PriceDisc" & strTagSuffix) > 0)
        blnNetDisc = (InStr(strItem, strTagPrefix & "NetDisc" & strTagSuffix) > 0)
        blnBarcode = (InStr(strItem, strTagPrefix & "Barcode" & strTagSuffix) > 0)
        blnOutstandingQty = (InStr(strItem, strTagPrefix & "OutstandingQty" & strTagSuffix) > 0)
        blnMass = (InStr(strItem, strTagPrefix & "Mass" & strTagSuffix) > 0)
        blnItemCountryOfOrigin = (InStr(strItem, strTagPrefix & "ItemCountryOfOrigin" & strTagSuffix) > 0)
        blnCommodityCode = (InStr(strItem, strTagPrefix & "CommodityCode" & strTagSuffix) > 0)
        blnPrintDescription = (InStr(strItem, strTagPrefix & "PrintDescription" & strTagSuffix) > 0)
        blnCountedQty = (InStr(strItem, strTagPrefix & "CountedQty" & strTagSuffix) > 0)
        blnTextField1 = (InStr(strItem, strTagPrefix & "TextField1" & strTagSuffix) > 0)
        blnTextField2 = (InStr(strItem, strTagPrefix & "TextField2" & strTagSuffix) > 0)
        blnTextField3 = (InStr(strItem, strTagPrefix & "TextField3" & strTagSuffix) > 0)
        blnTextField4 = (InStr(strItem, strTagPrefix & "TextField4" & strTagSuffix) > 0)
        blnTextField5 = (InStr(strItem, strTagPrefix & "TextField5" & strTagSuffix) > 0)
        blnTextField6 = (InStr(strItem, strTagPrefix & "TextField6" & strTagSuffix) > 0)
        blnRequestedQty = (InStr(strItem, strTagPrefix & "RequestedQty" & strTagSuffix) > 0)
        blnItemObjects = (InStr(strItem, strTagPrefix & "ItemObjects" & strTagSuffix) > 0)
        blnItemStatus = (InStr(strItem, strTagPrefix & "ItemStatus" & strTagSuffix) > 0)
        blnItemInvoiceStatus = (InStr(strItem, strTagPrefix & "ItemInvoiceStatus" & strTagSuffix) > 0)
        blnAccountItemRef = (InStr(strItem, strTagPrefix & "AccountItemRef" & strTagSuffix) > 0)
        blnAccountItemPriceValidFrom = (InStr(strItem, strTagPrefix & "AccountItemPriceValidFrom" & strTagSuffix) > 0)
        blnAccountItemPriceValidTo = (InStr(strItem, strTagPrefix & "AccountItemPriceValidTo" & strTagSuffix) > 0)
        blnRetailPrice = (InStr(strItem, strTagPrefix & "RetailPrice" & strTagSuffix) > 0)
        blnItemParentDocument = (InStr(strItem, strTagPrefix & "ItemParentDocument" & strTagSuffix) > 0)
        blnItemParentRef = (InStr(strItem, strTagPrefix & "ItemParentReference" & strTagSuffix) > 0)
        blnNetRetailPrice = (InStr(strItem, strTagPrefix & "NetRetailPrice" & strTagSuffix) > 0)
        blnSupplierLedger = (InStr(strItem, strTagPrefix & "SupplyingLedger" & strTagSuffix) > 0)
        blnSupplierAccount = (InStr(strItem, strTagPrefix & "SupplyingAccount" & strTagSuffix) > 0)
        blnSupplierAccountTitle = (InStr(strItem, strTagPrefix & "SupplyingAccountTitle" & strTagSuffix) > 0)
        blnUndeliveredQty = (InStr(strItem, strTagPrefix & "UndeliveredQty" & strTagSuffix) > 0)
        blnPerformance = (InStr(strItem, strTagPrefix & "Performance" & strTagSuffix) > 0)
        blnEvent = (InStr(strItem, strTagPrefix & "Event" & strTagSuffix) > 0)

        ' Component printing applies only when this licence flag is set. Without it, a ComponentID
        ' tag is ignored.
        If mblnLicenceDK Then
            'If the document contains component tags, the components of each
            'item are printed as well and the document is printed wide.
            blnComponent = (InStr(strItem, strTagPrefix & "ComponentID" & strTagSuffix) > 0)
            If blnComponent Then
                ' mblnWidePrint is shared state that other parts of the class read, so merely
                ' having a ComponentID tag in the section changes the output width.
                mblnWidePrint = True
            End If
        End If

        If mblnUseExcel Then
            Dim xlsTest As Microsoft.Office.Interop.Excel.Application
            ' From here on the application object is used through a typed Excel.Application
            ' variable.
            xlsTest = mxl
            ' No extra rows have been added yet, so the first item is pasted directly below the
            ' start tag.
            lngInsertRows = 0

            For intItemNo = 0 To intNoOfItems - 1
                ' Target row for this item's copy. With the start tag on row 5 and 3 template
                ' rows, item 0 goes to 5 + 0 + 1 + 0 = 6 and item 1 to 5 + 3 + 1 + 0 = 9. Each
                ' extra row inserted earlier pushes the target down by one.
                lngInsertRowNo = intInsertRows1 + (intItemNo * lngInsertRows3) + 1 + lngInsertRows

                ' Selecting the target row makes the Insert calls below push it and everything
                ' beneath it down.
                xlsTest.Rows(lngInsertRowNo).Select()

                ' Makes room for one copy of the template. Each insert also moves the end-tag row
                ' down by one, which is tracked in lngInsertRows2.
                For lngCounter2 = 1 To lngInsertRows3
                    'insert blank row
                    xlsTest.Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                    lngInsertRows2 = lngInsertRows2 + 1
                Next
                ' The template rows always sit directly above the end tag. With the end tag now on
                ' row 12 and 3 template rows, this selects rows 11 to 9, the shifted originals.
                xlsTest.Rows((lngInsertRows2 - 1) & ":" & (lngInsertRows2 - lngInsertRows3)).Select()

                'copy blank rows and insert before start detail row
                xlsTest.Selection.Copy()

                ' The paste goes to column 1 of the target row, which fills the blank rows just
                ' inserted.
                xlsTest.Cells(lngInsertRowNo, 1).activate()

                ' Paste rows.
                xlsTest.ActiveSheet.Paste()
                ' Ends Excel's copy mode so that the next selection and insert are not affected by
                ' the pending copy.
                xlsTest.CutCopyMode = False

                ' Select the start to end tags
                xlsTest.Rows(lngInsertRowNo & ":" & lngInsertRowNo + lngInsertRows3 - 1).Select()

                ' The current item row is the data source for every tag call in this iteration.
                rowItem = mdsDocument.Tables(0).Rows(intItemNo)
                strItemID = mdsDocument.Tables(0).Rows(intItemNo).Item("item_id")
                ' Seeding from the first item means the summary check further down sees no change
                ' on item 0.
                If intItemNo = 0 Then intPrevSummarySeq = CInt(rowItem.Item("SUMMARYSEQ"))

                ' Signals the tag calls to work on the selected worksheet rows, which are the
                ' item's freshly pasted copy, instead of on template text.
                strItemEdited = "Selection"

                ' First, take care of item tags.
                ' When components are printed, the item tags are filled in with the components further down.
                If mblnLicenceDK And blnComponent Then
                Else
                    ' With component printing, the identifier, client reference and descriptions
                    ' are left alone here. They are filled in the component block further down.
                    If blnItemID Then Call ReplaceUDOtag(strItemEdited, "Item_ID", rowItem, "item_id", "", False, False, "", False, "", "", "")
                    If blnClientReference Then Call ReplaceUDOtag(strItemEdited, "ClientReference", rowItem, "customer_item_ID", "", False, False, "", False, "", "", "")
                    If blnShortDesc Then Call ReplaceUDOtag(strItemEdited, "ShortDescription", rowItem, "short_description", "", False, False, "", False, "", "", "")
                    If blnDesc1 Then Call ReplaceUDOtag(strItemEdited, "Description1", rowItem, "description", "", False, False, "", False, "", "", "")
                End If

                If blnDesc2 Then Call ReplaceUDOtag(strItemEdited, "Description2", rowItem, "item_comments", "", False, False, "", False, "", "", "")
                If blnInternalComments Then Call ReplaceUDOtag(strItemEdited, "ItemInternalComments", rowItem, "item_internal_comments", "", False, False, "", False, "", "", "")

                ' Print the item price in foreign currency if required.
                If blnPrice Then
                    ' A currency flag of "Y" reports amounts in document currency from the
                    ' document_ columns; any other value uses the home-currency item columns. The
                    ' same choice is made for VAT, net and pre-discount values below.
                    If mstrCurrencyReport = "Y" Then
                        Call ReplaceUDOtag(strItemEdited, "Price", rowItem, "document_price", mstrPriceMask, False, False, "", False, "", "", "")
                    Else
                        Call ReplaceUDOtag(strItemEdited, "Price", rowItem, "item_price", mstrPriceMask, False, False, "", False, "", "", "")
                    End If
                End If

                If blnRetailPrice Then Call ReplaceUDOtag(strItemEdited, "RetailPrice", rowItem, "retail_price", mstrPriceMask, False, False, "", False, "", "", "")
                If blnNetRetailPrice Then Call ReplaceUDOtag(strItemEdited, "NetRetailPrice", rowItem, "net_retail_price", mstrPriceMask, False, False, "", False, "", "", "")

                ' The VAT rate has a fixed two-decimal mask with thousands separators, independent
                ' of mstrPriceMask.
                If blnVATRate Then Call ReplaceUDOtag(strItemEdited, "VATRate", rowItem, "item_tax_rate", "###,##0.00", False, False, "", False, "", "", "")
                If blnUnits Then Call ReplaceUDOtag(strItemEdited, "Units", rowItem, "uom_symbol", "", False, False, "", False, "", "", "")
                If blnUnitsTitle Then Call ReplaceUDOtag(strItemEdited, "UnitsTitle", rowItem, "uom_description", "", False, False, "", False, "", "", "")
                If blnUnitsCode Then Call ReplaceUDOtag(strItemEdited, "UnitsCode", rowItem, "uom_code", "", False, False, "", False, "", "", "")
                If blnItemDeliveryDate Then Call ReplaceUDOtag(strItemEdited, "ItemDeliveryDate", rowItem, "item_delivery_date", mstrDateMask, False, False, "", False, "", "", "")
                If blnCombinedDeliveryDate Then Call ReplaceUDOtag(strItemEdited, "CombinedDeliveryDate", rowItem, "combined_delivery_date", mstrDateMask, False, False, "", False, "", "", "")
                If blnLineNo Then Call ReplaceUDOtag(strItemEdited, "LineNo", rowItem, "line_no", "", False, False, "", False, "", "", "")
                If blnBasePrice Then Call ReplaceUDOtag(strItemEdited, "BasePrice", rowItem, "base_price", mstrPriceMask, False, False, "", False, "", "", "")
                If blnBaseUnits Then Call ReplaceUDOtag(strItemEdited, "BaseUnits", rowItem, "base_uom", "", False, False, "", True, "", "", "")

                If blnTextField1 Then Call ReplaceUDOtag(strItemEdited, "TextField1", rowItem, "text_field_1", "", False, False, "", False, "", "", "")
                If blnTextField2 Then Call ReplaceUDOtag(strItemEdited, "TextField2", rowItem, "text_field_2", "", False, False, "", False, "", "", "")
                If blnTextField3 Then Call ReplaceUDOtag(strItemEdited, "TextField3", rowItem, "text_field_3", "", False, False, "", False, "", "", "")
                If blnTextField4 Then Call ReplaceUDOtag(strItemEdited, "TextField4", rowItem, "text_field_4", "", False, False, "", False, "", "", "")
                If blnTextField5 Then Call ReplaceUDOtag(strItemEdited, "TextField5", rowItem, "text_field_5", "", False, False, "", False, "", "", "")
                If blnTextField6 Then Call ReplaceUDOtag(strItemEdited, "TextField6", rowItem, "text_field_6", "", False, False, "", False, "", "", "")


                If blnVATCode Then Call ReplaceUDOtag(strItemEdited, "VATCode", rowItem, "item_tax_code", "", False, False, "", False, "", "", "")
                If blnExternalID Then Call ReplaceUDOtag(strItemEdited, "ExternalID", rowItem, "external_id", "", False, False, "", False, "", "", "")
                If blnRequisitionDate Then Call ReplaceUDOtag(strItemEdited, "RequisitionDate", rowItem, "required_by", mstrDateMask, False, False, "", False, "", "", "")
                If blnSupplierLedger Then Call ReplaceUDOtag(strItemEdited, "SupplyingLedger", rowItem, "supplying_ledger", "", False, False, "", False, "", "", "")
                If blnSupplierAccount Then Call ReplaceUDOtag(strItemEdited, "SupplyingAccount", rowItem, "supplying_account", "", False, False, "", False, "", "", "")
                If blnSupplierAccountTitle Then Call ReplaceUDOtag(strItemEdited, "SupplyingAccountTitle", rowItem, "supplying_acc_title", "", False, False, "", False, "", "", "")

                If blnItemStatus Then Call ReplaceUDOtag(strItemEdited, "ItemStatus", rowItem, "document_status", "", False, False, "I", False, "", "", "")
                If blnItemInvoiceStatus Then Call ReplaceUDOtag(strItemEdited, "ItemInvoiceStatus", rowItem, "item_invoice_status", "", False, False, "I", False, "", "", "")

                If blnPrintDescription Then Call ReplaceUDOtag(strItemEdited, "PrintDescription", rowItem, "print_description", "", False, False, "", False, "", "", "")
                ' The ordered quantity is kept in a local because the outstanding quantity and the
                ' net discount total are computed from it further down.
                If Not rowItem.IsNull("document_qty") Then dblItemQty = rowItem.Item("document_qty")
                If blnDocumentQty Then Call ReplaceUDOtag(strItemEdited, "DocumentQty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")

                'Print the item quantity tag here only if the components are not printed.
                If mblnLicenceDK And blnComponent Then
                Else
                    If blnQty Then Call ReplaceUDOtag(strItemEdited, "Qty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                End If

                ' Quotations ("QT") skip every delivery-related column, so those columns need not
                ' exist in a quotation's item table.
                If mstrDocumentType <> "QT" Then
                    ' The delivered quantity is read into a local for the outstanding-quantity
                    ' arithmetic below.
                    dblDeliveredQty = rowItem.Item("delivered_qty")
                    If blnDeliveredQty Then Call ReplaceUDOtag(strItemEdited, "DeliveredQty", rowItem, "delivered_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                    dblBatchBalance = rowItem.Item("stocktake_qty")
                    If blnCountedQty Then Call ReplaceUDOtag(strItemEdited, "CountedQty", rowItem, "stocktake_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                    If blnUndeliveredQty Then
                        ' The undelivered quantity comes from parent_undelivered and is clamped at
                        ' zero. For example, -2 prints as 0 and 5 prints as 5.
                        dblParentUndelivered = rowItem.Item("parent_undelivered")
                        dblUndeliveredQty = dblParentUndelivered
                        dblUndeliveredQty = Math.Max(dblUndeliveredQty, 0)
                        strTemp = Format(dblUndeliveredQty, "")
                        Call ReplaceUDOtag(strItemEdited, "UndeliveredQty", rowItem, "DummyQueryEndField", mstrQuantityMask, False, False, "", False, strTemp, "", "")
                    End If

                    If blnOutstandingQty Then
                        Select Case mstrDocumentType
                            Case Is = "SO", "PO"
                                ' For sales and purchase orders the outstanding quantity is
                                ' ordered minus delivered, clamped at zero. 10 ordered and 4
                                ' delivered give 6; 10 ordered and 12 delivered give 0, not -2.
                                dblOutstandingQty = dblItemQty - dblDeliveredQty
                                If IsDBNull(dblOutstandingQty) Then
                                    dblOutstandingQty = dblItemQty
                                End If
                                dblOutstandingQty = Math.Max(dblOutstandingQty, 0)
                                strTemp = Format(dblOutstandingQty, "")
                                Call ReplaceUDOtag(strItemEdited, "OutstandingQty", rowItem, "DummyQueryEndField", mstrQuantityMask, False, False, "", False, strTemp, "", "")
                            ' Works orders read outstanding and manufactured quantities straight
                            ' from the row. The ManufacturedQty tag is filled only when the
                            ' OutstandingQty tag is also present.
                            Case "WO"
                                Call ReplaceUDOtag(strItemEdited, "OutstandingQty", rowItem, "OUTSTANDING_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                                Call ReplaceUDOtag(strItemEdited, "ManufacturedQty", rowItem, "MANUFACTURED_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                            Case Else
                        End Select
                    End If

                    ' The requested quantity is filled from the outstanding quantity column.
                    If blnRequestedQty Then Call ReplaceUDOtag(strItemEdited, "RequestedQty", rowItem, "OUTSTANDING_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                End If

                If blnBaseQty Then Call ReplaceUDOtag(strItemEdited, "BaseQty", rowItem, "QUANTITY", mstrQuantityMask, False, False, "", False, "", "", "")
                If blnItemLocation Then Call ReplaceUDOtag(strItemEdited, "ItemLocation", rowItem, "ITEM_LOCATION", "", False, False, "", False, "", "", "")
                If blnTFItemLocation Then Call ReplaceUDOtag(strItemEdited, "TransfFromItemLocation", rowItem, "TF_ITEM_LOCATION", "", False, False, "", False, "", "", "")

                ' A null item_vat_value forces zero VAT even when document-currency reporting
                ' would read document_vat_value.
                If rowItem.IsNull("item_vat_value") Then
                    dblLineVATValue = 0
                Else
                    If mstrCurrencyReport = "Y" Then
                        If rowItem.IsNull("document_vat_value") Then
                            dblLineVATValue = 0
                        Else
                            dblLineVATValue = CDbl(rowItem.Item("document_vat_value"))
                        End If
                    Else
                        If rowItem.IsNull("item_vat_value") Then
                            dblLineVATValue = 0
                        Else
                            dblLineVATValue = CDbl(rowItem.Item("item_vat_value"))
                        End If
                    End If
                End If

                ' The computed VAT is passed as its default ToString text, and the price mask is
                ' handed to the tag call along with it.
                If blnVATAmount Then Call ReplaceUDOtag(strItemEdited, "VATAmount", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLineVATValue.ToString, "", "")

                ' Actual value (which is same as price unless trade disc exists). Value is net of VAT.
                ' If prices are going to be displayed in foreign currency
                If mstrCurrencyReport = "Y" Then
                    If rowItem.IsNull("item_document_net_value") Then
                        dblLineNetValue = 0
                    Else
                        dblLineNetValue = CDbl(rowItem.Item("item_document_net_value"))
                    End If
                Else
                    If rowItem.IsNull("item_home_net_value") Then
                        dblLineNetValue = 0
                    Else
                        dblLineNetValue = CDbl(rowItem.Item("item_home_net_value"))
                    End If
                End If

                ' The pre-discount value is read only for non-quotations. For a quotation,
                ' dblLinePreDiscValue is not set in this iteration.
                If mstrDocumentType <> "QT" Then
                    ' If prices are going to be displayed in foreign currency
                    If mstrCurrencyReport = "Y" Then
                        If rowItem.IsNull("ITEM_DOCUMENT_PREDISC_VALUE") Then
                            dblLinePreDiscValue = 0
                        Else
                            dblLinePreDiscValue = CDbl(rowItem.Item("ITEM_DOCUMENT_PREDISC_VALUE"))
                        End If
                    Else
                        If rowItem.IsNull("ITEM_HOME_PREDISC_VALUE") Then
                            dblLinePreDiscValue = 0
                        Else
                            dblLinePreDiscValue = CDbl(rowItem.Item("ITEM_HOME_PREDISC_VALUE"))
                        End If
                    End If
                End If

                strPercent = ""
                ' Builds the commission text only when a trade discount is present. If
                ' text_field_1 equals "Yes", the commission is shown with an "@"; otherwise the
                ' discount is shown with a minus. A discount of 5 gives "' - 5.0 %".
                If rowItem.Item("trade_discount") <> 0 Then
                    If rowItem.Item("text_field_1") = "Yes" Then
                        strPercent = "'@ " & Format(rowItem.Item("trade_commission"), "0.0") & " %"
                    Else
                        strPercent = "' - " & Format(rowItem.Item("trade_discount"), "0.0") & " %"
                    End If
                End If

                If blnNet Then Call ReplaceUDOtag(strItemEdited, "Net", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLineNetValue.ToString, "", "")
                If blnPreDisc Then Call ReplaceUDOtag(strItemEdited, "PreDisc", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLinePreDiscValue.ToString, "", "")

                ' The gross amount is net plus VAT. For example, 100 net and 20 VAT give 120,
                ' which is then formatted with the price mask.
                dblDocumentTotal = dblLineNetValue + dblLineVATValue
                strTemp = Format(dblDocumentTotal, "")
                If blnGross Then Call ReplaceUDOtag(strItemEdited, "Gross", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, strTemp, "", "")
                If blnItemRef Then Call ReplaceUDOtag(strItemEdited, "ItemRef", rowItem, "item_reference", "", False, False, "", False, "", "", "")
                If blnAccountItemRef Then Call ReplaceUDOtag(strItemEdited, "AccountItemRef", rowItem, "account_item_reference", "", False, False, "", False, "", "", "")
                If blnAccountItemPriceValidFrom Then Call ReplaceUDOtag(strItemEdited, "AccountItemPriceValidFrom", rowItem, "account_item_price_effective_from", "", False, False, "", False, "", "", "")
                If blnAccountItemPriceValidTo Then Call ReplaceUDOtag(strItemEdited, "AccountItemPriceValidTo", rowItem, "account_item_price_effective_to", "", False, False, "", False, "", "", "")
                If blnItemDept Then Call ReplaceUDOtag(strItemEdited, "ItemDept", rowItem, "item_department", "", False, False, "", False, "", "", "")
                If blnItemNom Then Call ReplaceUDOtag(strItemEdited, "ItemNom", rowItem, "item_nominal", "", False, False, "", False, "", "", "")
                If blnItemAcc Then Call ReplaceUDOtag(strItemEdited, "ItemAcc", rowItem, "item_account", "", False, False, "", False, "", "", "")
                If blnItem2ndAcc Then Call ReplaceUDOtag(strItemEdited, "Item2ndAcc", rowItem, "item_l3_account", "", False, False, "", False, "", "", "")
                If blnDiscount Then Call ReplaceUDOtag(strItemEdited, "Discount", rowItem, "trade_discount", mstrPriceMask, False, False, "", False, "", "", "")
                If blnCommission Then Call ReplaceUDOtag(strItemEdited, "Commission", rowItem, "DummyQueryEndField", "", False, False, "", False, strPercent, "", "")
                If blnPriceDisc Then Call ReplaceUDOtag(strItemEdited, "PriceDisc", rowItem, "original_item_price", mstrPriceMask, False, False, "", False, "", "", "")

                ' Print only one row to show total net discount
                If blnNetDisc Then
                    ' Only rows with SUMMARYSEQ 0 print a value. It is original_item_price times
                    ' the ordered quantity, so 2.5 × 4 gives 10. Rows in later summary groups get
                    ' an empty value.
                    If rowItem.Item("SUMMARYSEQ") = 0 Then
                        Dim blnDiscAmount As Double
                        blnDiscAmount = CDbl(rowItem.Item("original_item_price"))

                        strTemp = Format(blnDiscAmount * dblItemQty, "")
                        Call ReplaceUDOtag(strItemEdited, "NetDisc", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, strTemp, "", "")
                    Else
                        strTemp = ""
                        Call ReplaceUDOtag(strItemEdited, "NetDisc", rowItem, "DummyQueryEndField", "", False, False, "", False, strTemp, "", "")
                    End If
                End If

                If blnBarcode Then Call ReplaceUDOtag(strItemEdited, "Barcode", rowItem, "BARCODE", "", False, False, "", False, "", "", "")
                If blnPerformance Then Call ReplaceUDOtag(strItemEdited, "Performance", rowItem, "performance", "", False, False, "", False, "", "", "")
                If blnEvent Then Call ReplaceUDOtag(strItemEdited, "Event", rowItem, "EVENT", "", False, False, "", False, "", "", "")

                If blnCommodityCode Then Call ReplaceUDOtag(strItemEdited, "CommodityCode", rowItem, "commodity_code", "", False, False, "", False, "", "", "")

                ' Retrieve the batch numbers that are associated with this item.
                If blnBatch Then

                    ' Fetches the split rows for this line, keyed by document number, item
                    ' identifier and replica sequence.
                    dsBatches = FenbeNix.Common.clsTaltavelLookups.GetItemSplitsAsDataset(mdl,
                        rowItem.Item("document_no"), rowItem.Item("item_id"), rowItem.Item("replica_item_seq"), False)
                    lngItemCount = 0
                    strBatchNos = ""

                    ' Loop round concatenating each batch number onto the item string.
                    If dsBatches IsNot Nothing Then lngItemCount = lngItemCount + dsBatches.Tables(0).Rows.Count

                    If lngItemCount > 0 Then
                        For lngCounter = 0 To lngItemCount - 1

                            ' Batch numbers are joined with ", " and no separator after the last
                            ' one. Three splits give "B1, B2, B3".
                            strBatchNos = strBatchNos + dsBatches.Tables(0).Rows(lngCounter).Item("batch_no")
                            If lngCounter < lngItemCount - 1 Then
                                strBatchNos = strBatchNos + ", "
                            End If
                        Next
                    Else
                        ' With no splits, the row's own batch_no is used. If that is null too, the
                        ' tag is filled with an empty string.
                        If Not rowItem.IsNull("batch_no") Then
                            strBatchNos = rowItem.Item("batch_no")
                        End If
                    End If
                    Call ReplaceUDOtag(strItemEdited, "Batch", rowItem, "DummyQueryEndField", "", False, False, "", False, strBatchNos, "", "")

                End If

                ' These tags are filled whether or not they appear in the section, so their
                ' columns must exist in the item table whenever the spreadsheet path runs.
                Call ReplaceUDOtag(strItemEdited, "Item_Seq", rowItem, "REPLICA_ITEM_SEQ", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemPO", rowItem, "TARGET_ITEM_PURCH_DOC_NO", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemPOSeq", rowItem, "TARGET_ITEM_PURCH_SEQ", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemPOQty", rowItem, "TARGET_ITEM_PURCH_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemSO", rowItem, "TARGET_ITEM_SALES_DOC_NO", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemSOSeq", rowItem, "TARGET_ITEM_SALES_SEQ", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemSOQty", rowItem, "TARGET_ITEM_SALES_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "TargetItemDelyDate", rowItem, "TARGET_ITEM_DELY_DATE", mstrDateMask, False, False, "", False, "", "", "")

                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField1", rowItem, "DELY_ITEM_TF1", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField2", rowItem, "DELY_ITEM_TF2", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField3", rowItem, "DELY_ITEM_TF3", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField4", rowItem, "DELY_ITEM_TF4", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField5", rowItem, "DELY_ITEM_TF5", "", False, False, "", False, "", "", "")
                Call ReplaceUDOtag(strItemEdited, "DeliveredItemTextField6", rowItem, "DELY_ITEM_TF6", "", False, False, "", False, "", "", "")
                'IssueItemQty
                Call ReplaceUDOtag(strItemEdited, "IssueItemQty", rowItem, "ISSUE_ITEM_QTY", "", False, False, "", False, "", "", "")

                ' Handle UDO tags specific to one licensee
                If (mdl.LicenceDetails.CompanyName = FenbeNix.Common.clsPeppersConstants.LicenceName) Then

                    ' These attribute and date tags are filled only when the licence company name
                    ' matches one specific constant. Under any other licence they stay unchanged.
                    If blnAttrCertAuth Then
                        Call ReplaceUDOtag(strItemEdited, "AttrCertAuth", rowItem, "AttrCertAuth", "", False, False, "", False, "", "", "")
                    End If

                    If blnAttrSize Then
                        Call ReplaceUDOtag(strItemEdited, "AttrSize", rowItem, "AttrSize", "", False, False, "", False, "", "", "")
                    End If

                    If blnManufacturedDate Then
                        ' The manufactured date is today's date as a full month name followed by a
                        ' two-digit year.
                        strTemp = Format(Date.Today, "MMMM yy")
                        Call ReplaceUDOtag(strItemEdited, "ManufacturedDate", rowItem, "DummyQueryEndField", "", False, False, "", False, strTemp, "", "")
                    End If

                    If blnUseByDate Then
                        Dim intDefaultMonths As Integer = FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXWF.UseByDefaultMonths
                        ' The use-by date is today plus a configured number of months, shown in
                        ' the same month-and-year format as the manufactured date.
                        Dim datUseByDate As DateTime = FenbeNix.Net.ssDatesAndTimes.ssAddNoOfMonths(Date.Today, intDefaultMonths)
                        strTemp = Format(datUseByDate, "MMMM yy")

                        Call ReplaceUDOtag(strItemEdited, "UseByDate", rowItem, "DummyQueryEndField", "", False, False, "", False, strTemp, "", "")
                    End If
                End If

                'Proceed only if there is an activity for the item
                'This modification deals with showing the activities in detailed sales
                'output for distributors
                If mstrDocumentType <> "QT" Then
                    ' Spacing rows separate groups of consecutive items with the same performance
                    ' value. This applies only to non-quotations and only to rows with SUMMARYSEQ
                    ' 0.
                    If rowItem.IsNull("performance") Then
                        ' A null performance after a non-empty one starts a new group. The
                        ' sentinel check stops the very first item from inserting a row.
                        If strModifiedItem <> "" Then
                            If strModifiedItem <> FenbeNix.Net.ssStrings.ssUserCancelledString() Then

                                If rowItem.Item("SUMMARYSEQ") = 0 Then

                                    ' Add a blank row after the item
                                    xlsTest.Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                                    ' Each inserted row moves the end tag down, and the counter
                                    ' shifts the next item's target row down by one as well.
                                    lngInsertRows2 = lngInsertRows2 + 1
                                    lngInsertRows = lngInsertRows + 1
                                End If
                            End If
                        End If
                    Else
                        ' Any change in the performance value between consecutive items adds one
                        ' blank row after the current selection.
                        If strModifiedItem <> rowItem.Item("performance") Then
                            If strModifiedItem <> FenbeNix.Net.ssStrings.ssUserCancelledString() Then

                                If rowItem.Item("SUMMARYSEQ") = 0 Then

                                    ' Add a blank row after the item
                                    xlsTest.Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                                    lngInsertRows2 = lngInsertRows2 + 1
                                    lngInsertRows = lngInsertRows + 1
                                End If
                            End If
                        End If
                    End If
                    'Print the item summary information (discount, other charges) only once.
                    'This information is at the end of the document - so no problem with batches occuring later in the report
                    'and not coming in the same printing group.
                    If intPrevSummarySeq <> rowItem.Item("SUMMARYSEQ") Then
                        ' A change of SUMMARYSEQ inserts a three-row block. The middle row is
                        ' labelled and bolded, and the three rows shift later items down by three.
                        For lngCounter2 = 1 To 3
                            ' Add a blank row after the item
                            xlsTest.Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                            lngInsertRows2 = lngInsertRows2 + 1
                            lngInsertRows = lngInsertRows + 1

                            If lngCounter2 = 2 Then
                                ' The label goes into column 2 of the active cell's row, and that
                                ' whole row is made bold.
                                xlsTest.Cells(xlsTest.ActiveCell.Row, 2) = "Other Charges:"
                                xlsTest.Rows(xlsTest.ActiveCell.Row).font.bold = True
                            End If
                        Next
                    End If

                    ' The group keys are recorded after the checks so that the next item is
                    ' compared with this one. A null performance is stored as an empty string.
                    If rowItem.IsNull("performance") Then
                        strModifiedItem = ""
                    Else
                        strModifiedItem = rowItem.Item("performance")
                    End If
                    intPrevSummarySeq = rowItem.Item("SUMMARYSEQ")
                End If

                ' Component mode writes the parent item row and then one row per component beneath
                ' it.
                If mblnLicenceDK And blnComponent Then
                    'The components of the item are printed in rows below the item row.
                    Dim intRowCounter As Integer = lngInsertRowNo
                    Dim pdciComponent As FenbeNix.Common.clsDocItemComponent
                    ' The component lookup is given the connection, company, document number, item
                    ' identifier and replica sequence of the current line.
                    pdciComponent = New FenbeNix.Common.clsDocItemComponent
                    pdciComponent.ConnectString = mdl.ConnectString
                    pdciComponent.Company = mdl.CompanyCode
                    pdciComponent.DocumentNo = rowItem.Item("DOCUMENT_NO")
                    pdciComponent.ItemId = CStr(rowItem.Item("ITEM_ID"))
                    pdciComponent.ReplicaItemSeq = rowItem.Item("REPLICA_ITEM_SEQ")
                    Dim dsComponent As DataSet
                    dsComponent = New DataSet
                    dsComponent = pdciComponent.RetrieveAsDataset(False)

                    ' If no component data comes back, only the item row is filled. The component
                    ' tags are looked up from columns of the item row itself.
                    If dsComponent Is Nothing Then 'No components - fill in the item row only
                        Call ReplaceUDOtag(strItemEdited, "Item_ID", rowItem, "item_id", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "Description1", rowItem, "description", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "Qty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")

                        Call ReplaceUDOtag(strItemEdited, "ComponentID", rowItem, "ComponentID", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentDesc", rowItem, "ComponentDesc", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentQty", rowItem, "ComponentQty", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentShortage", rowItem, "ComponentShortage", "", False, False, "", False, "", "", "")

                    Else
                        ' One extra copy of the template is needed for each component.
                        intRowNo = dsComponent.Tables(0).Rows.Count
                        ' Copy the detail row (inserts blank rows for each component)
                        For lngCounter2 = 1 To intRowNo
                            ' Inserting at the item's first row pushes the item row and everything
                            ' under it down. The end-tag row and the extra-row count grow by one
                            ' each time.
                            xlsTest.Rows(intRowCounter).select()
                            ' Add a blank row after the item
                            xlsTest.Selection.Insert(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlDown)
                            lngInsertRows2 = lngInsertRows2 + 1
                            lngInsertRows = lngInsertRows + 1
                            'copy of blank rows between start and end tags

                            xlsTest.Rows((lngInsertRows2 - 1) & ":" & (lngInsertRows2 - lngInsertRows3)).Select()

                            ' The template rows just above the end tag are copied again and pasted
                            ' at the item's target row, giving one more blank copy per component.
                            xlsTest.Selection.Copy()
                            xlsTest.Cells(lngInsertRowNo, 1).activate()

                            ' Paste rows.
                            xlsTest.ActiveSheet.Paste()
                            xlsTest.CutCopyMode = False
                        Next
                        ' Select the start to end tags
                        xlsTest.Rows(intRowCounter & ":" & intRowCounter + lngInsertRows3 - 1).Select()
                        ' After the copies are made, the rows starting at intRowCounter hold the
                        ' parent item. Its identifier, description and quantity are filled, and
                        ' its component tags are filled from the item row's columns.
                        Call ReplaceUDOtag(strItemEdited, "Item_ID", rowItem, "item_id", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "Description1", rowItem, "description", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "Qty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")

                        Call ReplaceUDOtag(strItemEdited, "ComponentID", rowItem, "ComponentID", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentDesc", rowItem, "ComponentDesc", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentQty", rowItem, "ComponentQty", "", False, False, "", False, "", "", "")
                        Call ReplaceUDOtag(strItemEdited, "ComponentShortage", rowItem, "ComponentShortage", "", False, False, "", False, "", "", "")

                        'Fill in the tags of each component row
                        For lngCounter2 = 1 To intRowNo
                            ' The component rows from the lookup are 0-based, while the counter
                            ' runs from 1.
                            rowComps = dsComponent.Tables(0).Rows(lngCounter2 - 1)
                            ' Component n is written into the template-sized block that starts n
                            ' rows below the item row. For example, with the item at row 6 and 3
                            ' template rows, component 1 uses rows 7 to 9.
                            xlsTest.Rows(intRowCounter + lngCounter2 & ":" & intRowCounter + lngInsertRows3 + lngCounter2 - 1).Select()

                            ' The item tags on component rows are filled with an empty override,
                            ' so only the parent row shows the item identifier, description and
                            ' quantity.
                            Call ReplaceUDOtag(strItemEdited, "Item_ID", rowItem, "DummyQueryEndField", "", False, False, "", False, "", "", "")
                            Call ReplaceUDOtag(strItemEdited, "Description1", rowItem, "DummyQueryEndField", "", False, False, "", False, "", "", "")
                            Call ReplaceUDOtag(strItemEdited, "Qty", rowItem, "DummyQueryEndField", "", False, False, "", False, "", "", "")

                            ' Component values are passed as override values, taken from the
                            ' component's source item identifier, description and unit quantity.
                            Call ReplaceUDOtag(strItemEdited, "ComponentID", rowItem, "ComponentID", "", False, False, "", False, rowComps.Item("SOURCE_ITEM_ID"), "", "")
                            Call ReplaceUDOtag(strItemEdited, "ComponentDesc", rowItem, "ComponentDesc", "", False, False, "", False, rowComps.Item("DESCRIPTION"), "", "")
                            Call ReplaceUDOtag(strItemEdited, "ComponentQty", rowItem, "ComponentQty", "", False, False, "", False, rowComps.Item("UNIT_QUANTITY"), "", "")

                            Dim dblShortage As Double
                            ' The shortage is required quantity minus total stock. Only a positive
                            ' shortage is printed: 10 against 7 in stock shows 3, while 10 against
                            ' 12 shows nothing.
                            dblShortage = rowComps.Item("QUANTITY") - rowComps.Item("TOTAL_STOCK")
                            If dblShortage > 0 Then
                                Call ReplaceUDOtag(strItemEdited, "ComponentShortage", rowItem, "ComponentShortage", "", False, False, "", False, dblShortage, "", "")
                            Else
                                Call ReplaceUDOtag(strItemEdited, "ComponentShortage", rowItem, "ComponentShortage", "", False, False, "", False, "", "", "")
                            End If
                        Next
                    End If
                    ' Both component objects are released before the next item.
                    dsComponent = Nothing
                    pdciComponent = Nothing
                End If

            Next

            'Select the original rows and remove them
            xlsTest.Rows(lngInsertRows2 & ":" & lngInsertRows2 - lngInsertRows3).Select()
            ' Deletes the original template rows together with the end-tag row. With the end tag
            ' now on row 15 and 3 template rows, rows 12 to 15 go.
            xlsTest.Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)

            ' Delete start table tag.
            xlsTest.Rows(intInsertRows1).Select()
            ' The start-tag row is deleted last. It lies above everything already deleted, so its
            ' row number is still correct.
            xlsTest.Selection.Delete(Shift:=Microsoft.Office.Interop.Excel.XlDirection.xlUp)
            xlsTest = Nothing

        Else

            ' Prepare header section for new mstrData content
            mstrData = strHead

            ' Loop through each item in the 'item' table.
            For intItemNo = 0 To intNoOfItems - 1

                ' Retrieve all the item details from the 'item' table.
                strItemEdited = strItem ' Make a copy of the pre-edited line
                ' In text mode each item starts from an untouched copy of the template section, so
                ' tags replaced for one item do not carry into the next.
                rowItem = mdsDocument.Tables(0).Rows(intItemNo)
                strItemID = mdsDocument.Tables(0).Rows(intItemNo).Item("item_id")

                ' First, take care of item tags.
                If blnItemID Then Call ReplaceUDOtag(strItemEdited, "Item_ID", rowItem, "item_id", "", False, False, "", False, "", "", "")
                If blnClientReference Then Call ReplaceUDOtag(strItemEdited, "ClientReference", rowItem, "customer_item_ID", "", False, False, "", False, "", "", "")
                If blnShortDesc Then Call ReplaceUDOtag(strItemEdited, "ShortDescription", rowItem, "short_description", "", False, False, "", False, "", "", "")
                If blnDesc1 Then Call ReplaceUDOtag(strItemEdited, "Description1", rowItem, "description", "", False, False, "", False, "", "", "")

                If blnDesc2 Then Call ReplaceUDOtag(strItemEdited, "Description2", rowItem, "item_comments", "", False, False, "", False, "", "", "")

                If blnInternalComments Then Call ReplaceUDOtag(strItemEdited, "ItemInternalComments", rowItem, "item_internal_comments", "", False, False, "", False, "", "", "")
                ' Print the item price in foreign currency if required.
                If blnPrice Then
                    If mstrCurrencyReport = "Y" Then
                        Call ReplaceUDOtag(strItemEdited, "Price", rowItem, "document_price", mstrPriceMask, False, False, "", False, "", "", "")
                    Else
                        Call ReplaceUDOtag(strItemEdited, "Price", rowItem, "item_price", mstrPriceMask, False, False, "", False, "", "", "")
                    End If
                End If
                If blnRetailPrice Then Call ReplaceUDOtag(strItemEdited, "RetailPrice", rowItem, "retail_price", mstrPriceMask, False, False, "", False, "", "", "")
                If blnNetRetailPrice Then Call ReplaceUDOtag(strItemEdited, "NetRetailPrice", rowItem, "net_retail_price", mstrPriceMask, False, False, "", False, "", "", "")
                If blnVATRate Then Call ReplaceUDOtag(strItemEdited, "VATRate", rowItem, "item_tax_rate", "###,##0.00", False, False, "", False, "", "", "")
                If blnUnits Then Call ReplaceUDOtag(strItemEdited, "Units", rowItem, "uom_symbol", "", False, False, "", False, "", "", "")
                If blnUnitsTitle Then Call ReplaceUDOtag(strItemEdited, "UnitsTitle", rowItem, "uom_description", "", False, False, "", False, "", "", "")
                If blnUnitsCode Then Call ReplaceUDOtag(strItemEdited, "UnitsCode", rowItem, "uom_code", "", False, False, "", False, "", "", "")
                If blnItemDeliveryDate Then Call ReplaceUDOtag(strItemEdited, "ItemDeliveryDate", rowItem, "item_delivery_date", mstrDateMask, False, False, "", False, "", "", "")
                If blnCombinedDeliveryDate Then Call ReplaceUDOtag(strItemEdited, "CombinedDeliveryDate", rowItem, "combined_delivery_date", mstrDateMask, False, False, "", False, "", "", "")
                If blnLineNo Then Call ReplaceUDOtag(strItemEdited, "LineNo", rowItem, "line_no", "", False, False, "", False, "", "", "")
                If blnBasePrice Then Call ReplaceUDOtag(strItemEdited, "BasePrice", rowItem, "base_price", mstrPriceMask, False, False, "", False, "", "", "")
                If blnBaseUnits Then Call ReplaceUDOtag(strItemEdited, "BaseUnits", rowItem, "base_uom", "", False, False, "", True, "", "", "")

                If blnTextField1 Then Call ReplaceUDOtag(strItemEdited, "TextField1", rowItem, "text_field_1", "", False, False, "", False, "", "", "")
                If blnTextField2 Then Call ReplaceUDOtag(strItemEdited, "TextField2", rowItem, "text_field_2", "", False, False, "", False, "", "", "")
                If blnTextField3 Then Call ReplaceUDOtag(strItemEdited, "TextField3", rowItem, "text_field_3", "", False, False, "", False, "", "", "")
                If blnTextField4 Then Call ReplaceUDOtag(strItemEdited, "TextField4", rowItem, "text_field_4", "", False, False, "", False, "", "", "")
                If blnTextField5 Then Call ReplaceUDOtag(strItemEdited, "TextField5", rowItem, "text_field_5", "", False, False, "", False, "", "", "")
                If blnTextField6 Then Call ReplaceUDOtag(strItemEdited, "TextField6", rowItem, "text_field_6", "", False, False, "", False, "", "", "")


                If blnVATCode Then Call ReplaceUDOtag(strItemEdited, "VATCode", rowItem, "item_tax_code", "", False, False, "", False, "", "", "")
                If blnExternalID Then Call ReplaceUDOtag(strItemEdited, "ExternalID", rowItem, "external_id", "", False, False, "", False, "", "", "")
                If blnRequisitionDate Then Call ReplaceUDOtag(strItemEdited, "RequisitionDate", rowItem, "required_by", mstrDateMask, False, False, "", False, "", "", "")
                If blnSupplierLedger Then Call ReplaceUDOtag(strItemEdited, "SupplyingLedger", rowItem, "supplying_ledger", "", False, False, "", False, "", "", "")
                If blnSupplierAccount Then Call ReplaceUDOtag(strItemEdited, "SupplyingAccount", rowItem, "supplying_account", "", False, False, "", False, "", "", "")
                If blnSupplierAccountTitle Then Call ReplaceUDOtag(strItemEdited, "SupplyingAccountTitle", rowItem, "supplying_acc_title", "", False, False, "", False, "", "", "")
                If blnItemStatus Then Call ReplaceUDOtag(strItemEdited, "ItemStatus", rowItem, "document_status", "", False, False, "I", False, "", "", "")
                If blnItemInvoiceStatus Then Call ReplaceUDOtag(strItemEdited, "ItemInvoiceStatus", rowItem, "item_invoice_status", "", False, False, "I", False, "", "", "")

                If blnPrintDescription Then Call ReplaceUDOtag(strItemEdited, "PrintDescription", rowItem, "print_description", "", False, False, "", False, "", "", "")

                If Not rowItem.IsNull("document_qty") Then dblItemQty = rowItem.Item("document_qty")
                If blnDocumentQty Then Call ReplaceUDOtag(strItemEdited, "DocumentQty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")

                ' The Qty tag is always filled from document_qty here, even under the component
                ' licence.
                If blnQty Then Call ReplaceUDOtag(strItemEdited, "Qty", rowItem, "document_qty", mstrQuantityMask, False, False, "", False, "", "", "")

                If mstrDocumentType <> "QT" Then
                    ' As in spreadsheet mode, the delivered quantity feeds the outstanding
                    ' calculation. Quotations skip this whole block.
                    dblDeliveredQty = rowItem.Item("delivered_qty")
                    If blnDeliveredQty Then Call ReplaceUDOtag(strItemEdited, "DeliveredQty", rowItem, "delivered_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                    dblBatchBalance = rowItem.Item("stocktake_qty")
                    If blnCountedQty Then Call ReplaceUDOtag(strItemEdited, "CountedQty", rowItem, "stocktake_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                    If blnUndeliveredQty Then
                        dblParentUndelivered = rowItem.Item("parent_undelivered")
                        dblUndeliveredQty = dblParentUndelivered
                        dblUndeliveredQty = Math.Max(dblUndeliveredQty, 0)
                        strTemp = Format(dblUndeliveredQty, "")
                        Call ReplaceUDOtag(strItemEdited, "UndeliveredQty", rowItem, "DummyQueryEndField", mstrQuantityMask, False, False, "", False, strTemp, "", "")
                    End If

                    If blnOutstandingQty Then
                        Select Case mstrDocumentType
                            Case Is = "SO", "PO"
                                ' Outstanding equals ordered minus delivered, clamped at zero,
                                ' exactly as in the spreadsheet path. 8 ordered and 3 delivered
                                ' print 5.
                                dblOutstandingQty = dblItemQty - dblDeliveredQty
                                If IsDBNull(dblOutstandingQty) Then
                                    dblOutstandingQty = dblItemQty
                                End If
                                dblOutstandingQty = Math.Max(dblOutstandingQty, 0)
                                strTemp = Format(dblOutstandingQty, "")
                                Call ReplaceUDOtag(strItemEdited, "OutstandingQty", rowItem, "DummyQueryEndField", mstrQuantityMask, False, False, "", False, strTemp, "", "")
                            Case "WO"
                                Call ReplaceUDOtag(strItemEdited, "OutstandingQty", rowItem, "OUTSTANDING_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                                Call ReplaceUDOtag(strItemEdited, "ManufacturedQty", rowItem, "MANUFACTURED_QTY", mstrQuantityMask, False, False, "", False, "", "", "")
                            Case Else
                        End Select
                    End If

                    ' The requested quantity is filled from the outstanding quantity column, as in
                    ' the spreadsheet path.
                    If blnRequestedQty Then Call ReplaceUDOtag(strItemEdited, "RequestedQty", rowItem, "outstanding_qty", mstrQuantityMask, False, False, "", False, "", "", "")
                End If

                If blnBaseQty Then Call ReplaceUDOtag(strItemEdited, "BaseQty", rowItem, "quantity", mstrQuantityMask, False, False, "", False, "", "", "")
                If blnItemLocation Then Call ReplaceUDOtag(strItemEdited, "ItemLocation", rowItem, "ITEM_LOCATION", "", False, False, "", False, "", "", "")
                If blnTFItemLocation Then Call ReplaceUDOtag(strItemEdited, "TransfFromItemLocation", rowItem, "TF_ITEM_LOCATION", "", False, False, "", False, "", "", "")

                ' A null item_vat_value forces zero VAT even in document-currency mode.
                If rowItem.IsNull("item_vat_value") Then
                    dblLineVATValue = 0
                Else
                    If mstrCurrencyReport = "Y" Then
                        If rowItem.IsNull("document_vat_value") Then
                            dblLineVATValue = 0
                        Else
                            dblLineVATValue = CDbl(rowItem.Item("document_vat_value"))
                        End If
                    Else
                        If rowItem.IsNull("item_vat_value") Then
                            dblLineVATValue = 0
                        Else
                            dblLineVATValue = CDbl(rowItem.Item("item_vat_value"))
                        End If
                    End If
                End If

                If blnVATAmount Then Call ReplaceUDOtag(strItemEdited, "VATAmount", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLineVATValue.ToString, "", "")

                ' Actual value (which is same as price unless trade disc exists). Value is net of VAT.
                If rowItem.IsNull("item_home_net_value") Then
                    ' Whether the net value is zero depends only on the home-currency column. In
                    ' document-currency mode, a null home value gives 0 even when the document
                    ' value is present.
                    dblLineNetValue = 0
                Else
                    If mstrCurrencyReport = "Y" Then
                        dblLineNetValue = CDbl(rowItem.Item("item_document_net_value"))
                    Else
                        dblLineNetValue = CDbl(rowItem.Item("item_home_net_value"))
                    End If
                End If

                If mstrDocumentType <> "QT" Then
                    ' The pre-discount value also tests only the home column for null before
                    ' choosing the document or home column by the currency flag.
                    If rowItem.IsNull("ITEM_HOME_PREDISC_VALUE") Then
                        dblLinePreDiscValue = 0
                    Else
                        If mstrCurrencyReport = "Y" Then
                            dblLinePreDiscValue = CDbl(rowItem.Item("ITEM_DOCUMENT_PREDISC_VALUE"))
                        Else
                            dblLinePreDiscValue = CDbl(rowItem.Item("ITEM_HOME_PREDISC_VALUE"))
                        End If
                    End If
                End If

                ' strPercent stays empty in text mode, so a Commission tag is always replaced with
                ' an empty string here.
                strPercent = ""

                If blnNet Then Call ReplaceUDOtag(strItemEdited, "Net", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLineNetValue.ToString, "", "")
                If blnPreDisc Then Call ReplaceUDOtag(strItemEdited, "PreDisc", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, dblLinePreDiscValue.ToString, "", "")

                dblDocumentTotal = dblLineNetValue + dblLineVATValue
                strTemp = Format(dblDocumentTotal, "")
                ' The gross amount is net plus VAT, as in the spreadsheet path. For example, 250
                ' net and 50 VAT give 300.
                If blnGross Then Call ReplaceUDOtag(strItemEdited, "Gross", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, strTemp, "", "")
                If blnItemRef Then Call ReplaceUDOtag(strItemEdited, "ItemRef", rowItem, "item_reference", "", False, False, "", False, "", "", "")
                If blnAccountItemRef Then Call ReplaceUDOtag(strItemEdited, "AccountItemRef", rowItem, "account_item_reference", "", False, False, "", False, "", "", "")
                If blnAccountItemPriceValidFrom Then Call ReplaceUDOtag(strItemEdited, "AccountItemPriceValidFrom", rowItem, "account_item_price_effective_from", "", False, False, "", False, "", "", "")
                If blnAccountItemPriceValidTo Then Call ReplaceUDOtag(strItemEdited, "AccountItemPriceValidTo", rowItem, "account_item_price_effective_to", "", False, False, "", False, "", "", "")
                If blnItemDept Then Call ReplaceUDOtag(strItemEdited, "ItemDept", rowItem, "item_department", "", False, False, "", False, "", "", "")
                If blnItemNom Then Call ReplaceUDOtag(strItemEdited, "ItemNom", rowItem, "item_nominal", "", False, False, "", False, "", "", "")
                If blnItemAcc Then Call ReplaceUDOtag(strItemEdited, "ItemAcc", rowItem, "item_account", "", False, False, "", False, "", "", "")
                If blnItem2ndAcc Then Call ReplaceUDOtag(strItemEdited, "Item2ndAcc", rowItem, "item_l3_account", "", False, False, "", False, "", "", "")
                If blnDiscount Then Call ReplaceUDOtag(strItemEdited, "Discount", rowItem, "trade_discount", mstrPriceMask, False, False, "", False, "", "", "")
                If blnCommission Then Call ReplaceUDOtag(strItemEdited, "Commission", rowItem, "DummyQueryEndField", "", False, False, "", False, strPercent, "", "")
                If blnPriceDisc Then Call ReplaceUDOtag(strItemEdited, "PriceDisc", rowItem, "original_item_price", mstrPriceMask, False, False, "", False, "", "", "")

                ' Print the whole discount amount of the line
                If blnNetDisc Then
                    ' Text mode prints the net discount amount on every line, with no SUMMARYSEQ
                    ' test. It is original_item_price times the ordered quantity, so 1.5 × 6 gives
                    ' 9.
                    Dim blnDiscAmount As Double
                    blnDiscAmount = CDbl(rowItem.Item("original_item_price"))

                    strTemp = Format(blnDiscAmount * dblItemQty, "")
                    Call ReplaceUDOtag(strItemEdited, "NetDisc", rowItem, "DummyQueryEndField", mstrPriceMask, False, False, "", False, strTemp, "", "")
                End If

                If blnBarcode Then Call ReplaceUDOtag(strItemEdited, "Barcode", rowItem, "BARCODE", "", False, False, "", False, "", "", "")
                If blnPerformance Then Call ReplaceUDOtag(strItemEdited, "Performance", rowItem, "performance", "", False, False, "", False, "", "", "")
                If blnEvent Then Call ReplaceUDOtag(strItemEdited, "Event", rowItem, "EVENT", "", False, False, "", False, "", "", "")

                If blnCommodityCode Then Call ReplaceUDOtag(strItemEdited, "CommodityCode", rowItem, "commodity_code", "", False, False, "", False, "", "", "")
                ' Retrieve the batch numbers that are associated with this item.
                If blnBatch Then

                    ' Writes the row's multiple_batches value to the console before the batch
                    ' lookup. Template output does not depend on it.
                    Console.WriteLine(rowItem.Item("multiple_batches"))
                    ' Fetches the split rows for this line, keyed by document number, item
                    ' identifier and replica sequence, as in the spreadsheet path.
                    dsBatches = FenbeNix.Common.clsTaltavelLookups.GetItemSplitsAsDataset(mdl,
                    rowItem.Item("document_no"), rowItem.Item("item_id"), rowItem.Item("replica_item_seq"), False)
                    lngItemCount = 0
                    strBatchNos = ""

                    ' Loop round concatenating each batch number onto the item string.
                    If dsBatches IsNot Nothing Then lngItemCount = lngItemCount + dsBatches.Tables(0).Rows.Count

                    If lngItemCount > 0 Then
                        For lngCounter = 0 To lngItemCount - 1
                            ' Batch numbers are joined with ", " and no separator after the last
                            ' one, so two splits give "B1, B2".
                            strBatchNos = strBatchNos + dsBatches.Tables(0).Rows(lngCounter).Item("batch_no")
                            If lngCounter < lngItemCount - 1 Then
                                strBatchNos = strBatchNos + ", "
                            End If
                        Next
                    Else
                        ' With no splits, the row's own batch_no is used. If that is null too, the
                        ' tag is filled with an empty string.
                        If Not rowItem.IsNull("batch_no") Then
                            strBatchNos = rowItem.Item("batch_no")
                        End If
                    End If
                    Call ReplaceUDOtag(strItemEdited, "Batch", rowItem, "DummyQueryEndField", "", False, False, "", False, strBatchNos, "", "")
                End If

                'IssueItemQty
                Call ReplaceUDOtag(strItemEdited, "IssueItemQty", rowItem, "ISSUE_ITEM_QTY", "", False, False, "", False, "", "", "")

                ' Handle UDO tags specific to one licensee
                If (mdl.LicenceDetails.CompanyName = FenbeNix.Common.clsPeppersConstants.LicenceName) Then

                    ' These licence-specific tags follow the same company-name test and the same
                    ' formatting as in the spreadsheet path.
                    If blnAttrCertAuth Then
                        Call ReplaceUDOtag(strItemEdited, "AttrCertAuth", rowItem, "AttrCertAuth", "", False, False, "", False, "", "", "")
                    End If

                    If blnAttrSize Then
                        Call ReplaceUDOtag(strItemEdited, "AttrSize", rowItem, "AttrSize", "", False, False, "", False, "", "", "")
                    End If

                    If blnManufacturedDate Then
                        strTemp = Format(Date.Today, "MMMM yy")
                        Call ReplaceUDOtag(strItemEdited, "ManufacturedDate", rowItem, "DummyQueryEndField", "", False, False, "", False, strTemp, "", "")
                    End If

                    If blnUseByDate Then
                        ' The use-by date is today plus a configured number of months, formatted
                        ' as month name and two-digit year.
                        Dim intDefaultMonths As Integer = FenbeNix.Common.clsFenbeNixCommonGlobals.gcPXWF.UseByDefaultMonths
                        Dim datUseByDate As DateTime = FenbeNix.Net.ssDatesAndTimes.ssAddNoOfMonths(Date.Today, intDefaultMonths)
                        strTemp = Format(datUseByDate, "MMMM yy")

                        Call ReplaceUDOtag(strItemEdited, "UseByDate", rowItem, "DummyQueryEndField", "", False, False, "", False, strTemp, "", "")
                    End If
                End If

                ' Add the completed line to 'mstrData'.
                mstrData += strItemEdited
            Next
            ' The tail is appended after all items, so the rebuilt mstrData is head, item copies
            ' in row order, then tail. Both table tags drop out because they lay outside the
            ' extracted pieces.
            mstrData += strTail
            ' Only a completed text expansion sets the result to True here.
            blnReturnValue = True
        End If

        ' Returns True from the early exits and from the text path. The spreadsheet path returns
        ' the initial False.
        Return blnReturnValue

    End Function

#End Region

End Class
