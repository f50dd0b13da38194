Imports Microsoft.Reporting.WinForms

' The report viewer as the start and clsShowProViewers open it: the data its load binds for each
' mode, the PDF of the action button and the close when a mode loads nothing.
Public Class ReportViewerTests

    Public Sub New()
        AnswerDialogs()
    End Sub

    <Theory>
    <InlineData("viewer SINV1001", "dsDocumentUDOWithTerms_Print=2")>
    <InlineData("quote QUOT1001 1", "dsQuotationUDO_Print=2 dsQuotationUDO_Clauses=2")>
    <InlineData("statement SL BETA02", "dsStatements_Details=1 dsStatements_Ageing=1")>
    <InlineData("statement SL BETA02 2025-03-31", "dsStatementsAsAt_Details=1 dsStatementsAsAt_Ageing=1")>
    <InlineData("remittance PL SUPP01 PL001", "dsRemittances_DreamDetails=2 dsRemittances_Ageing=1")>
    Public Sub StartShowsTheRowsOfEachMode(strArgs As String, strBound As String)
        ' The arguments are split on spaces into the same array a command line would give, and the
        ' screen opens the viewer itself, so no form is passed.
        Assert.True(modMain.CreateScreen(Logon(), strArgs.Split(" "c), Nothing))
        Assert.Equal(strBound, Bound(Viewer()))
    End Sub

    ' The euro account's invoice, aged at the as-at date.
    <Fact>
    Public Sub StatementOfAForeignAccountAsAtADate()
        ' The day-first date argument must arrive as the statement date of the ageing table.
        Assert.True(modMain.CreateScreen(Logon(), {"statement", "SL", "EURO03", "28/02/2025"}, Nothing))
        Dim frm As Form = Viewer()
        ' The ageing data is read before Bound, because Bound closes the viewer.
        Dim dtAgeing As DataTable = frm.Controls.OfType(Of ReportViewer).Single.LocalReport.DataSources.Single(Function(ds) ds.Name.EndsWith("Ageing")).Value
        Assert.Equal(#2/28/2025#, dtAgeing.Rows(0)("STATEMENT_DATE"))
        Assert.Equal("dsStatementsAsAt_Details=1 dsStatementsAsAt_Ageing=1", Bound(frm))
    End Sub

    <Fact>
    Public Sub SimplePreviewShowsThePurchaseOrder()
        Dim dl = Logon()
        Call New clsShowProViewers(dl, "Software\FenbeNix\Tests", dl.UserEmail, dl.ErrorLogFile, "RV").ShowSimpleReportViewer("SimpleUDO",
            modMain.TemplatePath("reports/rptDocumentUDO.rdlc"), "5001", "PO", "N", "", Nothing)
        Assert.Equal("dsDocumentUDOWithTerms_Print=1", Bound(Viewer()))
    End Sub

    <Fact>
    Public Sub ActionButtonSavesTheStatementAsPdf()
        ' Deleting any earlier file means the read below can only succeed if this run's action
        ' wrote the PDF.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "Statements " & Format(Today, "yyyy-MM-dd") & " BETA02.pdf")
        File.Delete(strFile)
        modMain.CreateScreen(Logon(), {"statement", "SL", "BETA02"}, Nothing)
        Dim frm As Form = Viewer()
        CallPrivate(frm, "frmReportViewer_TakeActionNow")
        ' Bound is called here only to close the viewer so that later tests find a single one. Its
        ' result is ignored.
        Bound(frm)
        Dim strPdf As String = File.ReadAllText(strFile, Text.Encoding.GetEncoding(28591))
        Assert.StartsWith("%PDF", strPdf)
        Assert.Contains("Invoice SINV1003", strPdf)
    End Sub

    <Fact>
    Public Sub ModeWithNoDataClosesTheViewer()
        Dim dl = Logon()
        Dim cOptions As New clsUDOOptions(dl, "PREVIEW", "SI", "SINV1001", "SA") With {.Template = modMain.TemplatePath("reports/rptDocumentUDO.rdlc")}
        Call New clsShowProViewers(dl, "Software\FenbeNix\Tests", dl.UserEmail, dl.ErrorLogFile, "RV").ShowSimpleReportViewer(cOptions)
        ' DoEvents lets the pending close run before the check.
        Application.DoEvents()
        Assert.DoesNotContain(Application.OpenForms.OfType(Of frmReportViewer), Function(f) Not f.IsDisposed)
    End Sub

    Private Function Viewer() As Form
        ' DoEvents lets a pending load finish. Single then throws if no viewer is open or more
        ' than one is, so every test must close the viewer it opens, as Bound does.
        Application.DoEvents()
        ' Mono keeps a form closed during its load in OpenForms, disposed.
        Return Application.OpenForms.OfType(Of frmReportViewer).Single(Function(f) Not f.IsDisposed)
    End Function

    ' The viewer's data sources as "name=rows", after which the viewer is closed.
    Private Function Bound(frm As Form) As String
        Dim rv As ReportViewer = frm.Controls.OfType(Of ReportViewer).Single
        frm.Close()
        ' The data sources are read from the viewer control held above, after its form has closed.
        Return String.Join(" ", rv.LocalReport.DataSources.Select(Function(ds) ds.Name & "=" & CType(ds.Value, DataTable).Rows.Count))
    End Function

End Class
