Imports FenbeNix.Common

' The print engines' data: a document's and a quotation's lines as the print dialog and the viewer read them.
Public Class PrintDataTests

    <Fact>
    Public Sub DocumentPrintDataHasTheDocumentsLines()
        Dim stp As New clsPrintShared.stPrint With {.document_no = "SINV1001", .Document_Type = "SI", .PrintOrder = "L", .strItemTFforSummariseItem = "0"}
        Dim ds As DataSet = clsUDO.GetDocumentUDODataSet(Logon(), stp, False, False, True, clsFenbeNixCommonGlobals.gcPXWF, clsFenbeNixCommonGlobals.gcPXSS)
        Assert.Equal({"GADGET", "WIDGET"}, ds.Tables("Print").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ITEM_ID"))).OrderBy(Function(s) s).ToArray)
    End Sub

    <Fact>
    Public Sub QuotationPrintDataHasTheQuotationsLines()
        Dim stp As New clsPrintShared.stPrint With {.blnIsQuotation = True, .strQuotationNo = "QUOT1001", .intQuotationRevNo = 1, .strModule = "SA", .PrintOrder = "L"}
        Assert.Equal(2, clsUDO.GetQuotationPrintDataset(Logon(), stp).Tables("Print").Rows.Count)
        Dim cOptions As New clsUDOOptions With {.DatabaseLogon = Logon(), .DocumentNo = "QUOT1001", .RevisionNo = 1, .ProgramModule = "SA", .PrintOrder = "L"}
        Assert.Equal(2, New clsNewUDO(cOptions).GetQuotationPrintDataTable().Rows.Count)
    End Sub

End Class
