' Expands the repeating item table of a print template, producing one filled copy of the table
' block for each row of the first table in ads_document. Text templates (XML, TML, RTF or any
' other extension) arrive in as_data and are split at the Start_Table and End_Table tags. as_data
' is then rebuilt from the part before the table, one filled copy of the body per item and the
' part after the table. When the print settings ask for Excel, the same tags are located as
' worksheet rows through mxl, and the template rows are inserted, copied and filled in place for
' each item before the marker and template rows are deleted. Matrix prints are handed to
' uf_MatrixItems, and tags are filled through ReplaceUDOTag.
Imports FenbeNix.Common
Imports FenbeNix.Common.clsPrintShared
Imports FenbeNix.Net
Imports System.Text.Encoding
Imports System.IO
Imports Microsoft.Office.Interop

Partial Public Class clsUDO

    '*****************************************************
    ' Prints user defined object tags
    ' Input Args:- dl - database logon
    '*****************************************************
    Public Function uf_ReplaceItems(ByVal dl As clsDatabaseLogon, ByVal ads_document As DataSet, ByVal ast_print As stPrint, ByRef as_data As String, ByVal as_quantitymask As String, ByVal as_pricemask As String, _
                                    ByVal ab_matrixprint As Boolean, ByVal ai_columns As Integer, ByVal as_datemask As String) As Integer

        ' Returns 1 when the items were merged or there was nothing to merge: no item rows, a null
        ' item_id on the first row, or no Start_Table tag in a text template. Returns -1 when a
        ' text template's End_Table is missing or comes before Start_Table, and uf_MatrixItems'
        ' result for a matrix print. as_data is ByRef and is rebuilt in text mode. ldec_trans_tot
        ' holds the current row's net value plus VAT, which feeds the Gross tag.
        Dim ldec_trans_tot As Double
        Dim ldec_net_val As Double
        Dim dr_doc_item As DataRow
        Dim ldec_tot_sta_val As Double
        ' Holds the 1-based position of the Start_Table tag inside as_data, not a length. InStr
        ' leaves it at 0 when the tag is absent.
        Dim ll_file_length As Long
        ' 1-based position of the End_Table tag in as_data. It is 0 when absent, and it must be
        ' greater than the start position for the split to go ahead.
        Dim ll_end_point As Long
        ' The template body between the two table markers. In text mode it is copied afresh for
        ' each item. In both modes it is scanned once to set the lbXxx tag flags below.
        Dim ls_fixed_text As String = ""
        Dim li_counter As Integer
        Dim li_row_count As Integer
        Dim ls_data As String
        ' Per-item working text. In text mode it holds a fresh copy of ls_fixed_text that the
        ' replacements edit. In Excel mode it holds the literal "Selection" while the item's
        ' pasted rows are selected.
        Dim ls_table_data As String = ""
        Dim ll_count As Long
        Dim ls_item_id As String
        Dim lds_itemsplits As DataSet
        Dim ldec_delivered_qty As Double
        Dim lcStktakeDisc As Double
        Dim lsStringValue As String
        ' The part of as_data before Start_Table. In text mode as_data is reset to this, and each
        ' item's filled block is appended after it.
        Dim lstr_message_value As String = String.Empty
        ' The part of as_data after the End_Table tag and its trailing newline. It is appended
        ' once, after the last item.
        Dim lstr_message_end_value As String = String.Empty
        Dim liRows As Integer
        ' Each lbXxx flag records whether its tag appears in the template body. Replacements are
        ' called only for tags that exist, except for the block of unconditional tags near the end
        ' of each loop.
        Dim lbItem_ID As Boolean
        Dim lbClientReference As Boolean
        Dim lbAttrCertAuth As Boolean
        Dim lbAttrSize As Boolean
        Dim lbManufacturedDate As Boolean
        Dim lbUseByDate As Boolean
        Dim lbExternalID As Boolean
        Dim lbPWProductCode As Boolean
        Dim lbShortDescription As Boolean
        Dim lbDescription1 As Boolean
        Dim lbDescription2 As Boolean
        Dim lbItemInternalComments As Boolean
        Dim lbBatch As Boolean
        Dim lbQty As Boolean
        Dim lbDocumentQty As Boolean
        Dim lbDeliveredQty As Boolean
        Dim lbPrice As Boolean
        Dim lbVATRate As Boolean
        Dim lbVATCode As Boolean
        Dim lbUnits As Boolean
        Dim lbItemRequisitioner As Boolean
        Dim lbRequisitionDate As Boolean
        Dim lbUnitsTitle As Boolean
        Dim lbUnitsCode As Boolean
        Dim lbItemDeliveryDate As Boolean
        Dim lbCombinedDeliveryDate As Boolean
        Dim lbItemLocation As Boolean
        Dim lbTransfFromItemLocation As Boolean
        Dim lbVATAmount As Boolean
        Dim lbNet As Boolean
        Dim lbPreDisc As Boolean
        Dim lbGross As Boolean
        Dim lbLineNo As Boolean
        Dim lbBasePrice As Boolean
        Dim lbBaseUnits As Boolean
        Dim lbBaseQty As Boolean
        Dim lbItemRef As Boolean
        Dim lbItemDept As Boolean
        Dim lbItemNom As Boolean
        Dim lbItemAcc As Boolean
        Dim lbItem2ndAcc As Boolean
        Dim lbDiscount As Boolean
        Dim lbCommission As Boolean
        Dim lbPriceDisc As Boolean
        Dim lbNetDisc As Boolean
        Dim lbBarcode As Boolean
        Dim lbOutstandingQty As Boolean
        Dim lbMass As Boolean
        Dim lbItemCountryOfOrigin As Boolean
        Dim lbCommodityCode As Boolean
        Dim lbPrintDescription As Boolean
        Dim liStartPoint As Integer
        Dim liEndPoint As Integer
        Dim ldPrice As Double
        Dim lbCountedQty As Boolean
        Dim lbTextField1 As Boolean
        Dim lbTextField2 As Boolean
        Dim lbTextField3 As Boolean
        Dim lbTextField4 As Boolean
        Dim lbTextField5 As Boolean
        Dim lbTextField6 As Boolean
        Dim lbRequestedQty As Boolean
        Dim lbItemObjects As Boolean
        Dim lbItemStatus As Boolean
        Dim lbItemInvoiceStatus As Boolean
        Dim lbAccountItemRef As Boolean
        Dim lbAccountItemPriceValidFrom As Boolean
        Dim lbAccountItemPriceValidTo As Boolean
        Dim lbRetailPrice As Boolean
        Dim lbItemParentDocument As Boolean
        Dim lbItemParentReference As Boolean
        Dim lbNetRetailPrice As Boolean
        Dim lbSupplyingLedger As Boolean
        Dim lbSupplyingAccount As Boolean
        Dim lbSupplyingAccountTitle As Boolean
        Dim lbUndeliveredQty As Boolean
        Dim lbPerformance As Boolean
        Dim lbEvent As Boolean
        Dim lbComponentID As Boolean
        Dim ldocument_qty As Double
        Dim ls_sh1commission As String
        ' Starts as the value of ssUserCancelledString() as a marker for "no item seen yet". The
        ' checks against this value stop the first item from getting a performance separator row.
        ' After each non-QT item it holds that item's performance, or an empty string when the
        ' column is null.
        Dim lsPreviousPerformance As String = ssUserCancelledString()
        ' The previous item's SUMMARYSEQ. In Excel mode it is seeded from the first row so that
        ' the first item never triggers the "Other Charges:" rows.
        Dim liPreviousSummary As Integer = 0
        Dim lsTotData As String
        Dim ldUnDeliveredQty As Double
        Dim ldParentUnDeliveredQty As Double
        Dim ldDocOutstandingQty As Double
        Dim lsOutstandingQty As String
        Dim lc_predisc_value As Double
        Dim liCurrentRow As Integer
        Dim liStartLine As Integer
        ' Counts the extra worksheet rows added for separators and components. It is added to each
        ' item's start row so that later blocks land below everything inserted so far.
        Dim liInsertedRows As Integer
        Dim liRow As Integer
        Dim lclsDocItemComponent As clsDocItemComponent
        Dim ldsComponentData As DataSet
        Dim dr_components As DataRow
        ' Holds a component's QUANTITY minus TOTAL_STOCK. A positive value is printed as the
        ' shortage.
        Dim ldec_store_no As Double

        ls_data = ""
        ' get the first row of the document in the dataset.
        li_row_count = ads_document.Tables(0).Rows.Count
        ' An empty item table leaves the template untouched and counts as success.
        If li_row_count = 0 Then
            Return 1
        Else
            dr_doc_item = ads_document.Tables(0).Rows(0)
            ' Only the first row is checked. A null item_id there is treated as a document with no
            ' items, and the template is returned unchanged.
            If dr_doc_item.IsNull("item_id") Then
                Return 1
            End If
        End If
        ' Excel mode finds the table by marker rows on the worksheet rather than by string
        ' positions. The lbXxx flags are then taken from the text of the template cells.
        If mst_print.blnUseExcel = True Then
            With mxl
                .Cells(1, 1).activate()
                ' Each Find restarts from A1 so that the search does not depend on where the
                ' active cell was left. The found cell is activated so that its row can be read.
                .Cells.Find(is_TagPrefix & "Start_Table" & is_TagSuffix, .ActiveCell).Activate()
                liStartPoint = .ActiveCell.Row
                .Cells(1, 1).activate()
                .Cells.Find(is_TagPrefix & "End_Table" & is_TagSuffix, .ActiveCell).Activate()
                liEndPoint = .ActiveCell.Row
                ' The number of template rows between the markers. For example, Start_Table on row
                ' 5 and End_Table on row 9 give 9 - 5 - 1 = 3 template rows (rows 6 to 8).
                liRows = (liEndPoint - liStartPoint) - 1
                ls_fixed_text = ""
                ' Only columns 1 to 20 of the template rows are read. A tag placed further right
                ' does not set its flag, and so is not replaced.
                .Range(.Cells(liStartPoint + 1, 1), .Cells(liEndPoint - 1, 20)).Select()
                For Each rrow As Excel.Range In .Selection.Cells
                    ' The cell texts are concatenated with no separator. The result is used only
                    ' for the InStr tag tests, never written back.
                    ls_fixed_text += rrow.Text
                Next
            End With

        Else
            ' get the end points
            ll_file_length = InStr(as_data, is_TagPrefix & "Start_Table" & is_TagSuffix)
            ' InStr is 1-based and returns 0 when the text is absent, which drives the two checks
            ' below.
            ll_end_point = InStr(as_data, is_TagPrefix & "End_Table" & is_TagSuffix)
            ' These lengths are the tag names' lengths plus two: 11 + 2 = 13 for Start_Table and 9
            ' + 2 = 11 for End_Table. The prefix and suffix lengths are added on top of these in
            ' the offsets below.
            Dim liT1Length As Integer = Len("Start_Table") + 2
            Dim liT2Length As Integer = Len("End_Table") + 2

            ' A text template without a table section needs no item merge, so this is success with
            ' as_data untouched.
            If ll_file_length = 0 Then
                Return 1
            End If

            ' Both markers must exist, and the start must come before the end. Otherwise the
            ' template is malformed and -1 is returned without changing as_data.
            If ll_file_length < 1 Or ll_end_point < 1 Or ll_file_length >= ll_end_point Then
                Return -1
            End If

            ' Each extension cuts the template into three parts: the text before Start_Table, the
            ' body, and the text after End_Table. XML, RTF and the default case also skip one
            ' is_NewLine after each marker.
            If mstrExtension = "XML" Then
                lstr_message_value = Mid(as_data, 1, ll_file_length - 1)
                ' Establish what is fixed text and what is tagged data
                ls_fixed_text = Mid(as_data, ll_file_length + Len(is_TagPrefix) + liT1Length + Len(is_TagSuffix) + Len(is_NewLine), ll_end_point - ll_file_length - Len(is_TagPrefix) - liT1Length - Len(is_TagSuffix) - Len(is_NewLine))
                ' Mid without a length takes everything after the End_Table marker and its newline
                ' to the end of as_data.
                lstr_message_end_value = Mid(as_data, ll_end_point + Len(is_TagPrefix) + liT2Length + Len(is_TagSuffix) + Len(is_NewLine))

            ElseIf mstrExtension = "TML" Then
                lstr_message_value = Mid(as_data, 1, ll_file_length - 1)
                ' Establish what is fixed text and what is tagged data
                ls_fixed_text = Mid(as_data, ll_file_length + Len(is_TagPrefix) + liT1Length + Len(is_TagSuffix) + Len(""), ll_end_point - ll_file_length - Len(is_TagPrefix) - liT1Length - Len(is_TagSuffix) - Len(""))
                lstr_message_end_value = Mid(as_data, ll_end_point + Len(is_TagPrefix) + liT2Length + Len(is_TagSuffix) + Len(""))
            ElseIf mstrExtension = "RTF" Then
                lstr_message_value = Mid(as_data, 1, ll_file_length - 1)
                ' Establish what is fixed text and what is tagged data
                ls_fixed_text = Mid(as_data, ll_file_length + Len(is_TagPrefix) + liT1Length + Len(is_TagSuffix) + Len(is_NewLine), ll_end_point - ll_file_length - Len(is_TagPrefix) - liT1Length - Len(is_TagSuffix) - Len(is_NewLine))
                lstr_message_end_value = Mid(as_data, ll_end_point + Len(is_TagPrefix) + liT2Length + Len(is_TagSuffix) + Len(is_NewLine))
            Else
                lstr_message_value = Mid(as_data, 1, ll_file_length - 1)
                ' Establish what is fixed text and what is tagged data
                ls_fixed_text = Mid(as_data, ll_file_length + Len(is_TagPrefix) + liT1Length + Len(is_TagSuffix) + Len(is_NewLine), ll_end_point - ll_file_length - Len(is_TagPrefix) - liT1Length - Len(is_TagSuffix) - Len(is_NewLine))
                lstr_message_end_value = Mid(as_data, ll_end_point + Len(is_TagPrefix) + liT2Length + Len(is_TagSuffix) + Len(is_NewLine))
            End If

            ' Matrix printing takes over with the three template parts already split. Its return
            ' value becomes this function's result, and none of the per-item code below runs.
            If ab_matrixprint Then
                Return uf_MatrixItems(dl, ads_document, lstr_message_value, ls_fixed_text, lstr_message_end_value, ast_print, as_data, as_quantitymask, as_pricemask, ai_columns, as_datemask)
            End If
        End If

        ' Establish existing tags
        lbItem_ID = InStr(ls_fixed_text, is_TagPrefix & "Item_ID" & is_TagSuffix) > 0
        ' The tag tests include is_TagPrefix and is_TagSuffix, so a short tag is not matched
        ' inside a longer one. For example, finding "Net" does not set lbNet when only "NetDisc"
        ' or "NetRetailPrice" is present.
        lbClientReference = InStr(ls_fixed_text, is_TagPrefix & "ClientReference" & is_TagSuffix) > 0
        lbAttrCertAuth = InStr(ls_fixed_text, is_TagPrefix & "AttrCertAuth" & is_TagSuffix) > 0
        lbAttrSize = InStr(ls_fixed_text, is_TagPrefix & "AttrSize" & is_TagSuffix) > 0
        lbManufacturedDate = InStr(ls_fixed_text, is_TagPrefix & "ManufacturedDate" & is_TagSuffix) > 0
        lbUseByDate = InStr(ls_fixed_text, is_TagPrefix & "UseByDate" & is_TagSuffix) > 0
        lbExternalID = InStr(ls_fixed_text, is_TagPrefix & "ExternalID" & is_TagSuffix) > 0
        lbPWProductCode = InStr(ls_fixed_text, is_TagPrefix & "PWProductCode" & is_TagSuffix) > 0
        lbDescription1 = InStr(ls_fixed_text, is_TagPrefix & "Description1" & is_TagSuffix) > 0
        lbShortDescription = InStr(ls_fixed_text, is_TagPrefix & "ShortDescription" & is_TagSuffix) > 0
        lbDescription2 = InStr(ls_fixed_text, is_TagPrefix & "Description2" & is_TagSuffix) > 0
        lbItemInternalComments = InStr(ls_fixed_text, is_TagPrefix & "ItemInternalComments" & is_TagSuffix) > 0
        lbBatch = InStr(ls_fixed_text, is_TagPrefix & "Batch" & is_TagSuffix) > 0
        lbQty = InStr(ls_fixed_text, is_TagPrefix & "Qty" & is_TagSuffix) > 0
        lbDocumentQty = InStr(ls_fixed_text, is_TagPrefix & "DocumentQty" & is_TagSuffix) > 0
        lbDeliveredQty = InStr(ls_fixed_text, is_TagPrefix & "DeliveredQty" & is_TagSuffix) > 0
        lbPrice = InStr(ls_fixed_text, is_TagPrefix & "Price" & is_TagSuffix) > 0
        lbVATRate = InStr(ls_fixed_text, is_TagPrefix & "VATRate" & is_TagSuffix) > 0
        lbVATCode = InStr(ls_fixed_text, is_TagPrefix & "VATCode" & is_TagSuffix) > 0
        lbUnits = InStr(ls_fixed_text, is_TagPrefix & "Units" & is_TagSuffix) > 0
        lbItemRequisitioner = InStr(ls_fixed_text, is_TagPrefix & "ItemRequisitioner" & is_TagSuffix) > 0
        lbRequisitionDate = InStr(ls_fixed_text, is_TagPrefix & "RequisitionDate" & is_TagSuffix) > 0
        lbUnitsTitle = InStr(ls_fixed_text, is_TagPrefix & "UnitsTitle" & is_TagSuffix) > 0
        lbUnitsCode = InStr(ls_fixed_text, is_TagPrefix & "UnitsCode" & is_TagSuffix) > 0
        lbItemDeliveryDate = InStr(ls_fixed_text, is_TagPrefix & "ItemDeliveryDate" & is_TagSuffix) > 0
        lbCombinedDeliveryDate = InStr(ls_fixed_text, is_TagPrefix & "CombinedDeliveryDate" & is_TagSuffix) > 0
        lbItemLocation = InStr(ls_fixed_text, is_TagPrefix & "ItemLocation" & is_TagSuffix) > 0
        lbTransfFromItemLocation = InStr(ls_fixed_text, is_TagPrefix & "TransfFromItemLocation" & is_TagSuffix) > 0
        lbVATAmount = InStr(ls_fixed_text, is_TagPrefix & "VATAmount" & is_TagSuffix) > 0
        lbNet = InStr(ls_fixed_text, is_TagPrefix & "Net" & is_TagSuffix) > 0
        lbPreDisc = InStr(ls_fixed_text, is_TagPrefix & "PreDisc" & is_TagSuffix) > 0
        lbGross = InStr(ls_fixed_text, is_TagPrefix & "Gross" & is_TagSuffix) > 0
        lbLineNo = InStr(ls_fixed_text, is_TagPrefix & "LineNo" & is_TagSuffix) > 0
        lbBasePrice = InStr(ls_fixed_text, is_TagPrefix & "BasePrice" & is_TagSuffix) > 0
        lbBaseUnits = InStr(ls_fixed_text, is_TagPrefix & "BaseUnits" & is_TagSuffix) > 0
        lbBaseQty = InStr(ls_fixed_text, is_TagPrefix & "BaseQty" & is_TagSuffix) > 0
        lbItemRef = InStr(ls_fixed_text, is_TagPrefix & "ItemRef" & is_TagSuffix) > 0
        lbItemDept = InStr(ls_fixed_text, is_TagPrefix & "ItemDept" & is_TagSuffix) > 0
        lbItemNom = InStr(ls_fixed_text, is_TagPrefix & "ItemNom" & is_TagSuffix) > 0
        lbItemAcc = InStr(ls_fixed_text, is_TagPrefix & "ItemAcc" & is_TagSuffix) > 0
        lbItem2ndAcc = InStr(ls_fixed_text, is_TagPrefix & "Item2ndAcc" & is_TagSuffix) > 0
        lbDiscount = InStr(ls_fixed_text, is_TagPrefix & "Discount" & is_TagSuffix) > 0
        lbCommission = InStr(ls_fixed_text, is_TagPrefix & "Commission" & is_TagSuffix) > 0
        lbPriceDisc = InStr(ls_fixed_text, is_TagPrefix & "PriceDisc" & is_TagSuffix) > 0
        lbNetDisc = InStr(ls_fixed_text, is_TagPrefix & "NetDisc" & is_TagSuffix) > 0
        lbBarcode = InStr(ls_fixed_text, is_TagPrefix & "Barcode" & is_TagSuffix) > 0
        lbOutstandingQty = InStr(ls_fixed_text, is_TagPrefix & "OutstandingQty" & is_TagSuffix) > 0
        lbMass = InStr(ls_fixed_text, is_TagPrefix & "Mass" & is_TagSuffix) > 0
        lbItemCountryOfOrigin = InStr(ls_fixed_text, is_TagPrefix & "ItemCountryOfOrigin" & is_TagSuffix) > 0
        lbCommodityCode = InStr(ls_fixed_text, is_TagPrefix & "CommodityCode" & is_TagSuffix) > 0
        lbPrintDescription = InStr(ls_fixed_text, is_TagPrefix & "PrintDescription" & is_TagSuffix) > 0
        lbCountedQty = InStr(ls_fixed_text, is_TagPrefix & "CountedQty" & is_TagSuffix) > 0
        lbTextField1 = InStr(ls_fixed_text, is_TagPrefix & "TextField1" & is_TagSuffix) > 0
        lbTextField2 = InStr(ls_fixed_text, is_TagPrefix & "TextField2" & is_TagSuffix) > 0
        lbTextField3 = InStr(ls_fixed_text, is_TagPrefix & "TextField3" & is_TagSuffix) > 0
        lbTextField4 = InStr(ls_fixed_text, is_TagPrefix & "TextField4" & is_TagSuffix) > 0
        lbTextField5 = InStr(ls_fixed_text, is_TagPrefix & "TextField5" & is_TagSuffix) > 0
        lbTextField6 = InStr(ls_fixed_text, is_TagPrefix & "TextField6" & is_TagSuffix) > 0
        lbRequestedQty = InStr(ls_fixed_text, is_TagPrefix & "RequestedQty" & is_TagSuffix) > 0
        lbItemObjects = InStr(ls_fixed_text, is_TagPrefix & "ItemObjects" & is_TagSuffix) > 0
        lbItemStatus = InStr(ls_fixed_text, is_TagPrefix & "ItemStatus" & is_TagSuffix) > 0
        lbItemInvoiceStatus = InStr(ls_fixed_text, is_TagPrefix & "ItemInvoiceStatus" & is_TagSuffix) > 0
        lbAccountItemRef = InStr(ls_fixed_text, is_TagPrefix & "AccountItemRef" & is_TagSuffix) > 0
        lbAccountItemPriceValidFrom = InStr(ls_fixed_text, is_TagPrefix & "AccountItemPriceValidFrom" & is_TagSuffix) > 0
        lbAccountItemPriceValidTo = InStr(ls_fixed_text, is_TagPrefix & "AccountItemPriceValidTo" & is_TagSuffix) > 0
        lbRetailPrice = InStr(ls_fixed_text, is_TagPrefix & "RetailPrice" & is_TagSuffix) > 0
        lbItemParentDocument = InStr(ls_fixed_text, is_TagPrefix & "ItemParentDocument" & is_TagSuffix) > 0
        lbItemParentReference = InStr(ls_fixed_text, is_TagPrefix & "ItemParentReference" & is_TagSuffix) > 0
        lbNetRetailPrice = InStr(ls_fixed_text, is_TagPrefix & "NetRetailPrice" & is_TagSuffix) > 0
        lbSupplyingLedger = InStr(ls_fixed_text, is_TagPrefix & "SupplyingLedger" & is_TagSuffix) > 0
        lbSupplyingAccount = InStr(ls_fixed_text, is_TagPrefix & "SupplyingAccount" & is_TagSuffix) > 0
        lbSupplyingAccountTitle = InStr(ls_fixed_text, is_TagPrefix & "SupplyingAccountTitle" & is_TagSuffix) > 0
        lbUndeliveredQty = InStr(ls_fixed_text, is_TagPrefix & "UndeliveredQty" & is_TagSuffix) > 0
        lbPerformance = InStr(ls_fixed_text, is_TagPrefix & "Performance" & is_TagSuffix) > 0
        lbEvent = InStr(ls_fixed_text, is_TagPrefix & "Event" & is_TagSuffix) > 0
        ' The ComponentID tag is honoured only when the LicenceDK option is on. With the tag
        ' present, the item-level Item_ID, ClientReference, ShortDescription, Description1 and Qty
        ' replacements are deferred to the component block at the end of each Excel item.
        If mcOpts.LicenceDK Then
            lbComponentID = InStr(ls_fixed_text, is_TagPrefix & "ComponentID" & is_TagSuffix) > 0
            If lbComponentID Then
                ' mblnWidePrint is a class member, so setting it here carries the wide-print
                ' choice to the rest of clsUDO's printing code.
                mblnWidePrint = True
            End If
        End If

        ' For each item, liRows empty rows are inserted at the item's start row, the template rows
        ' below are copied into them, and the copy is selected and filled. The original template
        ' stays just above End_Table throughout, so the next item can copy it again.
        If mst_print.blnUseExcel = True Then
            With mxl
                liInsertedRows = 0
                For li_counter = 0 To li_row_count - 1
                    ' The item's first row. With Start_Table on row 5, liRows 3 and no extra rows
                    ' yet, item 0 starts on row 6 and item 1 on row 9. Each separator or component
                    ' row already inserted pushes later items down by one.
                    liCurrentRow = liStartPoint + li_counter * liRows + 1 + liInsertedRows
                    .Rows(liCurrentRow).Select()
                    For liRow = 1 To liRows
                        ' Every inserted row pushes End_Table down, so liEndPoint is kept in step.
                        ' The template then sits at rows liEndPoint - liRows to liEndPoint - 1.
                        .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                        liEndPoint = liEndPoint + 1
                    Next
                    'Copy the table lines
                    .Rows((liEndPoint - 1) & ":" & (liEndPoint - liRows)).Select()
                    ' The rows copied here are the untouched template rows just above the moved
                    ' End_Table row, not the previous item's filled rows.
                    .Selection.Copy()
                    ' point at the new lines
                    .Cells(liCurrentRow, 1).activate()
                    'Paste in the text
                    .ActiveSheet.Paste()

                    ' If there are any pending paste operations then exit from the paste
                    ' so that xls file is not left in Insert mode, which aborts printing
                    .CutCopyMode = False

                    ' The freshly pasted block is selected, so the replacements that follow apply
                    ' to this item's rows only.
                    .Rows(liCurrentRow & ":" & (liCurrentRow + liRows - 1)).Select()

                    'get the row from the dataset
                    dr_doc_item = ads_document.Tables(0).Rows(li_counter)
                    ' get the Item_ID
                    ls_item_id = dr_doc_item("item_id")
                    ' Seeding from the first row means that the SUMMARYSEQ comparison further down
                    ' is false for item 0.
                    If li_counter = 0 Then liPreviousSummary = dr_doc_item("SUMMARYSEQ")
                    ' In Excel mode the working text is the literal "Selection" rather than
                    ' template text. The rows to edit are the current selection.
                    ls_table_data = "Selection"

                    ' With component printing active, these four tags are filled later with the
                    ' component rows. Replacing them here would consume the tags before the copies
                    ' are made.
                    If mcOpts.LicenceDK And lbComponentID Then
                        'no action
                    Else
                        If lbItem_ID Then ReplaceUDOTag(dl, ls_table_data, "Item_ID", dr_doc_item, "item_id")
                        If lbClientReference Then ReplaceUDOTag(dl, ls_table_data, "ClientReference", dr_doc_item, "customer_item_ID")
                        If lbShortDescription Then ReplaceUDOTag(dl, ls_table_data, "ShortDescription", dr_doc_item, "short_description")
                        If lbDescription1 Then ReplaceUDOTag(dl, ls_table_data, "Description1", dr_doc_item, "description")
                    End If
                    If lbDescription2 Then ReplaceUDOTag(dl, ls_table_data, "Description2", dr_doc_item, "item_comments")
                    If lbItemInternalComments Then ReplaceUDOTag(dl, ls_table_data, "ItemInternalComments", dr_doc_item, "item_internal_comments")
                    ' The price field is changed only when the tag is used
                    If lbPrice Then
                        ' Currency_report "Y" selects the document-currency columns for price,
                        ' VAT, net and pre-discount values. Any other value selects the
                        ' home-currency columns.
                        If ast_print.Currency_report = "Y" Then
                            ReplaceUDOTag(dl, ls_table_data, "Price", dr_doc_item, "document_price", as_pricemask)
                        Else
                            ReplaceUDOTag(dl, ls_table_data, "Price", dr_doc_item, "item_price", as_pricemask)
                        End If
                    End If
                    If lbRetailPrice Then ReplaceUDOTag(dl, ls_table_data, "RetailPrice", dr_doc_item, "retail_price", as_pricemask)
                    If lbNetRetailPrice Then ReplaceUDOTag(dl, ls_table_data, "NetRetailPrice", dr_doc_item, "net_retail_price", as_pricemask)
                    ' The VAT rate always uses the fixed mask "###,##0.00" rather than
                    ' as_pricemask. For example, 17.5 prints as 17.50.
                    If lbVATRate Then ReplaceUDOTag(dl, ls_table_data, "VATRate", dr_doc_item, "item_tax_rate", "###,##0.00")
                    If lbUnits Then ReplaceUDOTag(dl, ls_table_data, "Units", dr_doc_item, "uom_symbol")
                    If lbUnitsTitle Then ReplaceUDOTag(dl, ls_table_data, "UnitsTitle", dr_doc_item, "uom_description")
                    If lbUnitsCode Then ReplaceUDOTag(dl, ls_table_data, "UnitsCode", dr_doc_item, "uom_code")
                    If lbItemDeliveryDate Then ReplaceUDOTag(dl, ls_table_data, "ItemDeliveryDate", dr_doc_item, "item_delivery_date", as_datemask)
                    If lbCombinedDeliveryDate Then ReplaceUDOTag(dl, ls_table_data, "CombinedDeliveryDate", dr_doc_item, "combined_delivery_date", as_datemask)
                    If lbLineNo Then ReplaceUDOTag(dl, ls_table_data, "LineNo", dr_doc_item, "line_no")
                    If lbBasePrice Then ReplaceUDOTag(dl, ls_table_data, "BasePrice", dr_doc_item, "base_price", as_pricemask)
                    ' The extra True argument is passed only for BaseUnits, in both modes.
                    If lbBaseUnits Then ReplaceUDOTag(dl, ls_table_data, "BaseUnits", dr_doc_item, "base_uom", , , , , True)
                    If lbTextField1 Then ReplaceUDOTag(dl, ls_table_data, "TextField1", dr_doc_item, "text_field_1")
                    If lbTextField2 Then ReplaceUDOTag(dl, ls_table_data, "TextField2", dr_doc_item, "text_field_2")
                    If lbTextField3 Then ReplaceUDOTag(dl, ls_table_data, "TextField3", dr_doc_item, "text_field_3")
                    If lbTextField4 Then ReplaceUDOTag(dl, ls_table_data, "TextField4", dr_doc_item, "text_field_4")
                    If lbTextField5 Then ReplaceUDOTag(dl, ls_table_data, "TextField5", dr_doc_item, "text_field_5")
                    If lbTextField6 Then ReplaceUDOTag(dl, ls_table_data, "TextField6", dr_doc_item, "text_field_6")
                    If lbVATCode Then ReplaceUDOTag(dl, ls_table_data, "VATCode", dr_doc_item, "item_tax_code")
                    If lbExternalID Then ReplaceUDOTag(dl, ls_table_data, "ExternalID", dr_doc_item, "external_id")
                    If lbRequisitionDate Then ReplaceUDOTag(dl, ls_table_data, "RequisitionDate", dr_doc_item, "required_by", as_datemask)
                    If lbSupplyingLedger Then ReplaceUDOTag(dl, ls_table_data, "SupplyingLedger", dr_doc_item, "supplying_ledger")
                    If lbSupplyingAccount Then ReplaceUDOTag(dl, ls_table_data, "SupplyingAccount", dr_doc_item, "supplying_account")
                    If lbSupplyingAccountTitle Then ReplaceUDOTag(dl, ls_table_data, "SupplyingAccountTitle", dr_doc_item, "supplying_acc_title")

                    ' Both status tags pass "I" in the same argument position, here and in the
                    ' text branch.
                    If lbItemStatus Then ReplaceUDOTag(dl, ls_table_data, "ItemStatus", dr_doc_item, "document_status", , , , "I")
                    If lbItemInvoiceStatus Then ReplaceUDOTag(dl, ls_table_data, "ItemInvoiceStatus", dr_doc_item, "item_invoice_status", , , , "I")
                    If lbPrintDescription Then ReplaceUDOTag(dl, ls_table_data, "PrintDescription", dr_doc_item, "print_description")
                    'format the qty to the mask sent in the argument list.
                    If dr_doc_item.IsNull("document_qty") Then
                        ' A null document_qty is treated as 0 for the outstanding and NetDisc
                        ' calculations below.
                        ldocument_qty = 0
                    Else
                        ldocument_qty = dr_doc_item("document_qty")
                    End If

                    If lbDocumentQty Then ReplaceUDOTag(dl, ls_table_data, "DocumentQty", dr_doc_item, "document_qty", as_quantitymask)
                    'Check for component and make sure we dont output at item level quantity
                    If mcOpts.LicenceDK And lbComponentID Then
                        'no action
                    Else
                        If lbQty Then ReplaceUDOTag(dl, ls_table_data, "Qty", dr_doc_item, "document_qty", as_quantitymask)
                    End If
                    ' Quotations (QT) skip the delivered, counted, undelivered, outstanding and
                    ' requested quantities. Those tags are left in place for a QT document.
                    If mst_print.Document_Type <> "QT" Then
                        ' delivered_qty is read whether or not its tag is used, because the SO/PO
                        ' outstanding calculation needs it.
                        ldec_delivered_qty = dr_doc_item("delivered_qty")
                        If lbDeliveredQty Then ReplaceUDOTag(dl, ls_table_data, "DeliveredQty", dr_doc_item, "delivered_qty", as_quantitymask)
                        lcStktakeDisc = dr_doc_item("stocktake_qty")
                        If lbCountedQty Then ReplaceUDOTag(dl, ls_table_data, "CountedQty", dr_doc_item, "stocktake_qty", as_quantitymask)
                        If lbUndeliveredQty Then
                            ' parent_undelivered is floored at zero. For example, -2 prints as 0
                            ' and 5 prints as 5.
                            ldParentUnDeliveredQty = dr_doc_item("parent_undelivered")
                            ldUnDeliveredQty = ldParentUnDeliveredQty
                            ldUnDeliveredQty = Math.Max(ldUnDeliveredQty, 0)
                            lsOutstandingQty = Format(ldUnDeliveredQty)
                            ' Computed values are passed in the last argument, with
                            ' "DummyQueryEndField" given as the column name, so the tag receives
                            ' the calculated text instead of a column value.
                            ReplaceUDOTag(dl, ls_table_data, "UndeliveredQty", dr_doc_item, "DummyQueryEndField", as_quantitymask, , , , , lsOutstandingQty)
                        End If
                        If lbOutstandingQty Then
                            ' Only SO, PO and WO documents fill OutstandingQty. For other types
                            ' the tag is left as it is.
                            Select Case mst_print.Document_Type
                                Case "SO", "PO"
                                    ' Outstanding is ordered minus delivered, floored at zero. For
                                    ' example, 10 ordered and 4 delivered gives 6, and 10 ordered
                                    ' and 12 delivered gives 0.
                                    ldDocOutstandingQty = ldocument_qty - ldec_delivered_qty
                                    'Added below code so that if the outstanding qty goes below zero then output zero
                                    If IsDBNull(ldDocOutstandingQty) Then
                                        ldDocOutstandingQty = ldocument_qty
                                    End If
                                    ldDocOutstandingQty = Math.Max(ldDocOutstandingQty, 0)
                                    lsOutstandingQty = Format(ldDocOutstandingQty)
                                    ReplaceUDOTag(dl, ls_table_data, "OutstandingQty", dr_doc_item, "DummyQueryEndField", as_quantitymask, , , , , lsOutstandingQty)

                                ' Works orders read their outstanding quantity directly from
                                ' OUTSTANDING_QTY. They also replace ManufacturedQty, which has no
                                ' flag of its own and is filled only here, only when
                                ' OutstandingQty is in the template.
                                Case "WO"
                                    ReplaceUDOTag(dl, ls_table_data, "OutstandingQty", dr_doc_item, "OUTSTANDING_QTY", as_quantitymask)
                                    ReplaceUDOTag(dl, ls_table_data, "ManufacturedQty", dr_doc_item, "MANUFACTURED_QTY", as_quantitymask)
                            End Select
                        End If
                        ' RequestedQty is filled from OUTSTANDING_QTY, the same column that works
                        ' orders use for OutstandingQty.
                        If lbRequestedQty Then ReplaceUDOTag(dl, ls_table_data, "RequestedQty", dr_doc_item, "OUTSTANDING_QTY", as_quantitymask)
                    End If
                    ' BaseQty, ItemLocation and TransfFromItemLocation are filled for every
                    ' document type, including QT.
                    If lbBaseQty Then ReplaceUDOTag(dl, ls_table_data, "BaseQty", dr_doc_item, "QUANTITY", as_quantitymask)
                    If lbItemLocation Then ReplaceUDOTag(dl, ls_table_data, "ItemLocation", dr_doc_item, "ITEM_LOCATION")
                    If lbTransfFromItemLocation Then ReplaceUDOTag(dl, ls_table_data, "TransfFromItemLocation", dr_doc_item, "TF_ITEM_LOCATION")

                    ' A null item_vat_value forces the VAT to 0 even in document-currency mode.
                    ' Only then is document_vat_value or item_vat_value chosen, with a null in
                    ' either also giving 0.
                    If dr_doc_item.IsNull("item_vat_value") Then
                        ldec_tot_sta_val = 0
                    Else
                        If ast_print.Currency_report = "Y" Then
                            If dr_doc_item.IsNull("document_vat_value") Then
                                ldec_tot_sta_val = 0
                            Else
                                ldec_tot_sta_val = dr_doc_item("document_vat_value")
                            End If
                        Else
                            If dr_doc_item.IsNull("item_vat_value") Then
                                ldec_tot_sta_val = 0
                            Else
                                ldec_tot_sta_val = dr_doc_item("item_vat_value")
                            End If
                        End If
                    End If
                    ' The VAT value is converted with ToString and then formatted by ReplaceUDOTag
                    ' using the price mask.
                    If lbVATAmount Then ReplaceUDOTag(dl, ls_table_data, "VATAmount", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , ldec_tot_sta_val.ToString)
                    ' get the net_value of the row
                    If ast_print.Currency_report = "Y" Then
                        ' The net value follows the same currency rule as price: document net
                        ' value when Currency_report is "Y", otherwise home net value. Either is 0
                        ' when null.
                        If dr_doc_item.IsNull("item_document_net_value") Then
                            ldec_net_val = 0
                        Else
                            ldec_net_val = dr_doc_item("item_document_net_value")
                        End If
                    Else
                        If dr_doc_item.IsNull("item_home_net_value") Then
                            ldec_net_val = 0
                        Else
                            ldec_net_val = dr_doc_item("item_home_net_value")
                        End If
                    End If
                    ' The pre-discount value is set only for non-QT documents. For QT the PreDisc
                    ' tag gets whatever lc_predisc_value already holds.
                    If mst_print.Document_Type <> "QT" Then
                        ' display predisc and get the contents of the pre-discount value from the
                        ' pseudo query field..
                        If dr_doc_item.IsNull("ITEM_HOME_PREDISC_VALUE") Then
                            lc_predisc_value = 0
                        Else
                            If ast_print.Currency_report = "Y" Then
                                lc_predisc_value = dr_doc_item("ITEM_DOCUMENT_PREDISC_VALUE")
                            Else
                                lc_predisc_value = dr_doc_item("ITEM_HOME_PREDISC_VALUE")
                            End If
                        End If
                    End If

                    'if commission end the percentage after the % sign.
                    ls_sh1commission = ""
                    ' A non-zero trade_discount produces the Commission text. When text_field_1 is
                    ' "Yes" it shows the trade_commission, otherwise the discount. For example, a
                    ' discount of 12.5 gives "' - 12.5 %". The leading apostrophe keeps Excel from
                    ' treating the cell as a formula or number.
                    If dr_doc_item("trade_discount") <> 0 Then
                        If dr_doc_item("text_field_1") = "Yes" Then
                            ' then put the pc value after the % sign.
                            ls_sh1commission = "'@ " & Format(dr_doc_item("trade_commission"), "0.0") & " %"
                        Else
                            ' the normal put the pc value before the % sign.
                            ls_sh1commission = "' - " & Format(dr_doc_item("trade_discount"), "0.0") & " %"
                        End If
                    End If
                    ' Net, PreDisc and Gross use the price mask on values computed above rather
                    ' than on a single column.
                    If lbNet Then ReplaceUDOTag(dl, ls_table_data, "Net", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , ldec_net_val.ToString)

                    If lbPreDisc Then ReplaceUDOTag(dl, ls_table_data, "PreDisc", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lc_predisc_value.ToString)

                    ' Gross is net plus VAT. For example, net 100 and VAT 20 give 120, which is
                    ' formatted with the price mask.
                    ldec_trans_tot = ldec_net_val + ldec_tot_sta_val
                    lsStringValue = Format(ldec_trans_tot)
                    If lbGross Then ReplaceUDOTag(dl, ls_table_data, "Gross", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lsStringValue)

                    If lbItemRef Then ReplaceUDOTag(dl, ls_table_data, "ItemRef", dr_doc_item, "item_reference")
                    If lbAccountItemRef Then ReplaceUDOTag(dl, ls_table_data, "AccountItemRef", dr_doc_item, "account_item_reference")
                    If lbAccountItemPriceValidFrom Then ReplaceUDOTag(dl, ls_table_data, "AccountItemPriceValidFrom", dr_doc_item, "account_item_price_effective_from")
                    If lbAccountItemPriceValidTo Then ReplaceUDOTag(dl, ls_table_data, "AccountItemPriceValidTo", dr_doc_item, "account_item_price_effective_to")
                    If lbItemDept Then ReplaceUDOTag(dl, ls_table_data, "ItemDept", dr_doc_item, "item_department")
                    If lbItemNom Then ReplaceUDOTag(dl, ls_table_data, "ItemNom", dr_doc_item, "item_nominal")
                    If lbItemAcc Then ReplaceUDOTag(dl, ls_table_data, "ItemAcc", dr_doc_item, "item_account")
                    If lbItem2ndAcc Then ReplaceUDOTag(dl, ls_table_data, "Item2ndAcc", dr_doc_item, "item_l3_account")

                    ' The trade discount percentage is formatted with the price mask, not a
                    ' percentage mask.
                    If lbDiscount Then ReplaceUDOTag(dl, ls_table_data, "Discount", dr_doc_item, "trade_discount", as_pricemask)
                    ' Commission uses an empty mask so the prepared text, including its apostrophe
                    ' and % sign, is inserted as built. It is empty when trade_discount is 0.
                    If lbCommission Then ReplaceUDOTag(dl, ls_table_data, "Commission", dr_doc_item, "DummyQueryEndField", "", , , , , ls_sh1commission)

                    If lbPriceDisc Then ReplaceUDOTag(dl, ls_table_data, "PriceDisc", dr_doc_item, "original_item_price", as_pricemask)
                    If lbNetDisc Then
                        ' The extended undiscounted price is shown only on rows with SUMMARYSEQ 0.
                        ' Other rows get an empty value with no mask.
                        If dr_doc_item("SUMMARYSEQ") = 0 Then
                            ldPrice = dr_doc_item("original_item_price")
                            ' The original unit price times the document quantity. For example,
                            ' 4.50 × 10 gives 45, which is formatted with the price mask.
                            lsStringValue = Format(ldPrice * ldocument_qty)
                            ReplaceUDOTag(dl, ls_table_data, "NetDisc", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lsStringValue)
                        Else
                            lsStringValue = ""
                            ReplaceUDOTag(dl, ls_table_data, "NetDisc", dr_doc_item, "DummyQueryEndField", "", , , , , lsStringValue)
                        End If
                    End If

                    If lbBarcode Then ReplaceUDOTag(dl, ls_table_data, "Barcode", dr_doc_item, "BARCODE")

                    If lbPerformance Then ReplaceUDOTag(dl, ls_table_data, "Performance", dr_doc_item, "performance")
                    If lbEvent Then ReplaceUDOTag(dl, ls_table_data, "Event", dr_doc_item, "EVENT")

                    If lbCommodityCode Then ReplaceUDOTag(dl, ls_table_data, "CommodityCode", dr_doc_item, "commodity_code")

                    ' The batch field can now have multiple batch entries.
                    If lbBatch Then
                        ' Batch numbers come from the item's split records, looked up by document
                        ' number, item id and replica item sequence.
                        lds_itemsplits = clsTaltavelLookups.GetItemSplitsAsDataset(dl, CStr(dr_doc_item("document_no")), CStr(dr_doc_item("item_id")), CInt(dr_doc_item("replica_item_seq")), False)
                        ll_count = 0
                        lsTotData = ""
                        If lds_itemsplits IsNot Nothing Then
                            ll_count = ll_count + lds_itemsplits.Tables(0).Rows.Count
                        End If
                        ' need to get the batches from the docitem_batch file
                        If ll_count > 0 Then
                            For ll_batch_count As Long = 0 To ll_count - 1
                                ' All split batch numbers are joined with ", ", with no separator
                                ' after the last one. For example, three splits give "B1, B2, B3".
                                lsTotData = lsTotData + lds_itemsplits.Tables(0).Rows(ll_batch_count).Item("batch_no")
                                If ll_batch_count < ll_count - 1 Then lsTotData = lsTotData & ", "
                            Next
                        Else
                            ' With no split records, the row's own batch_no is used. A null
                            ' batch_no leaves lsTotData empty, which clears the tag.
                            If dr_doc_item.IsNull("batch_no") Then
                                'NOP
                            Else
                                lsTotData = dr_doc_item("batch_no")
                            End If

                        End If
                        ' The joined batch text goes through the literal-value argument, the same
                        ' as the other computed tags.
                        ReplaceUDOTag(dl, ls_table_data, "Batch", dr_doc_item, "DummyQueryEndField", , , , , , lsTotData)
                    End If
                    ' This gets the replica_item_seq from the document each time as a
                    ' simplistic 'Item_Seq' merge tag to get round problems associated for a need to keep a variable count.
                    ReplaceUDOTag(dl, ls_table_data, "Item_Seq", dr_doc_item, "REPLICA_ITEM_SEQ")
                    ' Item_Seq and the tags from here to IssueItemQty have no flags and are
                    ' replaced for every item. Templates without them only cost the extra calls.
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemPO", dr_doc_item, "TARGET_ITEM_PURCH_DOC_NO")
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemPOSeq", dr_doc_item, "TARGET_ITEM_PURCH_SEQ")
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemPOQty", dr_doc_item, "TARGET_ITEM_PURCH_QTY", as_quantitymask)
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemSO", dr_doc_item, "TARGET_ITEM_SALES_DOC_NO")
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemSOSeq", dr_doc_item, "TARGET_ITEM_SALES_SEQ")
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemSOQty", dr_doc_item, "TARGET_ITEM_SALES_QTY", as_quantitymask)
                    ReplaceUDOTag(dl, ls_table_data, "TargetItemDelyDate", dr_doc_item, "TARGET_ITEM_DELY_DATE", as_datemask)
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField1", dr_doc_item, "DELY_ITEM_TF1")
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField2", dr_doc_item, "DELY_ITEM_TF2")
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField3", dr_doc_item, "DELY_ITEM_TF3")
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField4", dr_doc_item, "DELY_ITEM_TF4")
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField5", dr_doc_item, "DELY_ITEM_TF5")
                    ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField6", dr_doc_item, "DELY_ITEM_TF6")
                    ReplaceUDOTag(dl, ls_table_data, "IssueItemQty", dr_doc_item, "ISSUE_ITEM_QTY")
                    ' The certification, size and date tags are filled only when the licence's
                    ' company name equals the licence-name constant. Under other licences these
                    ' tags stay in the output.
                    If dl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                        If lbAttrCertAuth Then ReplaceUDOTag(dl, ls_table_data, "AttrCertAuth", dr_doc_item, "AttrCertAuth")
                        If lbAttrSize Then ReplaceUDOTag(dl, ls_table_data, "AttrSize", dr_doc_item, "AttrSize")
                        If lbManufacturedDate Then
                            ' ManufacturedDate is today's date as the full month name and a
                            ' two-digit year, not a value from the row.
                            lsStringValue = Format(Date.Today, "MMMM yy")
                            ReplaceUDOTag(dl, ls_table_data, "ManufacturedDate", dr_doc_item, "DummyQueryEndField", , , , , , lsStringValue)
                        End If
                        If lbUseByDate Then
                            ' UseByDate is today plus the configured default number of months, in
                            ' the same month and two-digit-year format.
                            Dim ldateUseBy As DateTime = ssDatesAndTimes.ssAddNoOfMonths(Date.Today, clsFenbeNixCommonGlobals.gcPXWF.UseByDefaultMonths)
                            lsStringValue = Format(ldateUseBy, "MMMM yy")
                            ReplaceUDOTag(dl, ls_table_data, "UseByDate", dr_doc_item, "DummyQueryEndField", , , , , , lsStringValue)
                        End If
                    End If

                    ' For non-QT documents, separator rows are inserted into the worksheet when
                    ' the performance value or the summary sequence changes between items.
                    If mst_print.Document_Type <> "QT" Then
                        ' If the Performance value has not changed then do not insert a next line
                        If dr_doc_item.IsNull("performance") Then

                            ' Only put in new line if printing with performance information
                            If lsPreviousPerformance <> "" Then

                                ' Only write new line only if new performance value is not same as previous one
                                ' PREVIOUS PERFORMANCE MIGHT BE EMPTY IF THE PERFORMANCE HAS NOT CHANGED... so check the summary seq for zero.
                                If lsPreviousPerformance <> ssUserCancelledString() Then
                                    ' When a row's performance is null, a separator row is added
                                    ' only if the previous item had a non-empty performance that
                                    ' was not the start marker, and only on SUMMARYSEQ 0 rows.
                                    If dr_doc_item("SUMMARYSEQ") = 0 Then
                                        .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                        liEndPoint = liEndPoint + 1
                                        liInsertedRows = liInsertedRows + 1
                                    End If
                                End If
                            End If
                        Else
                            ' A change in performance adds one separator row, except on the first
                            ' item (the start marker) and on rows whose SUMMARYSEQ is not 0.
                            If lsPreviousPerformance <> dr_doc_item("performance") Then

                                ' Only write new line only if new performance value is not same as previous one
                                If lsPreviousPerformance <> ssUserCancelledString() Then
                                    If dr_doc_item("SUMMARYSEQ") = 0 Then
                                        .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                        liEndPoint = liEndPoint + 1
                                        liInsertedRows = liInsertedRows + 1
                                    End If
                                End If
                            End If
                        End If

                        ' Need an extra blank line on pick list and MOS
                        ' only print the blank line if the main summary sequence is different
                        If liPreviousSummary <> dr_doc_item("SUMMARYSEQ") Then
                            ' A change in SUMMARYSEQ inserts three rows. The second gets the bold
                            ' heading "Other Charges:" in column B. Each row is counted in
                            ' liEndPoint and liInsertedRows.
                            For liRow = 1 To 3
                                .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                liEndPoint = liEndPoint + 1
                                liInsertedRows = liInsertedRows + 1
                                ' Only the middle of the three inserted rows carries the heading,
                                ' which leaves a blank row above and below it.
                                If liRow = 2 Then
                                    .Cells(.ActiveCell.Row, 2) = "Other Charges:"
                                    .Rows(.ActiveCell.Row).font.BOLD = True
                                End If
                            Next
                        End If

                        ' A null performance is remembered as an empty string, which is distinct
                        ' from the start marker. The next null row therefore adds no separator.
                        If dr_doc_item.IsNull("performance") Then
                            lsPreviousPerformance = ""
                        Else
                            lsPreviousPerformance = dr_doc_item("performance")
                        End If
                        ' Recorded after the comparisons, so that the next item is compared with
                        ' this one.
                        liPreviousSummary = dr_doc_item("SUMMARYSEQ")
                    End If

                    ' Component printing expands the item into one parent block followed by one
                    ' copy of the template rows for each component record of the item.
                    If mcOpts.LicenceDK And lbComponentID Then
                        liStartLine = liCurrentRow
                        lclsDocItemComponent = New clsDocItemComponent
                        With lclsDocItemComponent
                            .ConnectString = dl.ConnectString
                            .Company = dl.CompanyCode
                            .DocumentNo = dr_doc_item("DOCUMENT_NO")
                            .ItemId = dr_doc_item("ITEM_ID")
                            .ReplicaItemSeq = dr_doc_item("REPLICA_ITEM_SEQ")

                            ldsComponentData = New DataSet
                            ' Components are looked up by the logon's connect string and company
                            ' together with the item's document number, item id and replica
                            ' sequence.
                            ldsComponentData = lclsDocItemComponent.RetrieveAsDataset(False)
                        End With

                        ' Without a component dataset, the item-level tags and the component tags
                        ' are filled from the item row's columns, so the item still prints in a
                        ' single block.
                        If ldsComponentData Is Nothing Then
                            ReplaceUDOTag(dl, ls_table_data, "Item_ID", dr_doc_item, "item_id")
                            ReplaceUDOTag(dl, ls_table_data, "Description1", dr_doc_item, "description")
                            ReplaceUDOTag(dl, ls_table_data, "Qty", dr_doc_item, "document_qty", as_quantitymask)
                            ReplaceUDOTag(dl, ls_table_data, "ComponentID", dr_doc_item, "ComponentID")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentDesc", dr_doc_item, "ComponentDesc")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentQty", dr_doc_item, "ComponentQty")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentShortage", dr_doc_item, "ComponentShortage")
                        Else
                            ' Each component needs its own copy of the template, so liRowCount
                            ' copies are inserted and pasted below the parent's start row before
                            ' any tag is filled.
                            Dim liRowCount As Short = ldsComponentData.Tables(0).Rows.Count
                            'Print the parent first
                            'Insert the correct number of rows
                            For liRow = 1 To liRowCount
                                ' Each insert goes at the parent's first row and is counted in
                                ' liEndPoint and liInsertedRows. This keeps the template and the
                                ' next item's position correct.
                                .Rows(liStartLine).select()
                                .Selection.Insert(Shift:=Excel.XlDirection.xlDown)
                                liEndPoint = liEndPoint + 1
                                liInsertedRows = liInsertedRows + 1

                                'Copy the new line with the Item_ID Tag
                                .Rows((liEndPoint - 1) & ":" & (liEndPoint - liRows)).Select()

                                'copy the row
                                .Selection.Copy()

                                ' point at the new line
                                .Cells(liCurrentRow, 1).activate()

                                'Paste in the text
                                .ActiveSheet.Paste()

                                ' If there are any pending paste operations then exit from the paste
                                ' so that xls file is not left in Insert mode, which aborts printing
                                .CutCopyMode = False
                            Next
                            ' The parent block at liStartLine gets the item's id, description and
                            ' quantity. The component tags are filled from the item row's columns
                            ' as well.
                            .Rows(liStartLine & ":" & (liStartLine + liRows - 1)).Select()
                            ReplaceUDOTag(dl, ls_table_data, "Item_ID", dr_doc_item, "item_id")
                            ReplaceUDOTag(dl, ls_table_data, "Description1", dr_doc_item, "description")
                            ReplaceUDOTag(dl, ls_table_data, "Qty", dr_doc_item, "document_qty", as_quantitymask)
                            ReplaceUDOTag(dl, ls_table_data, "ComponentID", dr_doc_item, "ComponentID")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentDesc", dr_doc_item, "ComponentDesc")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentQty", dr_doc_item, "ComponentQty")
                            ReplaceUDOTag(dl, ls_table_data, "ComponentShortage", dr_doc_item, "ComponentShortage")

                            'For each row populate the data
                            For liRow = 1 To liRowCount
                                ' Component rows are 0-based in the dataset while liRow runs from
                                ' 1, hence liRow - 1.
                                dr_components = ldsComponentData.Tables(0).Rows(liRow - 1)
                                ' The block for component n is selected starting at liStartLine +
                                ' n. For example, with liRows 1 and liStartLine 20, component 1 is
                                ' row 21 and component 2 is row 22.
                                .Rows((liStartLine + liRow) & ":" & (liStartLine + liRows + liRow - 1)).Select()
                                'reset the line tags
                                ReplaceUDOTag(dl, ls_table_data, "Item_ID", dr_doc_item, "DummyQueryEndField")
                                ReplaceUDOTag(dl, ls_table_data, "Description1", dr_doc_item, "DummyQueryEndField")
                                ReplaceUDOTag(dl, ls_table_data, "Qty", dr_doc_item, "DummyQueryEndField")
                                'Populate the correct values
                                ReplaceUDOTag(dl, ls_table_data, "ComponentID", dr_doc_item, "ComponentID", , , , , , dr_components.Item("SOURCE_ITEM_ID"))
                                ReplaceUDOTag(dl, ls_table_data, "ComponentDesc", dr_doc_item, "ComponentDesc", , , , , , dr_components.Item("DESCRIPTION"))
                                ReplaceUDOTag(dl, ls_table_data, "ComponentQty", dr_doc_item, "ComponentQty", , , , , , dr_components.Item("UNIT_QUANTITY"))

                                ' Shortage is the required quantity minus stock. For example,
                                ' QUANTITY 10 and TOTAL_STOCK 7 give 3. With stock 12 the result
                                ' is -2, and the tag is filled from the item row's column instead.
                                ldec_store_no = dr_components.Item("QUANTITY") - dr_components.Item("TOTAL_STOCK")

                                ' Only a positive shortage is printed as a number.
                                If ldec_store_no > 0 Then
                                    ReplaceUDOTag(dl, ls_table_data, "ComponentShortage", dr_doc_item, "ComponentShortage", , , , , , CStr(ldec_store_no))
                                Else
                                    ReplaceUDOTag(dl, ls_table_data, "ComponentShortage", dr_doc_item, "ComponentShortage")
                                End If
                            Next 'for each row populate the data
                        End If
                        ' The component objects are released before the next item creates new
                        ' ones.
                        ldsComponentData = Nothing
                        lclsDocItemComponent = Nothing
                    End If
                Next 'Line items

                'Remove Table_Line_Totals and Start_Table, End_Table
                .Rows(liEndPoint & ":" & (liEndPoint - liRows)).Select()
                ' After the last item, the template rows and the End_Table row at the bottom are
                ' deleted, and the rows below move up.
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
                .Rows(liStartPoint).Select()
                ' Deleting the Start_Table row last leaves only the filled item blocks between the
                ' surrounding template content.
                .Selection.Delete(Shift:=Excel.XlDirection.xlUp)
            End With

        Else
            ' Text mode rebuilds as_data from the part before the table. Each item's filled copy
            ' is appended to it in the loop below.
            as_data = lstr_message_value
            ' Each item works on a fresh copy of the body, so tags replaced for one item do not
            ' affect the next.
            For li_counter = 0 To li_row_count - 1
                ' In the tagged environment we don't need to locate the points we just need to replace
                ls_table_data = ls_fixed_text
                'get the row from the dataset
                dr_doc_item = ads_document.Tables(0).Rows(li_counter)
                ' get the Item_ID
                ls_item_id = dr_doc_item("item_id")
                ' Select the replacement items form either fixed text e.g. Item_ID or
                ' objects e.g. item_description

                If lbItem_ID Then ReplaceUDOTag(dl, ls_table_data, "Item_ID", dr_doc_item, "item_id")
                ' The text branch uses the same tag-to-column mapping and the same currency and QT
                ' rules as the Excel branch. It has no component expansion, separator rows or
                ' commission text.
                If lbClientReference Then ReplaceUDOTag(dl, ls_table_data, "ClientReference", dr_doc_item, "customer_item_ID")
                If lbShortDescription Then ReplaceUDOTag(dl, ls_table_data, "ShortDescription", dr_doc_item, "short_description")
                If lbDescription1 Then ReplaceUDOTag(dl, ls_table_data, "Description1", dr_doc_item, "description")
                If lbDescription2 Then ReplaceUDOTag(dl, ls_table_data, "Description2", dr_doc_item, "item_comments")
                If lbItemInternalComments Then ReplaceUDOTag(dl, ls_table_data, "ItemInternalComments", dr_doc_item, "item_internal_comments")
                ' The price field is changed only when the tag is used
                If lbPrice Then
                    If ast_print.Currency_report = "Y" Then
                        ReplaceUDOTag(dl, ls_table_data, "Price", dr_doc_item, "document_price", as_pricemask)
                    Else
                        ReplaceUDOTag(dl, ls_table_data, "Price", dr_doc_item, "item_price", as_pricemask)
                    End If
                End If
                If lbRetailPrice Then ReplaceUDOTag(dl, ls_table_data, "RetailPrice", dr_doc_item, "retail_price", as_pricemask)
                If lbNetRetailPrice Then ReplaceUDOTag(dl, ls_table_data, "NetRetailPrice", dr_doc_item, "net_retail_price", as_pricemask)
                If lbVATRate Then ReplaceUDOTag(dl, ls_table_data, "VATRate", dr_doc_item, "item_tax_rate", "###,##0.00")
                If lbUnits Then ReplaceUDOTag(dl, ls_table_data, "Units", dr_doc_item, "uom_symbol")
                If lbUnitsTitle Then ReplaceUDOTag(dl, ls_table_data, "UnitsTitle", dr_doc_item, "uom_description")
                If lbUnitsCode Then ReplaceUDOTag(dl, ls_table_data, "UnitsCode", dr_doc_item, "uom_code")
                If lbItemDeliveryDate Then ReplaceUDOTag(dl, ls_table_data, "ItemDeliveryDate", dr_doc_item, "item_delivery_date", as_datemask)
                If lbCombinedDeliveryDate Then ReplaceUDOTag(dl, ls_table_data, "CombinedDeliveryDate", dr_doc_item, "combined_delivery_date", as_datemask)

                If lbLineNo Then ReplaceUDOTag(dl, ls_table_data, "LineNo", dr_doc_item, "line_no")
                If lbBasePrice Then ReplaceUDOTag(dl, ls_table_data, "BasePrice", dr_doc_item, "base_price", as_pricemask)
                If lbBaseUnits Then ReplaceUDOTag(dl, ls_table_data, "BaseUnits", dr_doc_item, "base_uom", , , , , True)
                If lbTextField1 Then ReplaceUDOTag(dl, ls_table_data, "TextField1", dr_doc_item, "text_field_1")
                If lbTextField2 Then ReplaceUDOTag(dl, ls_table_data, "TextField2", dr_doc_item, "text_field_2")
                If lbTextField3 Then ReplaceUDOTag(dl, ls_table_data, "TextField3", dr_doc_item, "text_field_3")
                If lbTextField4 Then ReplaceUDOTag(dl, ls_table_data, "TextField4", dr_doc_item, "text_field_4")
                If lbTextField5 Then ReplaceUDOTag(dl, ls_table_data, "TextField5", dr_doc_item, "text_field_5")
                If lbTextField6 Then ReplaceUDOTag(dl, ls_table_data, "TextField6", dr_doc_item, "text_field_6")
                If lbVATCode Then ReplaceUDOTag(dl, ls_table_data, "VATCode", dr_doc_item, "item_tax_code")
                If lbExternalID Then ReplaceUDOTag(dl, ls_table_data, "ExternalID", dr_doc_item, "external_id")
                If lbRequisitionDate Then ReplaceUDOTag(dl, ls_table_data, "RequisitionDate", dr_doc_item, "required_by", as_datemask)
                If lbSupplyingLedger Then ReplaceUDOTag(dl, ls_table_data, "SupplyingLedger", dr_doc_item, "supplying_ledger")
                If lbSupplyingAccount Then ReplaceUDOTag(dl, ls_table_data, "SupplyingAccount", dr_doc_item, "supplying_account")
                If lbSupplyingAccountTitle Then ReplaceUDOTag(dl, ls_table_data, "SupplyingAccountTitle", dr_doc_item, "supplying_acc_title")

                If lbItemStatus Then ReplaceUDOTag(dl, ls_table_data, "ItemStatus", dr_doc_item, "document_status", , , , "I")
                If lbItemInvoiceStatus Then ReplaceUDOTag(dl, ls_table_data, "ItemInvoiceStatus", dr_doc_item, "item_invoice_status", , , , "I")
                If lbPrintDescription Then ReplaceUDOTag(dl, ls_table_data, "PrintDescription", dr_doc_item, "print_description")
                'format the qty to the mask sent in the argument list.
                If dr_doc_item.IsNull("document_qty") Then
                    'NOP
                Else
                    ' document_qty is read only when not null, and it feeds the outstanding and
                    ' NetDisc calculations below.
                    ldocument_qty = dr_doc_item("document_qty")
                End If

                If lbDocumentQty Then ReplaceUDOTag(dl, ls_table_data, "DocumentQty", dr_doc_item, "document_qty", as_quantitymask)
                ' Qty is always filled here, because component printing exists only in the Excel
                ' branch.
                If lbQty Then ReplaceUDOTag(dl, ls_table_data, "Qty", dr_doc_item, "document_qty", as_quantitymask)
                If mst_print.Document_Type <> "QT" Then
                    ldec_delivered_qty = dr_doc_item("delivered_qty")
                    If lbDeliveredQty Then ReplaceUDOTag(dl, ls_table_data, "DeliveredQty", dr_doc_item, "delivered_qty", as_quantitymask)
                    lcStktakeDisc = dr_doc_item("stocktake_qty")
                    If lbCountedQty Then ReplaceUDOTag(dl, ls_table_data, "CountedQty", dr_doc_item, "stocktake_qty", as_quantitymask)
                    If lbUndeliveredQty Then
                        ldParentUnDeliveredQty = dr_doc_item("parent_undelivered")
                        ldUnDeliveredQty = ldParentUnDeliveredQty
                        ldUnDeliveredQty = Math.Max(ldUnDeliveredQty, 0)
                        lsOutstandingQty = Format(ldUnDeliveredQty)
                        ReplaceUDOTag(dl, ls_table_data, "UndeliveredQty", dr_doc_item, "DummyQueryEndField", as_quantitymask, , , , , lsOutstandingQty)
                    End If
                    If lbOutstandingQty Then
                        Select Case mst_print.Document_Type
                            Case "SO", "PO"
                                ' Same as the Excel branch: ordered minus delivered, floored at
                                ' zero. For example, 10 - 4 gives 6.
                                ldDocOutstandingQty = ldocument_qty - ldec_delivered_qty
                                'Added below code so that if the outstanding qty goes below zero then output zero
                                If IsDBNull(ldDocOutstandingQty) Then
                                    ldDocOutstandingQty = ldocument_qty
                                End If
                                ldDocOutstandingQty = Math.Max(ldDocOutstandingQty, 0)
                                lsOutstandingQty = Format(ldDocOutstandingQty)
                                ReplaceUDOTag(dl, ls_table_data, "OutstandingQty", dr_doc_item, "DummyQueryEndField", as_quantitymask, , , , , lsOutstandingQty)

                            Case "WO"
                                ' As in Excel mode, works orders also fill ManufacturedQty
                                ' whenever OutstandingQty is present.
                                ReplaceUDOTag(dl, ls_table_data, "OutstandingQty", dr_doc_item, "OUTSTANDING_QTY", as_quantitymask)
                                ReplaceUDOTag(dl, ls_table_data, "ManufacturedQty", dr_doc_item, "MANUFACTURED_QTY", as_quantitymask)
                        End Select
                    End If

                    ' The column names are lower case here and upper case in the Excel branch.
                    ' DataRow lookups by name ignore case when the name is unambiguous, so both
                    ' reach the same column.
                    If lbRequestedQty Then ReplaceUDOTag(dl, ls_table_data, "RequestedQty", dr_doc_item, "outstanding_qty", as_quantitymask)
                End If
                If lbBaseQty Then ReplaceUDOTag(dl, ls_table_data, "BaseQty", dr_doc_item, "quantity", as_quantitymask)
                If lbItemLocation Then ReplaceUDOTag(dl, ls_table_data, "ItemLocation", dr_doc_item, "ITEM_LOCATION")
                If lbTransfFromItemLocation Then ReplaceUDOTag(dl, ls_table_data, "TransfFromItemLocation", dr_doc_item, "TF_ITEM_LOCATION")

                If dr_doc_item.IsNull("item_vat_value") Then
                    ldec_tot_sta_val = 0
                Else
                    If ast_print.Currency_report = "Y" Then
                        If dr_doc_item.IsNull("document_vat_value") Then
                            ldec_tot_sta_val = 0
                        Else
                            ldec_tot_sta_val = dr_doc_item("document_vat_value")
                        End If
                    Else
                        If dr_doc_item.IsNull("item_vat_value") Then
                            ldec_tot_sta_val = 0
                        Else
                            ldec_tot_sta_val = dr_doc_item("item_vat_value")
                        End If
                    End If
                End If
                If lbVATAmount Then ReplaceUDOTag(dl, ls_table_data, "VATAmount", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , ldec_tot_sta_val.ToString)
                ' get the net_value of the row
                If ast_print.Currency_report = "Y" Then
                    If dr_doc_item.IsNull("item_document_net_value") Then
                        ldec_net_val = 0
                    Else
                        ldec_net_val = dr_doc_item("item_document_net_value")
                    End If
                Else
                    If dr_doc_item.IsNull("item_home_net_value") Then
                        ldec_net_val = 0
                    Else
                        ldec_net_val = dr_doc_item("item_home_net_value")
                    End If
                End If

                If mst_print.Document_Type <> "QT" Then
                    ' display predisc and get the contents of the pre-discount value from the
                    ' pseudo query field..
                    If ast_print.Currency_report = "Y" Then
                        ' Unlike the Excel branch, each currency choice tests its own pre-discount
                        ' column for null.
                        If dr_doc_item.IsNull("ITEM_DOCUMENT_PREDISC_VALUE") Then
                            lc_predisc_value = 0
                        Else
                            lc_predisc_value = dr_doc_item("ITEM_DOCUMENT_PREDISC_VALUE")
                        End If
                    Else
                        If dr_doc_item.IsNull("ITEM_HOME_PREDISC_VALUE") Then
                            lc_predisc_value = 0
                        Else
                            lc_predisc_value = dr_doc_item("ITEM_HOME_PREDISC_VALUE")
                        End If
                    End If
                End If
                ' Commission
                ls_sh1commission = ""

                ' Net, PreDisc and Gross pass the computed values as text, and ReplaceUDOTag
                ' formats them with the price mask.
                If lbNet Then ReplaceUDOTag(dl, ls_table_data, "Net", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , ldec_net_val.ToString)

                If lbPreDisc Then ReplaceUDOTag(dl, ls_table_data, "PreDisc", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lc_predisc_value.ToString)

                ldec_trans_tot = ldec_net_val + ldec_tot_sta_val
                lsStringValue = Format(ldec_trans_tot)
                ' Gross is net plus VAT, the same as in Excel mode.
                If lbGross Then ReplaceUDOTag(dl, ls_table_data, "Gross", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lsStringValue)

                If lbItemRef Then ReplaceUDOTag(dl, ls_table_data, "ItemRef", dr_doc_item, "item_reference")
                If lbAccountItemRef Then ReplaceUDOTag(dl, ls_table_data, "AccountItemRef", dr_doc_item, "account_item_reference")
                If lbAccountItemPriceValidFrom Then ReplaceUDOTag(dl, ls_table_data, "AccountItemPriceValidFrom", dr_doc_item, "account_item_price_effective_from")
                If lbAccountItemPriceValidTo Then ReplaceUDOTag(dl, ls_table_data, "AccountItemPriceValidTo", dr_doc_item, "account_item_price_effective_to")
                If lbItemDept Then ReplaceUDOTag(dl, ls_table_data, "ItemDept", dr_doc_item, "item_department")
                If lbItemNom Then ReplaceUDOTag(dl, ls_table_data, "ItemNom", dr_doc_item, "item_nominal")
                If lbItemAcc Then ReplaceUDOTag(dl, ls_table_data, "ItemAcc", dr_doc_item, "item_account")
                If lbItem2ndAcc Then ReplaceUDOTag(dl, ls_table_data, "Item2ndAcc", dr_doc_item, "item_l3_account")

                If lbDiscount Then ReplaceUDOTag(dl, ls_table_data, "Discount", dr_doc_item, "trade_discount", as_pricemask)
                ' ls_sh1commission is never filled in text mode, so the Commission tag is always
                ' replaced with empty text here.
                If lbCommission Then ReplaceUDOTag(dl, ls_table_data, "Commission", dr_doc_item, "DummyQueryEndField", "", , , , , ls_sh1commission)
                If lbPriceDisc Then ReplaceUDOTag(dl, ls_table_data, "PriceDisc", dr_doc_item, "original_item_price", as_pricemask)
                If lbNetDisc Then
                    ' In text mode NetDisc is printed for every row, with no SUMMARYSEQ test, as
                    ' original price times quantity.
                    ldPrice = dr_doc_item("original_item_price")
                    lsStringValue = Format(ldPrice * ldocument_qty)
                    ReplaceUDOTag(dl, ls_table_data, "NetDisc", dr_doc_item, "DummyQueryEndField", as_pricemask, , , , , lsStringValue)
                End If
                If lbBarcode Then ReplaceUDOTag(dl, ls_table_data, "Barcode", dr_doc_item, "BARCODE")

                If lbPerformance Then ReplaceUDOTag(dl, ls_table_data, "Performance", dr_doc_item, "performance")
                If lbEvent Then ReplaceUDOTag(dl, ls_table_data, "Event", dr_doc_item, "EVENT")

                If lbCommodityCode Then ReplaceUDOTag(dl, ls_table_data, "CommodityCode", dr_doc_item, "commodity_code")

                ' The batch field can now have multiple batch entries.
                If lbBatch Then
                    ' Batches are collected the same way as in Excel mode: split records joined
                    ' with ", ", otherwise the row's batch_no.
                    lds_itemsplits = clsTaltavelLookups.GetItemSplitsAsDataset(dl, CStr(dr_doc_item("document_no")), CStr(dr_doc_item("item_id")), CInt(dr_doc_item("replica_item_seq")), False)
                    ll_count = 0
                    lsTotData = ""
                    If lds_itemsplits IsNot Nothing Then
                        ll_count = ll_count + lds_itemsplits.Tables(0).Rows.Count
                    End If
                    ' need to get the batches from the docitem_batch file
                    If ll_count > 0 Then
                        For ll_batch_count As Long = 0 To ll_count - 1
                            lsTotData = lsTotData + lds_itemsplits.Tables(0).Rows(ll_batch_count).Item("batch_no")
                            If ll_batch_count < ll_count - 1 Then lsTotData = lsTotData & ", "
                        Next
                    Else
                        If dr_doc_item.IsNull("batch_no") Then
                            'NOP
                        Else
                            lsTotData = dr_doc_item("batch_no")
                        End If

                    End If
                    ReplaceUDOTag(dl, ls_table_data, "Batch", dr_doc_item, "DummyQueryEndField", , , , , , lsTotData)
                End If
                ' This gets the replica_item_seq from the document each time as a
                ' simplistic 'Item_Seq' merge tag to get round problems associated for a need to keep a variable count.
                ReplaceUDOTag(dl, ls_table_data, "Item_Seq", dr_doc_item, "REPLICA_ITEM_SEQ")
                ReplaceUDOTag(dl, ls_table_data, "TargetItemPO", dr_doc_item, "TARGET_ITEM_PURCH_DOC_NO")
                ReplaceUDOTag(dl, ls_table_data, "TargetItemPOSeq", dr_doc_item, "TARGET_ITEM_PURCH_SEQ")
                ReplaceUDOTag(dl, ls_table_data, "TargetItemPOQty", dr_doc_item, "TARGET_ITEM_PURCH_QTY", as_quantitymask)
                ReplaceUDOTag(dl, ls_table_data, "TargetItemSO", dr_doc_item, "TARGET_ITEM_SALES_DOC_NO")
                ReplaceUDOTag(dl, ls_table_data, "TargetItemSOSeq", dr_doc_item, "TARGET_ITEM_SALES_SEQ")
                ReplaceUDOTag(dl, ls_table_data, "TargetItemSOQty", dr_doc_item, "TARGET_ITEM_SALES_QTY", as_quantitymask)
                ReplaceUDOTag(dl, ls_table_data, "TargetItemDelyDate", dr_doc_item, "TARGET_ITEM_DELY_DATE", as_datemask)
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField1", dr_doc_item, "DELY_ITEM_TF1")
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField2", dr_doc_item, "DELY_ITEM_TF2")
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField3", dr_doc_item, "DELY_ITEM_TF3")
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField4", dr_doc_item, "DELY_ITEM_TF4")
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField5", dr_doc_item, "DELY_ITEM_TF5")
                ReplaceUDOTag(dl, ls_table_data, "DeliveredItemTextField6", dr_doc_item, "DELY_ITEM_TF6")
                ReplaceUDOTag(dl, ls_table_data, "IssueItemQty", dr_doc_item, "ISSUE_ITEM_QTY")
                ' The licence-specific tags follow the Excel branch, with dates built from today's
                ' date rather than from the row.
                If dl.LicenceDetails.CompanyName = clsPeppersConstants.LicenceName Then
                    If lbAttrCertAuth Then ReplaceUDOTag(dl, ls_table_data, "AttrCertAuth", dr_doc_item, "AttrCertAuth")
                    If lbAttrSize Then ReplaceUDOTag(dl, ls_table_data, "AttrSize", dr_doc_item, "AttrSize")
                    If lbManufacturedDate Then
                        lsStringValue = Format(Date.Today, "MMMM yy")
                        ReplaceUDOTag(dl, ls_table_data, "ManufacturedDate", dr_doc_item, "DummyQueryEndField", , , , , , lsStringValue)
                    End If
                    If lbUseByDate Then
                        Dim ldateUseBy As DateTime = ssDatesAndTimes.ssAddNoOfMonths(Date.Today, clsFenbeNixCommonGlobals.gcPXWF.UseByDefaultMonths)
                        lsStringValue = Format(ldateUseBy, "MMMM yy")
                        ReplaceUDOTag(dl, ls_table_data, "UseByDate", dr_doc_item, "DummyQueryEndField", , , , , , lsStringValue)
                    End If
                End If

                ' The filled copy is appended straight after the previous item, so any spacing
                ' between items has to come from the body itself.
                as_data = as_data & ls_table_data
            Next 'Line items
            ' The text after End_Table is appended once, which completes the rebuilt as_data.
            as_data = as_data & lstr_message_end_value
        End If
        ' Both modes end here with success. The Excel workbook or the ByRef as_data now holds the
        ' merged items.
        Return 1

    End Function
End Class
