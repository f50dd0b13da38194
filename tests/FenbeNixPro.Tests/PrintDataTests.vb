Imports FenbeNix.Common

' The print engines' data: a document's and a quotation's lines as the print dialog and the viewer read them.
Public Class PrintDataTests

    <Fact>
    Public Sub DocumentPrintDataHasTheDocumentsLines()
        Dim stp As New clsPrintShared.stPrint With {.document_no = "SINV1001", .Document_Type = "SI", .PrintOrder = "L", .strItemTFforSummariseItem = "0"}
        Dim ds As DataSet = clsUDO.GetDocumentUDODataSet(Logon(), stp, False, False, True, clsFenbeNixCommonGlobals.gcPXWF, clsFenbeNixCommonGlobals.gcPXSS)
        ' The item IDs are sorted before comparing, so the order of the Print rows does not
        ' matter, but there must be exactly these two.
        Assert.Equal({"GADGET", "WIDGET"}, ds.Tables("Print").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ITEM_ID"))).OrderBy(Function(s) s).ToArray)
    End Sub

    <Fact>
    Public Sub QuotationPrintDataHasTheQuotationsLines()
        Dim stp As New clsPrintShared.stPrint With {.blnIsQuotation = True, .strQuotationNo = "QUOT1001", .intQuotationRevNo = 1, .strModule = "SA", .PrintOrder = "L"}
        Dim dt As DataTable = clsUDO.GetQuotationPrintDataset(Logon(), stp).Tables("Print")
        ' The row count and two first-row figures are packed into one array so that a single
        ' assert checks all three.
        Assert.Equal({2, 1100, 2.25}, {dt.Rows.Count, CInt(dt.Rows(0)("CALC_HOME_NET_VALUE")), CDbl(dt.Rows(0)("TOTAL_MASS"))})
        ' The same quotation, loaded through clsNewUDO and clsUDOOptions, must give the same three
        ' figures as the clsUDO path above.
        Dim cOptions As New clsUDOOptions With {.DatabaseLogon = Logon(), .DocumentNo = "QUOT1001", .RevisionNo = 1, .ProgramModule = "SA", .PrintOrder = "L"}
        dt = New clsNewUDO(cOptions).GetQuotationPrintDataTable()
        Assert.Equal({2, 1100, 2.25}, {dt.Rows.Count, CInt(dt.Rows(0)("CALC_HOME_NET_VALUE")), CDbl(dt.Rows(0)("TOTAL_MASS"))})
    End Sub

    ' A print format with no replacement characters still gives its own extension, newline and tags.
    <Fact>
    Public Sub FormatWithoutReplacementsKeepsItsSettings()
        ' The insert runs only when format 9 is absent, so the test can be run again against the
        ' same database. The last three values are the newline code, tag prefix and tag suffix
        ' checked below.
        Scalar("INSERT INTO DSDBA.PRINT_TYPE_FORMATS SELECT @P0, @P1, @P2, 'N', @P3, @P4, @P5 WHERE NOT EXISTS (SELECT 1 FROM DSDBA.PRINT_TYPE_FORMATS WHERE FORMAT_ID = @P0)",
               9, "Comma separated", "CSV", "|", "[", "]")
        Dim cFormat As New clsUDOFormat(Logon())
        cFormat.Retrieve(9, False)
        ' With no replacement characters, ReplaceControls returns its input unchanged, so "a,b"
        ' comes back as "a,b" even for a comma-separated format.
        Assert.Equal({"|", "[", "]", "a,b"}, {cFormat.GetNewLineCode, cFormat.GetTagPrefix, cFormat.GetTagSuffix, cFormat.ReplaceControls("a,b")})
        Assert.Equal("CSV", cFormat.GetExtension(9, False))
    End Sub

End Class
