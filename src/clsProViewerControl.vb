' Builds template paths, adapts the whereabouts template, fills ReportViewer local reports with
' data, renders them to files and then previews or prints the result. A caller picks a template
' path with GetQuoteTemplate or GetWABTemplate, and may pass the whereabouts path through
' ChangeWABTemplate. It then attaches data with one of the Add...ToReportViewer methods and
' renders with RenderReportAsPDF or RenderReportAsFile; PrintDocument chains these steps in one
' call. Every data method first clears the viewer's data sources, so the latest call replaces
' earlier data, and each data source name must match a dataset name inside the rdlc. The
' clsDatabaseLogon given to the constructor is the shared state, supplying the connection string,
' company code, test mode flag and message box titles. Most methods catch errors and show them in
' message boxes instead of throwing, but AddRemittanceDataSetToReportViewer has no handler, so its
' errors reach the caller.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports FenbeNix.Common
Imports FenbeNix.Net

Public Class clsProViewerControl

    ''' <summary>
    ''' Logon details used by every method: connection string, company code, licence details, test
    ''' mode flag, and the application name and version shown in message titles.
    ''' </summary>
    Dim mdl As clsDatabaseLogon
    Public Sub New(ByVal dl As clsDatabaseLogon)
        mdl = dl
    End Sub
    ''' <summary>
    ''' Returns the quotation template path for the given SQL Server name, or an empty string when
    ''' no case matches.
    ''' </summary>
    Public Function GetQuoteTemplate(ByVal strServer As String) As String

        Dim strReportTemplate As String = ""
        Dim filePath As String = ""

        ' Set the report path based SQL Server name - only really going to store which the template is stored in the rdlc file
        Select Case strServer
            ' The listed workstation names resolve to a folder under the path returned by
            ' ssTesting.ssFolderDropbox.
            Case "workstation-a.example", "workstation-b.example", "workstation-c.example"
                filePath = ssTesting.ssFolderDropbox() & "Apps\2022\FenbeNix Apps\FenbeNix Pro\Reports\Templates\JALTEVIA\rptJALTEVIAQuotationSimple.rdlc"
            ' Matching either the server name or its IP gives the same UNC path, always built from
            ' ServerIP, in the form \\<ServerIP>\<UDOFolder>\rptJALTEVIAQuotationSimple.rdlc.
            Case clsJALTEVIAConstants.ServerName, clsJALTEVIAConstants.ServerIP
                filePath = "\\" & clsJALTEVIAConstants.ServerIP & "\" & clsJALTEVIAConstants.UDOFolder & "\rptJALTEVIAQuotationSimple.rdlc"
        End Select

        If filePath <> "" Then strReportTemplate = filePath

        Return strReportTemplate

    End Function
    ''' <summary>
    ''' Same lookup as GetQuoteTemplate but for the whereabouts template; a server name matching no
    ''' case gives an empty string.
    ''' </summary>
    Public Function GetWABTemplate(ByVal strServer As String) As String

        Dim strReportTemplate As String = ""
        Dim filePath As String = ""

        ' Set the report path based SQL Server name - only really going to store which the template is stored in the rdlc file
        Select Case strServer
            Case "workstation-a.example", "workstation-b.example", "workstation-c.example"
                filePath = ssTesting.ssFolderDropbox() & "Apps\2022\FenbeNix Apps\Janice 2\Reports\Templates\rptWhereabouts.rdlc"
            Case clsJALTEVIAConstants.ServerName, clsJALTEVIAConstants.ServerIP
                filePath = "\\" & clsJALTEVIAConstants.ServerIP & "\" & clsJALTEVIAConstants.UDOFolder & "\rptWhereabouts.rdlc"
        End Select

        If filePath <> "" Then strReportTemplate = filePath

        Return strReportTemplate

    End Function
    ''' <summary>
    ''' Produces a per-user copy of the whereabouts template with its colours swapped and, if asked,
    ''' a page break between groups, and returns that copy's path. Two files in the user temp folder
    ''' are used: rptTemp.rdlc takes the XML edit, and a file with the template's own name receives
    ''' the line-by-line rewrite. Any exception is swallowed and the original template path comes
    ''' back unchanged, so the caller can still render something.
    ''' </summary>
    Public Function ChangeWABTemplate(ByVal strTemplate As String, ByVal blnPageBreaks As Boolean,
                                      ByVal strColourBlue As String, ByVal strColourYellow As String) As String

        ' Default result; it is replaced only at the end, once the rewritten file exists.
        ChangeWABTemplate = strTemplate

        Dim strTemplateName As String = ssFileServices.ssFileNameFromPathString(strTemplate, False)
        Dim strOutputTemplate As String = ssOpSysServices.ssFolderUserTemp() & strTemplateName
        Dim strTempTemplate As String = ssOpSysServices.ssFolderUserTemp() & "rptTemp.rdlc"

        Try

            ' Copies left by an earlier run are removed so both copies below start from the
            ' current template.
            If ssFileServices.ssFileExists(strOutputTemplate) Then ssFileServices.ssDeleteFile(strOutputTemplate)
            If ssFileServices.ssFileExists(strTempTemplate) Then ssFileServices.ssDeleteFile(strTempTemplate)

            ssFileServices.ssCopyFile(strTemplate, strOutputTemplate, False, False, True)
            ssFileServices.ssCopyFile(strTemplate, strTempTemplate, False, False, True)

            ' The page break is added through the XML DOM on the temp copy; the colour swap
            ' further down is plain text and runs whether or not this block does.
            If blnPageBreaks Then

                If ssFileServices.ssFileExists(strTempTemplate) Then

                    Dim xmlSource As New XmlDocument
                    xmlSource.Load(strTempTemplate)

                    ' RDLC elements live in the 2008/01 report definition namespace, so XPath
                    ' needs a prefix bound to it; unprefixed names would match no element.
                    Dim namespaces As New XmlNamespaceManager(xmlSource.NameTable)
                    Dim nsURI As String = "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition"
                    namespaces.AddNamespace("rdlc", nsURI)

                    Dim nodeReport As XmlNode = xmlSource.SelectSingleNode("//rdlc:Report", namespaces)

                    ' Insert page break mark up
                    Dim nodeBody As XmlNode = nodeReport.SelectSingleNode("//rdlc:Body", namespaces)
                    ' Each expression starts with //, so every lookup searches from the document
                    ' root rather than below the previous node, and nodeGroup ends up as the first
                    ' Group element anywhere in the report. A missing element yields Nothing, the
                    ' next call then throws, and the outer Catch absorbs it.
                    Dim nodeReportItems As XmlNode = nodeBody.SelectSingleNode("//rdlc:ReportItems", namespaces)
                    Dim nodeTablix As XmlNode = nodeReportItems.SelectSingleNode("//rdlc:Tablix", namespaces)
                    Dim nodeTablixRowHierarchy As XmlNode = nodeTablix.SelectSingleNode("//rdlc:TablixRowHierarchy", namespaces)
                    Dim nodeTablixMembers As XmlNode = nodeTablixRowHierarchy.SelectSingleNode("//rdlc:TablixMembers", namespaces)
                    Dim nodeTablixMember As XmlNode = nodeTablixMembers.SelectSingleNode("//rdlc:TablixMember", namespaces)
                    Dim nodeGroup As XmlNode = nodeTablixMember.SelectSingleNode("//rdlc:Group", namespaces)

                    '<PageBreak xmlns:rd="http://schemas.microsoft.com/SQLServer/reporting/reportdesigner">
                    '<BreakLocation>Between</BreakLocation>
                    '</PageBreak>

                    Dim elePageBreak As XmlElement = xmlSource.CreateElement("PageBreak")
                    ' CreateElement without a namespace URI puts PageBreak in no namespace, so
                    ' Save writes its opening tag with an xmlns declaration; the text pass below
                    ' rewrites that tag.
                    nodeGroup.AppendChild(elePageBreak)

                    ' A BreakLocation of Between breaks the page between group instances, so each
                    ' group starts on a new page.
                    Dim eleBreakLocation As XmlElement = xmlSource.CreateElement("BreakLocation")
                    eleBreakLocation.InnerText = "Between"
                    elePageBreak.AppendChild(eleBreakLocation)

                    ' Saved back to rptTemp.rdlc, which the text pass reads next.
                    xmlSource.Save(strTempTemplate)
                    xmlSource = Nothing
                    GC.Collect()

                End If

            End If

            Dim strInput As String = ""

            ' Reads the temp copy, edited or not, and writes the final template, overwriting the
            ' plain copy made earlier.
            Dim sr As New StreamReader(strTempTemplate)
            Using sw As New StreamWriter(strOutputTemplate)

                ' strInput starts as an empty string so the loop body runs at least once; ReadLine
                ' returns Nothing at end of file, which ends the loop.
                Do Until strInput Is Nothing

                    strInput = sr.ReadLine
                    If strInput IsNot Nothing Then

                        Dim strOutput = strInput

                        ' Gold is replaced only on lines that also contain DodgerBlue. For
                        ' example, with strColourBlue "Navy" and strColourYellow "Orange", a line
                        ' "<Color>DodgerBlue</Color>" becomes "<Color>Navy</Color>", while a line
                        ' containing only Gold is written unchanged.
                        If strOutput.Contains("DodgerBlue") Then
                            strOutput = strOutput.Replace("DodgerBlue", strColourBlue)
                            strOutput = strOutput.Replace("Gold", strColourYellow)
                        End If
                        ' Replaces the whole line, dropping the xmlns declaration written by Save
                        ' so PageBreak and its child fall under the report's default namespace;
                        ' this relies on the opening tag sitting on its own line, and any other
                        ' line containing that text is replaced too.
                        If strOutput.Contains("PageBreak xmlns") _
                        Then strOutput = "<PageBreak>"

                        sw.WriteLine(strOutput)

                    End If

                Loop

                sr.Close()
                sw.Close()

                sr = Nothing
                GC.Collect()

            End Using

            ' The output path is returned only if the file exists; otherwise the original path
            ' from the first assignment stands.
            If ssFileServices.ssFileExists(strOutputTemplate) Then ChangeWABTemplate = strOutputTemplate

        Catch ex As Exception

            ' Do nothing

        End Try

    End Function
    ''' <summary>
    ''' Renders strTemplate to a PDF at strOutputFile, then opens it for preview or sends it to the
    ''' PC's print handler. Returns True when the preview or print block completes; a failed render
    ''' or data attach is shown in a message box but does not by itself make the result False.
    ''' </summary>
    Public Function PrintDocument(ByVal strDoctype As String,
                                  ByVal strTemplate As String, ByVal strDocumentNo As String,
                                  ByVal strOutputFile As String,
                                  ByVal blnPreviewPDFS As Boolean,
                                  Optional ByVal rvViewer As Microsoft.Reporting.WinForms.ReportViewer = Nothing) As Boolean

        Dim blnSuccess As Boolean = False

        Try

            ' If returns rvViewer when it is not Nothing; otherwise a new viewer that is never
            ' shown is used just for rendering.
            Dim rvReportViewer As Microsoft.Reporting.WinForms.ReportViewer = If(rvViewer, New Microsoft.Reporting.WinForms.ReportViewer)
            rvReportViewer.LocalReport.ReportPath = strTemplate

            ' Select the dataset BASED on doctype
            Select Case strDoctype
                ' Only sales and purchase orders get data attached. Any other doctype renders the
                ' data of the viewer passed in, or none.
                Case "SO", "PO"

                    ' Attach UDO data to report
                    AddSimpleUDODataSetToReportViewer(rvReportViewer, strDocumentNo, strDoctype)

                Case Else

            End Select

            ' Apply the template and render the report
            RenderReportAsPDF(rvReportViewer, strOutputFile)

            ' Destroy the object reference
            rvReportViewer = Nothing

        Catch ex As Exception

            Dim strError As String = ex.Message
            MessageBox.Show("An Error occurred generating the Invoice PDF file:" & vbCrLf & strError, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Error)
            strError = Format(Date.Today, "dd/MM/yy") & " (version " & mdl.AppAndVersion(eApplicationDetails.Version) & ") " & "Error in modReportViewer|PrintInvoice: " & strError

        End Try

        ' Runs whether or not the render block above succeeded; opening a file that cannot be
        ' opened is reported by the inner handlers.
        Try

            ' By default the report automatically appears in a standalone viewer window. Make a note that the currently selected option is True = Preview, False = Send stright to printer
            If blnPreviewPDFS Then

                ' Process.Start with a file name opens it in whatever application is associated
                ' with that file type on this PC.
                Try

                    ' Shell the PDF file (standalone)
                    Process.Start(strOutputFile)

                Catch ex As Exception

                    MessageBox.Show("Your PC cannot open " & strOutputFile, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

            Else

                ' Create process object
                Dim pPrintOutput As New Process

                ' Can the user see it??
                pPrintOutput.StartInfo.CreateNoWindow = False

                ' Invocation verb is print
                pPrintOutput.StartInfo.Verb = "print"

                ' Fire up with the input file or error out
                pPrintOutput.StartInfo.FileName = strOutputFile

                ' Invisible
                pPrintOutput.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

                ' The print verb needs shell execution, which is the Process default on .NET
                ' Framework; Start throws when no application registers that verb for the file
                ' type.
                Try

                    pPrintOutput.Start()

                Catch ex As Exception

                    MessageBox.Show("Your PC cannot open " & strOutputFile, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                ' WaitForExit takes milliseconds, so 10000 gives the print handler ten seconds
                ' before its window is asked to close. If Start failed there is no process to wait
                ' on, these calls throw, and the empty Catch ignores that.
                Try

                    ' Wait up to 10 seconds for user response
                    pPrintOutput.WaitForExit(10000)

                    ' Tidy up process
                    pPrintOutput.CloseMainWindow()
                    pPrintOutput.Close()

                    ' Release object
                    pPrintOutput = Nothing

                Catch ex As Exception

                End Try

            End If

            ' Report that job well done!
            blnSuccess = True

        Catch ex As Exception

            Dim strError As String = ex.Message
            MessageBox.Show("An Error occurred viewing/printing the document:" & vbCrLf & strError, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Error)
            strError = Format(Date.Today, "dd/MM/yy") & " (version " & mdl.AppAndVersion(eApplicationDetails.Version) & ") " & "Error in modReportViewer|PrintDocument: " & strError

        End Try

        PrintDocument = blnSuccess

    End Function
    ''' <summary>
    ''' Attaches the print rows for one document, chosen by number and type, as the single data
    ''' source dsDocumentUDOWithTerms_Print. On failure the viewer keeps no data sources and False
    ''' is returned; on success the report is refreshed and True is returned.
    ''' </summary>
    Public Function AddSimpleUDODataSetToReportViewer(ByVal rvViewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal strDocumentNo As String, ByVal strDocumentType As String) As Boolean

        Dim blnSuccess As Boolean = False
        Dim rdsData As Microsoft.Reporting.WinForms.ReportDataSource

        ' Clear any leftover data or datsources before filling with new data
        rvViewer.LocalReport.DataSources.Clear()

        ' Create a connection to the database
        Dim sqlConnGP As New SqlConnection
        sqlConnGP.ConnectionString = mdl.ConnectString

        ' Create a dataset for the document header and lines
        Try

            ' doc claus print dataset
            Dim dtDocClaus As System.Data.DataTable

            ' Get Doc Clauses
            dtDocClaus = clsUDOQueries.GetSimpleDocumentPrintDataTable(mdl, strDocumentNo, strDocumentType)

            ' The data source name must equal the dataset name declared in the rdlc, otherwise the
            ' report cannot bind to the rows when it renders.
            rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsDocumentUDOWithTerms_Print", dtDocClaus)
            rdsData.Value = dtDocClaus
            rvViewer.LocalReport.DataSources.Add(rdsData)

        Catch ex As Exception

            MessageBox.Show("Error attaching UDO data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddSimpleUDODataSetToReportViewer = False
            Exit Function

        End Try

        blnSuccess = True

        ' Close the connection
        sqlConnGP.Close()

        ' Refresh the report
        rvViewer.LocalReport.Refresh()
        ' Both refreshes run only after the data source has been added, so the report is processed
        ' with the new rows.
        rvViewer.RefreshReport()

        ' Destroy object references
        sqlConnGP = Nothing

        Return blnSuccess

    End Function

    ''' <summary>
    ''' Attaches two data sources for a quotation: the print rows built by clsNewUDO from cOptions,
    ''' and the clause rows for cOptions.DocumentNo and RevisionNo after
    ''' clsCommonUDO.ReplaceClauseTags has processed them. Each stage has its own handler, so a
    ''' clause failure leaves the print source attached, returns False and skips the refresh.
    ''' </summary>
    Public Function AddQuotationUDODataSetsToReportViewer(ByVal rvViewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal cOptions As clsUDOOptions) As Boolean

        Dim dbl As clsDatabaseLogon = cOptions.DatabaseLogon
        Dim rdsData As Microsoft.Reporting.WinForms.ReportDataSource

        ' Clear any leftover data or datsources before filling with new data
        rvViewer.LocalReport.DataSources.Clear()

        ' Create a connection to the database
        Dim sqlConnGP As New SqlConnection
        sqlConnGP.ConnectionString = mdl.ConnectString

        ' Create a dataset for the document header and lines
        Try

            Dim udo As New clsNewUDO(cOptions)

            Dim dtQuotationPrint As System.Data.DataTable

            ' Get the data for the print report
            dtQuotationPrint = udo.GetQuotationPrintDataTable()

            rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsQuotationUDO_Print", dtQuotationPrint)
            rdsData.Value = dtQuotationPrint
            rvViewer.LocalReport.DataSources.Add(rdsData)

        Catch ex As Exception

            MessageBox.Show("Error attaching quotation UDO data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddQuotationUDODataSetsToReportViewer = False
            Exit Function

        End Try

        ' Create a dataset for the clauses
        Try

            Dim dsClauses As New dsQuotationUDO

            Dim dtClauses As New dsQuotationUDO.ClausesDataTable

            Dim ClausestAdapter As New dsQuotationUDOTableAdapters.ClausesTableAdapter()
            ' The clause adapter gets the connection built from mdl's connection string, not from
            ' cOptions.DatabaseLogon.
            ClausestAdapter.AssignConnection(sqlConnGP)

            ClausestAdapter.Fill(dtClauses, cOptions.DocumentNo, cOptions.RevisionNo)
            ' The table returned here, not dtClauses, is what the report binds to.
            Dim dtClauses_Tags As DataTable = clsCommonUDO.ReplaceClauseTags(dtClauses)

            rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsQuotationUDO_Clauses", dtClauses_Tags)
            rdsData.Value = dtClauses_Tags
            rvViewer.LocalReport.DataSources.Add(rdsData)

        Catch ex As Exception

            MessageBox.Show("Error attaching quotation clause data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddQuotationUDODataSetsToReportViewer = False
            Exit Function

        End Try

        ' Refresh the report
        Try

            rvViewer.LocalReport.Refresh()
            rvViewer.RefreshReport()

        Catch ex As Exception

            MessageBox.Show("Error refreshing report viewer!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AddQuotationUDODataSetsToReportViewer = False
            Exit Function

        End Try

        ' Destroy object references
        sqlConnGP = Nothing
        dbl = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Fills the whereabouts report from the filter values, passes the same values as report
    ''' parameters, then hides most viewer toolbar controls. On error the message is shown and the
    ''' method exits early, leaving the toolbar settings unchanged.
    ''' </summary>
    Public Sub AddWhereaboutsDataSetToReportViewer(ByVal rvViewer As Microsoft.Reporting.WinForms.ReportViewer,
                                                   ByVal strStartDate As String, ByVal strSupervisor As String, ByVal strEmployee As String,
                                                   ByVal strAEM As String, ByVal strCustomer As String)

        ' Clear any leftover data or datsources before filling with new data
        rvViewer.LocalReport.DataSources.Clear()

        ' Create a connection to the database
        Dim sqlConnGP As New SqlConnection
        sqlConnGP.ConnectionString = mdl.ConnectString

        ' Create a dataset for the data
        Try

            Dim rdsData As Microsoft.Reporting.WinForms.ReportDataSource

            ' Dataset to use based on type
            Dim dtData As DataTable

            ' The same five strings both filter the query and become report parameters, so the
            ' report can show the filters that produced its rows.
            dtData = clsUDOQueries.GetWhereaboutsDatatable(mdl, strStartDate, strSupervisor, strEmployee, strAEM, strCustomer)
            rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsWhereabouts_Print", dtData)
            rdsData.Value = dtData
            rvViewer.LocalReport.DataSources.Add(rdsData)

            ' Add parameters to report
            Dim rpParameters(4) As Microsoft.Reporting.WinForms.ReportParameter
            ' Dim rpParameters(4) gives five slots, indices 0 to 4. Each name must be a parameter
            ' defined in the report definition for SetParameters to accept it, and False hides it
            ' from the viewer's parameter prompt area.
            rpParameters(0) = New Microsoft.Reporting.WinForms.ReportParameter("PlanStartDate", strStartDate, False)
            rpParameters(1) = New Microsoft.Reporting.WinForms.ReportParameter("Supervisor", strSupervisor, False)
            rpParameters(2) = New Microsoft.Reporting.WinForms.ReportParameter("Employee", strEmployee, False)
            rpParameters(3) = New Microsoft.Reporting.WinForms.ReportParameter("AEM", strAEM, False)
            rpParameters(4) = New Microsoft.Reporting.WinForms.ReportParameter("Customer", strCustomer, False)

            ' Send parameters to the rdlc report
            rvViewer.LocalReport.SetParameters(rpParameters)

        Catch ex As Exception

            Dim strMessage As String

            ' In test mode the inner exception's full text, including its stack trace, is added to
            ' the message.
            If mdl.TestMode Then
                strMessage = ex.Message & vbCrLf & vbCrLf & " Detail: " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, "")
            Else
                strMessage = ex.Message
            End If

            MessageBox.Show("Error attaching whereabouts data to report!" & vbCrLf & strMessage, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub

        End Try

        ' Refresh the report
        rvViewer.LocalReport.Refresh()
        rvViewer.RefreshReport()
        ' These settings apply only after data was attached, leaving the viewer for on-screen
        ' reading without export, print or search controls.
        rvViewer.ShowBackButton = False
        rvViewer.ShowContextMenu = False
        rvViewer.ShowDocumentMapButton = False
        rvViewer.ShowExportButton = False
        rvViewer.ShowFindControls = False
        rvViewer.ShowPrintButton = False
        rvViewer.ShowStopButton = False

        ' Destroy object references
        sqlConnGP = Nothing

    End Sub
    ''' <summary>
    ''' Renders the viewer's local report to PDF and writes it to strOutputFile. The device info
    ''' fixes a portrait page of 8.25 by 11.6 inches with zero margins for this render, in place of
    ''' the report's own page setup. Returns False after showing a message when rendering or writing
    ''' fails.
    ''' </summary>
    Public Function RenderReportAsPDF(ByVal Viewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal strOutputFile As String) As Boolean

        Dim mimeType As String = "PDF"
        Dim encoding As String = ""
        Dim fileNameExtension As String = ""
        Dim streamids As String = ""
        Dim strDeviceInfo As String = "<DeviceInfo> <OutputFormat>PDF</OutputFormat> <PageWidth>8.25in</PageWidth> <PageHeight>11.6in</PageHeight> <MarginTop>0in</MarginTop> <MarginLeft>0in</MarginLeft> <MarginRight>0in</MarginRight> <MarginBottom>0in</MarginBottom> </DeviceInfo>"
        Dim warnings As Microsoft.Reporting.WinForms.Warning() = Nothing
        Dim streams As String() = Nothing

        Try

            ' Render returns the whole document in memory as one byte array, which is then written
            ' in a single call.
            Dim bytes As Byte() = Viewer.LocalReport.Render(
                            mimeType, strDeviceInfo, encoding, fileNameExtension, streamids, streams, warnings)

            ' FileMode.Create creates the file or truncates an existing one, so a re-run
            ' overwrites the previous output.
            Dim stream As New FileStream(strOutputFile, FileMode.Create)
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()

        Catch ex As Exception

            MessageBox.Show("Error renedring report as PDF!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False

        End Try

        Return True

    End Function
    ''' <summary>
    ''' Like RenderReportAsPDF, but the caller chooses the render format and page size, and errors
    ''' are only shown in a message box, so the caller cannot tell that the call failed.
    ''' </summary>
    Public Sub RenderReportAsFile(ByVal Viewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal strSize As String, ByVal strOutputFile As String, ByVal strFormat As String)

        Try

            Dim strDoubleResult As String = ""
            Dim strStringResult As String = ""
            Dim strStringResult2 As String = ""
            Dim strDeviceInfo As String

            Dim warnings As Microsoft.Reporting.WinForms.Warning() = Nothing
            Dim streams As String() = Nothing

            ' Only "A3" selects the 16.5 by 11.7 inch page; any other value, including an empty
            ' string, gets 11.6 by 8.25 inches. Both are landscape with quarter-inch margins.
            If strSize = "A3" Then
                strDeviceInfo = "<DeviceInfo> <OutputFormat>PDF</OutputFormat> <PageWidth>16.5in</PageWidth> <PageHeight>11.7in</PageHeight> <MarginTop>0.25in</MarginTop> <MarginLeft>0.25in</MarginLeft> <MarginRight>0.25in</MarginRight> <MarginBottom>0.25in</MarginBottom> </DeviceInfo>"
            Else
                strDeviceInfo = "<DeviceInfo> <OutputFormat>PDF</OutputFormat> <PageWidth>11.6in</PageWidth> <PageHeight>8.25in</PageHeight> <MarginTop>0.25in</MarginTop> <MarginLeft>0.25in</MarginLeft> <MarginRight>0.25in</MarginRight> <MarginBottom>0.25in</MarginBottom> </DeviceInfo>"
            End If

            ' strFormat is passed straight to Render as the render format, while the device info
            ' still names PDF as its OutputFormat.
            Dim bytes As Byte() = Viewer.LocalReport.Render(
                strFormat, strDeviceInfo, strDoubleResult, strStringResult, strStringResult2, streams, warnings)

            Dim stream As New FileStream(strOutputFile, FileMode.Create)
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()

        Catch ex As Exception

            Dim strError As String = ex.Message
            MessageBox.Show("An Error occurred generating the rendered file:" & vbCrLf & strError, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Error)
            strError = Format(Date.Today, "dd/MM/yy") & " (version " & mdl.AppAndVersion(eApplicationDetails.Version) & ") " & "Error in modReportViewer|RenderReportAsFile: " & strError

        End Try

    End Sub
    ''' <summary>
    ''' Attaches details and ageing data for a statement. An as-at date switches to the
    ''' dsStatementsAsAt adapters, which take a one-day date window instead of strExcludeStatus;
    ''' without it the dsStatements adapters filter by strExcludeStatus. Each fill has its own
    ''' handler returning False, so a failed ageing fill leaves the details source attached and
    ''' skips the refresh.
    ''' </summary>
    Public Function AddStatementDataSetToReportViewer(ByVal rvViewer As Microsoft.Reporting.WinForms.ReportViewer,
                                                      ByVal dtStatementDate As Date, ByVal strLedger As String,
                                                      ByVal strAccount As String, ByVal strTranType As String,
                                                      ByVal strHomeCurrency As String, ByVal strCurrency As String,
                                                      ByVal strExcludeStatus As String,
                                                      Optional ByVal dtAsAtDate As Date = Nothing,
                                                      Optional ByVal strNominal As String = "") As Boolean

        ' Clear any leftover data or datsources before filling with new data
        rvViewer.LocalReport.DataSources.Clear()

        ' Create a connection to the database
        Dim sqlConnGP As New SqlConnection
        sqlConnGP.ConnectionString = mdl.ConnectString

        Dim rdsData As Microsoft.Reporting.WinForms.ReportDataSource

        Dim strCompany As String = mdl.LicenceDetails.CompanyName

        ' An omitted Date parameter defaults to Nothing, which is Date.MinValue, so this branch
        ' runs only when an actual as-at date is passed.
        If dtAsAtDate <> Nothing Then

            Dim dtFrom As Date = CDate(dtAsAtDate)
            ' The window runs from the as-at date to the next day: an as-at of 31/03 at midnight
            ' gives dtFrom 31/03 and dtTo 01/04. Both adapters receive dtTo before dtFrom.
            Dim dtTo As Date = DateAdd(DateInterval.Day, 1, dtAsAtDate)

            ' Create a dataset for the statement data
            Try
                Dim tsDataSet = New dsStatementsAsAt
                Dim sdtDataTable = New System.Data.DataTable
                ' Details are filled into the dataset's first table and ageing into its second, so
                ' both fills depend on the typed dataset's table order.
                sdtDataTable = tsDataSet.Tables(0)
                Dim sdtTableAdapter = New dsStatementsAsAtTableAdapters.DetailsTableAdapter
                sdtTableAdapter.AssignConnection(sqlConnGP)
                sdtTableAdapter.Fill(sdtDataTable, strLedger, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, dtTo, dtFrom)
                rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsStatementsAsAt_Details", sdtDataTable)
                rdsData.Value = sdtDataTable
                rvViewer.LocalReport.DataSources.Add(rdsData)
            Catch ex As Exception
                MessageBox.Show("Error attaching statement data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
            ' Create a dataset for the ageing data
            Try

                Dim adsDataSet = New dsStatementsAsAt
                Dim adtDataTable = New System.Data.DataTable
                adtDataTable = adsDataSet.Tables(1)
                Dim adtTableAdapter = New dsStatementsAsAtTableAdapters.AgeingTableAdapter
                adtTableAdapter.AssignConnection(sqlConnGP)
                adtTableAdapter.Fill(adtDataTable, dtStatementDate, strLedger, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, dtTo, dtFrom)

                rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsStatementsAsAt_Ageing", adtDataTable)
                rdsData.Value = adtDataTable
                rvViewer.LocalReport.DataSources.Add(rdsData)

            Catch ex As Exception
                MessageBox.Show("Error attaching ageing data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
        Else
            ' Create a dataset for the statement data
            Try
                Dim tsDataSet = New dsStatements
                Dim sdtDataTable = New System.Data.DataTable
                sdtDataTable = tsDataSet.Tables(0)
                Dim sdtTableAdapter = New dsStatementsTableAdapters.DetailsTableAdapter
                sdtTableAdapter.AssignConnection(sqlConnGP)
                ' In this branch strExcludeStatus is passed to both fills in place of the date
                ' window.
                sdtTableAdapter.Fill(sdtDataTable, strLedger, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, strExcludeStatus)
                rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsStatements_Details", sdtDataTable)
                rdsData.Value = sdtDataTable
                rvViewer.LocalReport.DataSources.Add(rdsData)
            Catch ex As Exception
                MessageBox.Show("Error attaching statement data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try

            ' Create a dataset for the ageing data
            Try
                Dim adsDataSet = New dsStatements
                Dim adtDataTable = New System.Data.DataTable
                adtDataTable = adsDataSet.Tables(1)
                Dim adtTableAdapter = New dsStatementsTableAdapters.AgeingTableAdapter
                adtTableAdapter.AssignConnection(sqlConnGP)
                adtTableAdapter.Fill(adtDataTable, dtStatementDate, strLedger, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, strExcludeStatus)

                rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsStatements_Ageing", adtDataTable)
                rdsData.Value = adtDataTable
                rvViewer.LocalReport.DataSources.Add(rdsData)

            Catch ex As Exception
                MessageBox.Show("Error attaching ageing data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Application), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
        End If

        ' Refresh the report
        rvViewer.LocalReport.Refresh()
        rvViewer.RefreshReport()

        ' Destroy object references
        sqlConnGP = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Attaches remittance details and ageing for a paylist. There is no Try here, so a failed fill
    ''' propagates to the caller, possibly after the details source has already been attached.
    ''' </summary>
    Public Sub AddRemittanceDataSetToReportViewer(ByVal Viewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal dtStatementDate As Date, ByVal strPaylist As String, ByVal strAccount As String, ByVal strTranType As String, ByVal strHomeCurrency As String, ByVal strCurrency As String, ByVal strExcludeStatus As String)

        ' Clear any leftover data or datsources before filling with new data
        Viewer.LocalReport.DataSources.Clear()

        ' Create a connection to the database
        Dim sqlConnGP As New SqlConnection
        sqlConnGP.ConnectionString = mdl.ConnectString

        Dim rdsData As Microsoft.Reporting.WinForms.ReportDataSource

        ' Fill the Dream Pay statement data
        Dim sdsDS As New dsRemittances
        Dim sdtDT As New dsRemittances.DreamDetailsDataTable
        Dim sdtTA As New dsRemittancesTableAdapters.DreamDetailsTableAdapter

        sdtTA.AssignConnection(sqlConnGP)
        sdtTA.Fill(sdtDT, strPaylist, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, strExcludeStatus)

        Dim DreamDT As System.Data.DataTable = sdtDT

        rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsRemittances_DreamDetails", DreamDT)
        rdsData.Value = DreamDT
        Viewer.LocalReport.DataSources.Add(rdsData)


        ' Fill the ageing data
        Dim adtDT As System.Data.DataTable = New System.Data.DataTable
        ' Ageing rows go into the first table of the dsRemittances instance, while the details use
        ' a standalone DreamDetailsDataTable.
        adtDT = sdsDS.Tables(0)

        Dim adtTA As New dsRemittancesTableAdapters.AgeingTableAdapter
        adtTA.AssignConnection(sqlConnGP)
        adtTA.Fill(adtDT, dtStatementDate, strPaylist, strAccount, mdl.CompanyCode, strTranType, strHomeCurrency, strCurrency, strExcludeStatus)

        rdsData = New Microsoft.Reporting.WinForms.ReportDataSource("dsRemittances_Ageing", adtDT)
        rdsData.Value = adtDT
        Viewer.LocalReport.DataSources.Add(rdsData)

        ' Refresh the report
        Viewer.LocalReport.Refresh()
        Viewer.RefreshReport()

        ' Destroy object references
        sqlConnGP = Nothing

    End Sub
    ''' <summary>
    ''' Attaches print rows looked up by document number alone, with no document type, under the
    ''' same data source name that AddSimpleUDODataSetToReportViewer uses. A new connection is built
    ''' from mdl's connection string on each call; on failure the viewer is left with no data
    ''' sources and False is returned.
    ''' </summary>
    Public Function AddUDODataSetsToReportViewer(ByVal Viewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal strDocumentNo As String) As Boolean

        ' Clear any leftover data or datsources before filling with new data
        Viewer.LocalReport.DataSources.Clear()

        ' Fill the document's header, lines and terms
        Try
            Dim dsPrint As New dsDocumentUDOWithTerms
            Dim taPrint As New dsDocumentUDOWithTermsTableAdapters.PrintTableAdapter
            taPrint.AssignConnection(New SqlConnection(mdl.ConnectString))
            taPrint.Fill(dsPrint.Print, strDocumentNo)
            Viewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("dsDocumentUDOWithTerms_Print", dsPrint.Print))
        Catch ex As Exception
            MessageBox.Show("Error attaching UDO data to report!" & vbCrLf & ex.Message, mdl.AppAndVersion(eApplicationDetails.Name), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        ' Refresh the report
        Viewer.LocalReport.Refresh()
        Viewer.RefreshReport()

        Return True

    End Function
End Class
