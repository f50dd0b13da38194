Imports System.Globalization
Imports FenbeNix.Common

' The public calls that other programs make on FenbeNix Pro without a screen, with the logon as the start builds it.
Public Class LibraryCallTests

    <Fact>
    Public Sub WaspLabelIsSavedAndPrintedOnTheNamedPrinter()
        ' The print folder variable points label printing at a new temporary folder; Finally
        ' clears it, so later tests do not inherit it.
        Dim strPrints As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Label prints " & Guid.NewGuid.ToString("N"))).FullName
        Environment.SetEnvironmentVariable("FENBENIX_PRINT_FOLDER", strPrints)
        Try
            ' Address 2 is loaded first, and the label is printed from it on the named printer.
            Dim cAddress As New clsAddress With {.DatabaseLogon = Logon(), .AddressId = 2}
            cAddress.PopulateFromTaltavelAddress(False)
            Assert.True(New clsPrinting With {.DatabaseLogon = Logon(), .Address = cAddress, .Printer = "Wasp WPL305"}.PrintWaspLabel())
            Dim cWord As New clsWordApp
            cWord.StartSession()
            ' The label document left in the temp folder is opened and saved as text so its lines
            ' can be compared; the first line read is empty.
            cWord.OpenDocument(Path.Combine(Path.GetTempPath(), "Wasp Label.docx"))
            Assert.Equal(True, cWord.SaveAs(Path.Combine(strPrints, "label.txt")))
            cWord.Quit()
            Assert.Equal({"", "Acme Depot", "9 Canal Road", "Leeds", "West Yorkshire", "LS12 6GH", "United Kingdom"}, File.ReadAllLines(Path.Combine(strPrints, "label.txt")))
            ' The printer's own subfolder holds the printed PDF, where the postcode appears as a
            ' parenthesised PDF string.
            Assert.Contains("(LS12 6GH)", File.ReadAllText(Path.Combine(strPrints, "Wasp WPL305", "Wasp Label.pdf")))
        Finally
            Environment.SetEnvironmentVariable("FENBENIX_PRINT_FOLDER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub WordDocumentIsSaved()
        ' A GUID in the name keeps the file apart from those of earlier runs.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "Word " & Guid.NewGuid.ToString("N") & ".docx")
        Dim cWord As New clsWordApp
        Assert.True(cWord.StartSession())
        cWord.AddDocument()
        cWord.MakeVisible(True)
        Assert.Equal(True, cWord.SaveAs(strFile))
        cWord.Quit()
        Assert.True(File.Exists(strFile))
    End Sub

    <Fact>
    Public Sub CombosAreFilled()
        Dim dl = Logon()
        ' The combos are placed on a shown form, which gives them the binding context that their
        ' bound rows and SelectedValue need before they are read.
        Using frm As New Form
            Dim cboMessage As New ComboBox, cboYear As New ComboBox, cboMonth As New ComboBox, cboMonthOnly As New ComboBox
            frm.Controls.AddRange({cboMessage, cboYear, cboMonth, cboMonthOnly})
            frm.Show()
            clsAllAppsPopulate.PopulateMessageMastersCombo(dl.ConnectString, cboMessage, dl.LogonProgram, "E", False, False, True, False, True)
            ' The items are bound DataRowViews, so the descriptions are read from their rows. The
            ' first entry is the prompt row, and message 3 is the one left selected.
            Assert.Equal({"<Select Message>", "Quotation covering e-mail"}, cboMessage.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("DESCRIPTION"))).ToArray)
            Assert.Equal(3, CInt(cboMessage.SelectedValue))
            ' Month names must not rest on a culture that reads dates day first.
            Dim ciCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' The culture is changed only for the fills and is restored in Finally, even when a
            ' fill throws.
            Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            Try
                clsAllAppsPopulate.PopulateYearAndPeriod(cboYear, cboMonth)
                clsAllAppsPopulate.PopulateMonths(cboMonthOnly)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = ciCulture
            End Try
            ' AbbreviatedMonthNames has a thirteenth, empty entry, hence Take(12).
            Dim strMonths As String() = CultureInfo.InvariantCulture.DateTimeFormat.AbbreviatedMonthNames.Take(12).ToArray
            ' Subtracting today's day number gives the last day of the previous month; for
            ' example, the 15th of March gives the last day of February. The default month and
            ' year are then checked against that month.
            Dim dtLastMonth As Date = Today.AddDays(-Today.Day)
            Assert.Equal(strMonths, cboMonth.Items.Cast(Of String).ToArray)
            Assert.Equal(strMonths, cboMonthOnly.Items.Cast(Of String).ToArray)
            Assert.Equal(strMonths(dtLastMonth.Month - 1), cboMonthOnly.Text)
            Assert.Equal(7, cboYear.Items.Count)
            Assert.Equal(CStr(dtLastMonth.Year), cboYear.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MessageIsLogged()
        Dim dl = Logon()
        Dim strSubject As String = "Log test " & Guid.NewGuid.ToString
        ' The GUID subject lets the count find exactly this log row.
        Assert.True(clsAllAppsMessaging.LogMessage(dl.ConnectString, dl.LogonProgram, 1, "S", strSubject, "Body", dl.UserName, Now, "OK", "customer@fenbenix.test"))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM PCSDBA.D_MESSAGING_LOG WHERE MESSAGE_SUBJECT = @P0", strSubject)))
        Assert.Equal("6.3", clsAllAppsMessaging.GetReferencedRedemptionVersion())
    End Sub

    <Fact>
    Public Sub OutlookAppointmentsAreReadBack()
        ' The Outlook folder variable points the session at a new folder, cleared in Finally;
        ' appointments are written as text files in its Calendar subfolder.
        Dim strOutlook As String = Path.Combine(Path.GetTempPath(), "Outlook " & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("FENBENIX_OUTLOOK_FOLDER", strOutlook)
        Try
            Dim cSession As New ssOLSession
            Assert.True(cSession.ssOLStartSession())
            Dim strCalendar As String = Directory.CreateDirectory(Path.Combine(strOutlook, "Calendar")).FullName
            ' Each file is header lines, then a blank line, then the body; the second appointment
            ' starts after the requested range and must not be returned.
            File.WriteAllText(Path.Combine(strCalendar, "1.txt"), "Subject: Visit Acme" & vbLf & "Start: 2025-03-04 10:00" & vbLf & "End: 2025-03-04 11:30" & vbLf & vbLf & "Bring samples")
            File.WriteAllText(Path.Combine(strCalendar, "2.txt"), "Subject: Next week" & vbLf & "Start: 2025-03-10 10:00" & vbLf & "End: 2025-03-10 11:00" & vbLf & vbLf)
            ' Only the first appointment falls within the range, so Single expects one row holding
            ' its start, end, subject and body.
            Dim dt As DataTable = cSession.ssOLGetAppointments(#3/3/2025#, #3/7/2025#, False, "")
            Assert.Equal({#3/4/2025 10:00:00 AM#, #3/4/2025 11:30:00 AM#, "Visit Acme", "Bring samples"}, dt.Rows.Cast(Of DataRow).Single().ItemArray)
            ' The purge, drafts, inbox and end-session calls must each report success.
            Assert.True(cSession.ssOLPurgeMessages())
            Assert.True(cSession.ssOLDisplayDrafts())
            Assert.True(cSession.ssOLDisplayInbox())
            Assert.True(cSession.ssOLEndSession())
        Finally
            Environment.SetEnvironmentVariable("FENBENIX_OUTLOOK_FOLDER", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub WhereaboutsAreRenderedToAFile()
        Dim dl = Logon()
        ' The query is checked on its own before the same arguments feed the report, so a
        ' rendering fault can be told apart from missing data.
        Assert.Equal("Installation", clsUDOQueries.GetWhereaboutsDatatable(dl, "03/03/2025", "", "JSMITH", "", "").Rows.Cast(Of DataRow).Single()("MonDesc"))
        Dim rvViewer As New Microsoft.Reporting.WinForms.ReportViewer
        ' The report definition is loaded from the templates path before its dataset is attached.
        rvViewer.LocalReport.ReportPath = modMain.TemplatePath("reports/rptWhereabouts.rdlc")
        Dim cViewer As New clsProViewerControl(dl)
        cViewer.AddWhereaboutsDataSetToReportViewer(rvViewer, "03/03/2025", "", "JSMITH", "", "")
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "Whereabouts " & Guid.NewGuid.ToString("N") & ".pdf")
        cViewer.RenderReportAsFile(rvViewer, "A3", strFile, "PDF")
        ' The default encoding is enough here, since the text checked is plain ASCII.
        Dim strPdf As String = File.ReadAllText(strFile)
        Assert.StartsWith("%PDF", strPdf)
        Assert.Contains("Installation", strPdf)
    End Sub

    <Fact>
    Public Sub PrintDataSetsHaveTheirRows()
        Dim dl = Logon()
        Dim dtAgeing As DataTable = clsUDO.GetStatementPrintAgeingDataTable(dl, #2/28/2025#, "SL", "ACME01", "ACT", "GBP", "GBP", "P")
        ' The ageing rows are made into category-and-whole-balance strings and sorted, so the
        ' order of the query's rows does not matter.
        Assert.Equal({"B 80", "C 1200"}, dtAgeing.Rows.Cast(Of DataRow).Select(Function(r) r("DEBT_CATEGORY") & " " & CInt(r("HOME_BALANCE"))).OrderBy(Function(s) s).ToArray)
        ' A requirement print of requirement 1 in module SA must give a single print row for one
        ' account.
        Dim stp As New clsPrintShared.stPrint With {.blnIsRequirement = True, .intRequirementID = 1, .strModule = "SA"}
        Assert.Equal("BETA02", clsUDO.GetRequirementPrintDataSet(dl, stp).Tables("Print").Rows.Cast(Of DataRow).Single()("ACCOUNT"))
        Assert.Equal({"GADGET", "WIDGET"}, clsUDO.GetWorksOrderUpdateDataset(dl, "WORD1001").Tables("Print").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("UpdateItemID"))).ToArray)
        Assert.Equal(20, CInt(clsUDO.GetWorksOrderMadeFromDataset(dl, "WORD1001").Tables("Print").Rows.Cast(Of DataRow).Single()("MadeFromQty")))
        Assert.Equal(8, CInt(clsUDO.GetFinishingItemsDataset(dl, "WORD1001").Tables("Print").Rows.Cast(Of DataRow).Single()("IssueQty")))
        Dim dsPrint As New dsDocumentUDOWithTerms
        Dim taPrint As New dsDocumentUDOWithTermsTableAdapters.PrintTableAdapter
        ' The typed adapter is given the logon's connection before Fill, which returns the number
        ' of rows loaded: two for the invoice.
        taPrint.AssignConnection(New SqlClient.SqlConnection(dl.ConnectString))
        Assert.Equal(2, taPrint.Fill(dsPrint.Print, "SINV1001"))
    End Sub

End Class
