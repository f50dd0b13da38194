''' <summary>
''' A user control for choosing a print format and output for a quotation, requirement or other
''' document; it fills the print-type and sort-order combos and produces the output file through
''' clsUDO. The host sets DatabaseLogon, PXSS, PXNL, PXWF and the document properties, then calls
''' SetUpPrintOptions, which fills the shared mstp bundle, enables the format buttons allowed for
''' the document type and restores the user's last choices. Checking a format button calls
''' PopulatePrintControls, which refills the combos and raises PrintTypeChanged. Before CreatePrint
''' the host must call GetPrintTypeData, because CreatePrint reads the template and Excel details
''' from mcPT. CreatePrint checks the choices, builds mstrOutputFile, saves the choices for next
''' time and passes everything to uf_Print.
''' </summary>
Public Class ucProPrintOptions

#Region "Private Variables"
    ''' <summary>
    ''' The logon supplies the connection string, company code, home currency and TestMode flag.
    ''' AppAndVersion(2) is used both as the caption of every message box and as the application
    ''' name for every saved setting.
    ''' </summary>
    Private mdl As FenbeNix.Common.clsDatabaseLogon
    ''' <summary>
    ''' An empty value sends SetUpPrintOptions down the Create Print path, which uses the
    ''' DocumentType, CurrencyPrints and AuthStatus properties as given. Any other value is treated
    ''' as a quotation number, a requirement ID or a document number, depending on the mode flags.
    ''' </summary>
    Private mstrDocumentNo As String
    ''' <summary>
    ''' Used for the quotation currency lookup and, when CreatePrint gets blnUseQuotingPath, in the
    ''' output name, e.g. revision 2 of Q100 gives "Q100 {Rev 2}.rtf".
    ''' </summary>
    Private mintQuotationRevNo As Integer
    Private mdtQuotationDate As Date
    Private mblnQuotationUsesProspect As Boolean
    Private mstrDocumentType As String
    ''' <summary>
    ''' mstrAuthStatus filters the print types offered. For a normal document SetUpPrintOptions
    ''' replaces it with "U" or "A" from the document status unless it was set to "B".
    ''' </summary>
    Private mstrCurrencyPrints, mstrAuthStatus As String
    Private mblnRequirementMode As Boolean
    ''' <summary>
    ''' SetUpPrintOptions tests mblnQuotationMode before mblnRequirementMode, so when both are True
    ''' the document is handled as a quotation.
    ''' </summary>
    Private mblnQuotationMode As Boolean

    Private mblnFenbeNix As Boolean
    ''' <summary>
    ''' Set by GetPrintTypeData, and left Nothing when no print type is selected. CreatePrint reads
    ''' UdoFilename, HeaderRows, IsHospitality and RequirementPrint from it without a null check, so
    ''' GetPrintTypeData must return True first.
    ''' </summary>
    Private mcPT As FenbeNix.Common.clsPrintType
    ''' <summary>
    ''' Both are cleared and rebuilt on every CreatePrint call. The OutputFile property and
    ''' ClearLineFromOutputFile then work on the file name left here.
    ''' </summary>
    Private mstrExtension, mstrOutputFile As String
    ''' <summary>
    ''' When False the preview, print and email choice is hidden, and CreatePrint takes its mode
    ''' from the blnForcePreview and blnForcePrintOut arguments instead.
    ''' </summary>
    Private mblnShowOptionToPreview As Boolean
    ''' <summary>
    ''' Set to "Excel", "Report", "Text", "RTF" or "OtherUDO" by the checked format button; this
    ''' class exposes it only through PrintViaMethod.
    ''' </summary>
    Private mstrPrintViaMethod As String
    ''' <summary>
    ''' In bulk mode CreatePrint copies the current document number into mstp.document_no before
    ''' printing, so one control can be reused for a series of documents.
    ''' </summary>
    Private mblnBulkMode As Boolean
    ''' <summary>
    ''' Switches every remembered setting name from "One" to "Two", e.g. "Print Type Two SI". Two of
    ''' these controls on one form therefore keep separate preferences.
    ''' </summary>
    Private mblnIsSecondControl As Boolean
    Private mblnIsShortControl As Boolean

    ''' <summary>
    ''' Set by SetUpPrintOptions when at least one format button ends up enabled, and exposed
    ''' through PrintIsPossible.
    ''' </summary>
    Private mblnPrintIsPossible As Boolean
    ''' <summary>
    ''' The number of entries PopulatePrintTypesCombo put in cboPrintType. A value above zero is
    ''' what enables both combos and restores the saved print type.
    ''' </summary>
    Private mintPrintTypesFound As Integer

    Private mcPXSS As FenbeNix.Common.clsPXSystemSettings
    Private mcPXNL As FenbeNix.Common.clsPXNetworkLocations
    Private mcPXWF As FenbeNix.Common.clsPXWorkflowSettings
    Private mstrMyEmailAddress As String
    Private mstrSendOutlookMailVia As String

  ''' <summary>
  ''' SetUpPrintOptions and CreatePrint fill this structure, and uf_Print receives it whole. Its
  ''' Document_Type also ends every saved setting name, e.g. "Sort By QT".
  ''' </summary>
  Private mstp As FenbeNix.Common.clsPrintShared.stPrint     ' These shared print functions arrived in a bit of a mess, but they do need to be passed around as a nice neat bundle

#End Region

#Region "Form & Control Routines"

    ''' <summary>
    ''' Only clears the count. The format buttons and combos are set up when the host calls
    ''' SetUpPrintOptions after supplying the logon and settings objects.
    ''' </summary>
    Private Sub ucPrintOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        mintPrintTypesFound = 0
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set. Only the
    ''' checked one repopulates, so the combos are filled once per switch. mblnFenbeNix is later passed
    ''' to mcPT.Retrieve.
    ''' </summary>
    Private Sub rbExcel_CheckedChanged(sender As Object, e As EventArgs) Handles rbExcel.CheckedChanged
        If rbExcel.Checked = True Then
            mstrPrintViaMethod = "Excel"
            mblnFenbeNix = True
            PopulatePrintControls()
        End If
    End Sub

    ''' <summary>
    ''' SetUpPrintOptions always disables rbReport, so this handler runs only when code checks the
    ''' button, as the restore of a saved choice of 2 does.
    ''' </summary>
    Private Sub rbReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbReport.CheckedChanged
        If rbReport.Checked = True Then
            mstrPrintViaMethod = "Report"
            mblnFenbeNix = True
            PopulatePrintControls()
        End If
    End Sub

    ''' <summary>
    ''' Text prints are filled from print types with the "TXT" code in PopulatePrintControls.
    ''' </summary>
    Private Sub rbText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbText.CheckedChanged
        If rbText.Checked = True Then
            mstrPrintViaMethod = "Text"
            mblnFenbeNix = False
            PopulatePrintControls()
        End If
    End Sub

    ''' <summary>
    ''' The Word button records "RTF" as its method, matching the "RTF" code used to list its print
    ''' types.
    ''' </summary>
    Private Sub rbWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWord.CheckedChanged
        If rbWord.Checked = True Then
            mstrPrintViaMethod = "RTF"
            mblnFenbeNix = False
            PopulatePrintControls()
        End If
    End Sub

    ''' <summary>
    ''' The other-document button uses PopulatePrintControls' last branch, which also lists "RTF"
    ''' print types.
    ''' </summary>
    Private Sub rbOtherUDO_CheckedChanged(sender As Object, e As EventArgs) Handles rbOtherUDO.CheckedChanged
        If rbOtherUDO.Checked = True Then
            mstrPrintViaMethod = "OtherUDO"
            mblnFenbeNix = False
            PopulatePrintControls()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the format buttons, these output handlers raise the event without testing Checked, so
    ''' the host reads the buttons' state itself when handling it.
    ''' </summary>
    Private Sub rbPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPreview.CheckedChanged
        RaiseEvent PreviewStatusChanged()
    End Sub

    Private Sub rbPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPrint.CheckedChanged
        RaiseEvent PreviewStatusChanged()
    End Sub

    Private Sub rbEmail_CheckedChanged(sender As Object, e As EventArgs) Handles rbEmail.CheckedChanged
        RaiseEvent PreviewStatusChanged()
    End Sub

    ''' <summary>
    ''' Also raised when PopulatePrintControls restores the saved print type index, not only when
    ''' the user picks one.
    ''' </summary>
    Private Sub cboPrintType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrintType.SelectedIndexChanged
        RaiseEvent SelectedPrintChanged()
    End Sub

#End Region

#Region "Public Subroutines"

    ''' <summary>
    ''' It fills mstp in one of three ways (quotation, requirement, or loaded document), asks which
    ''' format buttons are in use for the resulting document type, and then restores the saved
    ''' format and preview choice. It reads mcPXWF and mdl straight away, so DatabaseLogon, PXWF and
    ''' PXSS must be set before it is called.
    ''' </summary>
    Public Sub SetUpPrintOptions()
        ' *****************************************************************************************************
        ' This routine populates the values which allow prints of quotes, tkts, invs, POs, Credits, Refunds, & Proposals.
        Dim intOutputChoice As Short
        Dim blnExcel, blnText, blnReport, blnWord, blnGeneralUDO As Boolean
        ' cDoc is only loaded in the normal-document branch; the quotation, requirement and Create
        ' Print paths leave it unused.
        Dim cDoc As New FenbeNix.Common.clsDocument(Nothing, "")
        ' *****************************************************************************************************

        mblnPrintIsPossible = False

        cboPrintType.Enabled = True
        cboSortBy.Enabled = True

        ' With settlement invoices on, the summarise reference starts from the system setting
        ' ItemRefForSumm. The up-down stays disabled in both branches, and CreatePrint copies its
        ' value into mstp only when settlement invoices are on.
        If mcPXWF.UseSettlementInvoices = "Y" Then
            udSummariseRef.Value = mcPXSS.ItemRefForSumm
            udSummariseRef.Enabled = False
        Else
            udSummariseRef.Enabled = False
        End If

        ' Quotation mode takes priority over requirement mode. A non-empty number with neither
        ' flag set is loaded as a stored document to find its type, currency and status.
        If mstrDocumentNo <> "" Then
            Dim strAuthStatusForQuoting, strCompanyCurrency, strDocCurrency As String

            If mblnQuotationMode = True Then
                ' Then this is a quotation. Set up vars
                mstp.blnIsQuotation = True

                mstp.strQuotationNo = mstrDocumentNo
                mstp.intQuotationRevNo = mintQuotationRevNo
                mstp.blnQuotationUsesProspect = mblnQuotationUsesProspect
                ' handy buffer for the prices and details in quotations if different from home currency
                Dim strQuotingCurrency = FenbeNix.Common.clsTaltavelLookups.GetQuotationCurrency(mdl, mstrDocumentNo, mintQuotationRevNo)
                ' Currency_report is "Y" only when the quotation's currency differs from the
                ' logon's home currency, e.g. home "GBP" and quote "EUR" gives "Y".
                If strQuotingCurrency = mdl.HomeCurrency Then
                    mstp.Currency_report = "N"
                Else
                    mstp.Currency_report = "Y"

                End If
                mstp.Document_Type = "QT"
                mstp.strModule = "SA"
            ElseIf mblnRequirementMode Then
                mstp.blnIsRequirement = True
                ' The requirement number must be numeric and fit an Int16. A value such as "ABC"
                ' or "40000" throws here, and nothing in this method catches it.
                mstp.intRequirementID = Convert.ToInt16(mstrDocumentNo)
                ' The alias becomes the start of the output file name in CreatePrint, e.g.
                ' "Reservation ID 42.xls" or "Requirement ID 42.xls".
                If mcPXWF.UseCorporatePackageInvoices = "Y" Then
                    mstp.strRequirementAlias = "Reservation ID"
                Else
                    mstp.strRequirementAlias = "Requirement ID"
                End If
                mstp.Currency_report = "N"
                ' Requirements always use "SA" with home-currency prices ("N"), whatever the
                ' document's own currency.
                mstp.Document_Type = "SI"       ' Prints for SIs use a different set of print types than invoices hence print type "SI"
                mstp.strModule = "SA"
            Else
                mstp.blnIsRequirement = False
                mstp.document_no = mstrDocumentNo

            ' Get the document info
                cDoc.DocumentNumber = mstrDocumentNo
                cDoc.DatabaseLogon = mdl
            ' Loading fills the currency codes, status and type read below. The document type then
            ' comes from the database, not from the DocumentType property.
            cDoc.LoadFromDatabase(False, "")
                strDocCurrency = cDoc.DocCurrencyCode
                strCompanyCurrency = cDoc.HomeCurrencyCode

                ' handy buffer for the prices and details in Ticketing, PO & invoice if different from home currency
                If strDocCurrency = strCompanyCurrency Then
                    mstp.Currency_report = "N"
                Else
                    mstp.Currency_report = "Y"

                End If

                ' "B" is kept as the caller set it. Otherwise status "UA" or "UO" becomes "U" and
                ' every other status becomes "A", and that value filters the print types listed.
                If mstrAuthStatus <> "B" Then
                    strAuthStatusForQuoting = cDoc.DocStatus
                    If strAuthStatusForQuoting = "UA" Or strAuthStatusForQuoting = "UO" Then
                        mstrAuthStatus = "U"
                    Else
                        mstrAuthStatus = "A"
                    End If

                End If
                mstp.Document_Type = cDoc.DocumentType

                cDoc = Nothing
            End If
        Else
            ' Then this is the Create Print menu item.
            mstp.Currency_report = mstrCurrencyPrints
            ' Only this Create Print path copies the auth status into mstp; the other paths leave
            ' strAuthStatus as it was.
            mstp.strAuthStatus = mstrAuthStatus
            mstp.Document_Type = mstrDocumentType
        End If

        ' cp_printopt is either all in use (i.e. P) or unused (N) hence giving a 'Y' answer to all print types found which _are_ in use.
        Common.clsTaltavelLookups.GetPrintOptionsInUse(mdl, mstp.Document_Type, blnExcel, blnReport, blnText, blnWord, blnGeneralUDO)

        ' The flags come from the lookup for mstp.Document_Type, so the enabled buttons differ by
        ' document type. rbReport stays disabled whatever the lookup returns.
        rbExcel.Enabled = blnExcel
        rbText.Enabled = blnText
        rbReport.Enabled = False    ' Removed the blnReport field from table (see enhancement TFS item ID 622).

        rbWord.Enabled = blnWord
        rbOtherUDO.Enabled = blnGeneralUDO

        ' The result is that printing counts as possible when any format button is enabled.
        If rbExcel.Enabled = True Then
            mblnPrintIsPossible = True
        ElseIf rbReport.Enabled = True Then
            mblnPrintIsPossible = True
        ElseIf rbText.Enabled = True Then
            mblnPrintIsPossible = True
        ElseIf rbWord.Enabled = True Then
            mblnPrintIsPossible = True
        ElseIf rbOtherUDO.Enabled = True Then
            mblnPrintIsPossible = True

            ' Then some print types have been found for this user, print type & doc type, and at least one of these is not export only ("E").
        End If

        ' rbPrint is checked as the default output first, and the remembered preview setting below
        ' may then switch to rbPreview.
        If mblnPrintIsPossible = True Then
          rbPrint.Checked = True
            ' The saved code is 1 to 5 for Excel, Report, Text, Word and other, the same codes
            ' CreatePrint saves. Checking a button runs its handler, which calls
            ' PopulatePrintControls. With the default 0 no format button is checked, and the call
            ' below then falls into its last, "RTF", branch.
            If mblnIsSecondControl Then
                intOutputChoice = Convert.ToInt32(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Print Via Two " & mstp.Document_Type, "0"))
            Else
                intOutputChoice = Convert.ToInt32(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Print Via One " & mstp.Document_Type, "0"))
            End If
            If intOutputChoice = 1 Then
                rbExcel.Checked = True
            End If
            If intOutputChoice = 2 Then
                rbReport.Checked = True
            End If
            If intOutputChoice = 3 Then
                rbText.Checked = True
            End If
            If intOutputChoice = 4 Then
                rbWord.Checked = True
            End If
            If intOutputChoice = 5 Then
                rbOtherUDO.Checked = True
            End If

            ' Preview is remembered per document type and defaults to True. When the preview
            ' option is hidden, rbPreview is cleared and the rbPrint default stays.
            If mblnShowOptionToPreview Then
                rbPreview.Checked = Convert.ToBoolean(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Preview " & mstp.Document_Type, "True"))
            Else
                rbPreview.Checked = False
            End If
            ' This runs even when a restored format's handler has already filled the combos, so
            ' the combos always reflect the final button state.
            PopulatePrintControls()
        Else
            ' When no format button is enabled, both combos are locked and no output button is
            ' checked. CreatePrint then stops at its first check.
            cboPrintType.Enabled = False
            cboSortBy.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' It resets captions, copies and the PDF box, and fills cboPrintType from the branch of the
    ''' checked format button. Each branch passes its own format code ("XLS", "RDLC", "TXT" or
    ''' "RTF"). It then sets the sort combo, restores the saved print type index and raises
    ''' PrintTypeChanged, even when nothing was found.
    ''' </summary>
    Public Sub PopulatePrintControls()

        ' A doubled ampersand shows a literal "&" in control text, because a single "&" marks the
        ' access key.
        rbPreview.Text = "Save && Preview"
        rbPrint.Text = "Save && Print"

        ' Copies stay at 1 and locked unless the Excel branch below loads the saved count and
        ' enables them.
        udCopies.Value = 1
        udCopies.Enabled = False

        chkPDF.Checked = False
        chkPDF.Enabled = False

        ' The count is cleared first so the enable checks below use only this fill.
        mintPrintTypesFound = 0
        If rbExcel.Checked Then
            ' The saved copy count defaults to "1", e.g. setting "Excel Copies QT". CreatePrint
            ' saves it back and uses it only for an Excel PRINT.
            udCopies.Value = Convert.ToInt32(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Excel Copies " & mstp.Document_Type, "1"))
            udCopies.Enabled = True
            ' Requirement mode is passed to the lookup only for the XLS, RDLC and TXT lists; the
            ' Word and other branches pass False in that position.
            mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                    mstp.Currency_report, "XLS", False, True, mblnRequirementMode, False, False)  ' not all POs etc are for HL
            chkPDF.Enabled = True
            ' The PDF box is remembered separately for Excel and Word under "Excel PDF" and "Word
            ' PDF" settings, each defaulting to "False".
            chkPDF.Checked = Convert.ToBoolean(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Excel PDF " & mstp.Document_Type, "False"))
        ElseIf rbReport.Checked Then
            ' For the report format the output buttons read "Preview" and "Save as PDF" instead of
            ' the save wording.
            rbPreview.Text = "Preview"
            rbPrint.Text = "Save as PDF"
            mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                        mstp.Currency_report, "RDLC", False, True, mblnRequirementMode, False, False)  ' not all POs etc are for HL
        ElseIf rbText.Checked Then
            ' Then this implies that it's intended to be a QuickBooks export and not a straight TEXT print.
            rbPreview.Text = "Save && Preview"
            ' The text format uses a plain "Save" caption for the print button.
            rbPrint.Text = "Save"
            mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                    mstp.Currency_report, "TXT", False, True, mblnRequirementMode, False, False)  ' not all POs etc are for HL
        ElseIf rbWord.Checked Then
            ' Word keeps the default "Save && Print" caption set at the top of this method.
            mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                        mstp.Currency_report, "RTF", False, False, False, False, False)  ' not all POs etc are for HL
        chkPDF.Enabled = True
        chkPDF.Checked = Convert.ToBoolean(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Word PDF " & mstp.Document_Type, "False"))
        Else
            ' Besides rbOtherUDO, this branch also runs when no format button is checked, as after
            ' SetUpPrintOptions restores a saved code of 0. Quotations differ from other documents
            ' in one lookup flag.
            rbPreview.Text = "Save && Preview"
            rbPrint.Text = "Save"
            If mstp.blnIsQuotation Then
                mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                            mstp.Currency_report, "RTF", True, True, False, False, False)  ' quotations _are_ for HL
            Else
                mintPrintTypesFound = FenbeNix.Common.clsTaltavelPopulate.PopulatePrintTypesCombo(mdl, cboPrintType, mstp.Document_Type, mstrAuthStatus,
                                                                                            mstp.Currency_report, "RTF", True, False, False, False, False)  ' not all POs etc are for HL
            End If
        End If

        ' The print type combo is usable only when the lookup returned at least one entry.
        cboPrintType.Enabled = mintPrintTypesFound > 0

        ' In requirement mode the sort combo is cleared to -1 and locked. CreatePrint then skips
        ' the sort check and does not save a sort setting.
        If mblnRequirementMode Then
            cboSortBy.Enabled = False
            cboSortBy.SelectedIndex = -1
        Else
            cboSortBy.Enabled = mintPrintTypesFound > 0
            If cboSortBy.Enabled Then
                ' The list is refilled on every call. Worksheet orders force "Line Number" and
                ' lock it, and otherwise the saved index for the document type is restored,
                ' defaulting to 0.
                FenbeNix.Common.clsTaltavelPopulate.PopulateSortByCombo(cboSortBy, mcPXWF.UseSettlementInvoices = "Y")
                If mcPXWF.UseWorksheetOrders = "Y" Then
                    cboSortBy.Text = "Line Number"
                    cboSortBy.Enabled = False
                Else
                    cboSortBy.Enabled = True
                    cboSortBy.SelectedIndex = Convert.ToInt32(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Sort By " & mstp.Document_Type, "0"))
                End If
            End If
        End If
        ' An index of 0, which includes the saved default, is moved to 1. A cleared index of -1 in
        ' requirement mode is left alone.
        If cboSortBy.SelectedIndex = 0 Then
            cboSortBy.SelectedIndex = 1


        End If

        ' Populate the print type box to store the users favoured print type.
        Try

            ' The saved index is kept separately for the first and second control. Setting it
            ' raises SelectedPrintChanged through the combo's handler.
            If mintPrintTypesFound > 0 Then
                If mblnIsSecondControl Then
                    cboPrintType.SelectedIndex = Convert.ToInt16(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Print Type Two " & mstp.Document_Type, "0"))
                Else
                    cboPrintType.SelectedIndex = Convert.ToInt16(FenbeNix.Net.ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Output", "Print Type One " & mstp.Document_Type, "0"))
                End If
            End If
        Catch ex As Exception
            ' Ignore errors. These can occur if the user's favourite print type is no longer available
        End Try

        ' Raised after every repopulation, including one that found no print types, so the host
        ' can re-read PrintTypesFound.
        RaiseEvent PrintTypeChanged()

    End Sub

    ''' <summary>
    ''' Must run before CreatePrint. It fills mcPT and mstp.SeqNo from the selected print type. With
    ''' no selection it sets SeqNo to -1, clears mcPT and returns False.
    ''' </summary>
    Public Function GetPrintTypeData() As Boolean
        ' *************************************************************
        ' This function grabs the print type data once the print type
        ' is selected and returns whether OK or not.
        ' *************************************************************
        Dim blnOK As Boolean = False

        If cboPrintType.SelectedIndex < 0 Then
            mstp.SeqNo = -1
            mcPT = Nothing
        Else
            ' SelectedValue holds the print type's sequence number. Retrieve then loads the print
            ' type for this company and document type, using the flag left by the last checked
            ' format button.
            mstp.SeqNo = cboPrintType.SelectedValue
            mcPT = New FenbeNix.Common.clsPrintType
            mcPT.ConnectString = mdl.ConnectString
            mcPT.Company = mdl.CompanyCode
            mcPT.DocumentType = mstp.Document_Type
            mcPT.Seqno = mstp.SeqNo
            mcPT.Retrieve(mblnFenbeNix)
            blnOK = True
        End If

        Return blnOK

    End Function

    ''' <summary>
    ''' Returns True only when uf_Print returns zero or more. Each failed check returns False before
    ''' any output is written. The ByRef error strings receive uf_Print's Word and PDF messages. The
    ''' user's choices are saved before printing, so they persist even if the print itself fails.
    ''' </summary>
    Public Function CreatePrint(Optional ByVal blnForcePrintOut As Boolean = False,
                              Optional ByVal blnForcePreview As Boolean = False,
                              Optional ByVal blnUseQuotingPath As Boolean = False,
                              Optional ByRef strWordError As String = "",
                              Optional ByRef strPDFError As String = "",
                              Optional ByVal strSeafoodCurrency As String = "",
                              Optional ByVal strDocumentSentTo As String = "") As Boolean

        Dim blnOK As Boolean = False
        Dim strOutputMode As String
        Dim strPrintTemplateFile As String
        Dim strOutputPath As String
        Dim intUseWhichUDOPath As Short
        ' The copy count goes to uf_Print only for an Excel PRINT; every other call passes 1.
        Dim intQuantityOfExcelCopies As Integer = 1

        Dim cUDOOptions As clsUDOOptions
        Dim cUDO As clsUDO

        ' With no format button checked, the user is warned and nothing else runs, not even the
        ' template check.
        If rbExcel.Checked = False And
            rbWord.Checked = False And
            rbText.Checked = False And
            rbOtherUDO.Checked = False And
            rbReport.Checked = False Then

            MessageBox.Show("You must select one of the report types, e.g. 'Excel'.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' The output buttons are only checked when their group is visible; a hidden group relies
        ' on the force arguments.
        If gbOutput.Visible Then
            If rbPreview.Checked = False And
                rbPrint.Checked = False And
              rbEmail.Checked = False Then

                MessageBox.Show("You must select one of the output types, e.g. 'Preview'.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        If mblnShowOptionToPreview Then
            If rbPreview.Checked = True Then
                strOutputMode = "PREVIEW"
            ElseIf rbEmail.Checked Then
                strOutputMode = "SAVE"
            Else        ' must be print or RTF print type?
                If mdl.TestMode Then
                    strOutputMode = "SAVE"
                Else
                    If rbExcel.Checked = True Then
                        strOutputMode = "PRINT"
                    ElseIf rbWord.Checked = True Then
                        strOutputMode = "PRINT"
                    Else
                        strOutputMode = "SAVE"
                    End If
                End If
            End If
        Else
            If blnForcePreview Then
                strOutputMode = "PREVIEW"
            ElseIf blnForcePrintOut Then
                If mdl.TestMode Then
                    strOutputMode = "SAVE"
                Else
                    strOutputMode = "PRINT"
                End If
            Else
                strOutputMode = "SAVE"
            End If

        End If

        ' Cleared before the template check, so a return on any later failure leaves OutputFile
        ' empty when PDF is unticked.
        mstrExtension = ""
        mstrOutputFile = ""

        ' The template comes from the print type loaded by GetPrintTypeData and is adjusted for
        ' the logon's server and database. An inaccessible file stops the print with an
        ' information message.
        strPrintTemplateFile = mcPT.UdoFilename
        strPrintTemplateFile = FenbeNix.Net.ssTesting.FixTemplateLocation(strPrintTemplateFile, mdl.Server, mdl.Database)
        If FenbeNix.Net.ssFileServices.ssFileAccessible(strPrintTemplateFile, False) = False Then
            MessageBox.Show("Template file " & strPrintTemplateFile & " is not accessible." & vbNewLine & _
                            "Please ask your IT department to resolve this. It is not a " & Common.clsFenbeNixCommonGlobals.gstrShortTitle & " fault.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Only Word templates are size-checked, against the global gcPXSS limits in KB rather than
        ' mcPXSS. For example, with a warn limit of 2000 and a prevent limit of 5000, a 6,144,000
        ' byte file is 6000 KB. The user is asked first and, even after answering Yes, is then
        ' refused.
        If rbWord.Checked Then
            ' as of V 2.24.1, we now give the user the option of proceeding if the file size is outside the warning limit, and we always prevent if above the prevent limit. This is
            ' to avoid prints taking forever and generally being unfriendly to the user. Templates with many images are the worst culprit.
            ' PLEASE NOTE THAT THE FILE SIZE FOR A TEMPLATE _MUST_ BE BELOW THE PREVENT LIMIT IN THE SYSTEM USAGE MENU ITEMS IF THE TEMPLATE IS TO PRODUCE A PDF.
            Dim cFI As System.IO.FileInfo
            Dim dblLength As Double
            Dim lngLength As Long
            Dim strCheckFile As String

            cFI = New System.IO.FileInfo(strPrintTemplateFile)
            lngLength = cFI.Length
            dblLength = lngLength / 1024

            If dblLength > Common.clsFenbeNixCommonGlobals.gcPXSS.UDOWarn Then
                strCheckFile = "The file size for this print is " & Format(dblLength, "0") & " Kb!"
                strCheckFile = strCheckFile & vbNewLine & "This is above the limit (" & Common.clsFenbeNixCommonGlobals.gcPXSS.UDOWarn & " Kb) for fast processing. Continue?"
                If MessageBox.Show(strCheckFile, mdl.AppAndVersion(2), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            If dblLength > Common.clsFenbeNixCommonGlobals.gcPXSS.UDOPrevent Then

                strCheckFile = "The file size for this print is " & Format(dblLength, "0") & " Kb!"
                strCheckFile = strCheckFile & vbNewLine & "This is too far above the limit (" & Common.clsFenbeNixCommonGlobals.gcPXSS.UDOPrevent & " Kb) For fast processing to allow it to print."
                MessageBox.Show(strCheckFile, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            cFI = Nothing
        End If

        ' Par_general_udofiles.DataValue 373 is for the general user-defined options stored at supplementary.cg_udo.
        ' This uses the short path (cnuhn_path) supplemented with the location details supplied.
        If rbOtherUDO.Checked Then
            ' DESIGN NOTE: The XPath for the Save as XML or HTML version is found here. NOT to be confused with the eXPert path which stores the UDO path in XPath and the FTP server path
            ' in the Description column which is an NVChar(250) field.
            strOutputPath = mcPXNL.XmlHtml
        Else
            ' Other-document output goes to the XmlHtml folder and every other format to
            ' GeneralUDO. The folder is joined straight to the file name, so it needs its own
            ' trailing separator.
            strOutputPath = mcPXNL.GeneralUDO
        End If

        ' The extension follows the format button. Text becomes "iif" when the template path
        ' contains " QB " with spaces, e.g. "Inv QB Export.txt", and "txt" otherwise.
        If rbExcel.Checked = True Then
            mstrExtension = "xls"
            intQuantityOfExcelCopies = udCopies.Value
        ElseIf rbReport.Checked = True Then
            mstrExtension = "pdf"
        ElseIf rbText.Checked = True Then
            If InStr(strPrintTemplateFile, " QB ") > 0 Then
                ' Then this template is for QuickBooks and requires IIF text bridge export.
                mstrExtension = "iif"
            Else
                mstrExtension = "txt"
            End If
        ElseIf rbWord.Checked = True Then
            mstrExtension = "rtf"
        Else
            ' For other documents the last four characters of the template name are lower-cased
            ' and any dot removed, e.g. "Letter.HTML" gives "html" and "Notes.docx" gives "docx".
            mstrExtension = LCase(Strings.Right(strPrintTemplateFile, 4))
            mstrExtension = Replace(mstrExtension, ".", "")
        End If

        ' Use either normal path or special path used for altering quotations or cases of 'other UDO' prints.
        ' both use a custom template and output path held in the options file for "Other general user defined documents" (eXPert XPath path).
        If blnUseQuotingPath Then
            ' File names are "Q100 {Rev 2}.rtf" on the quoting path, "Requirement ID 42.xls" in
            ' requirement mode and "INV100.xls" otherwise. The quoting path also skips the
            ' overwrite check below.
            mstrOutputFile = strOutputPath & mstrDocumentNo & " {Rev " & mintQuotationRevNo & "}." & mstrExtension
        ElseIf mblnRequirementMode = True Then
            mstrOutputFile = strOutputPath & mstp.strRequirementAlias & " " & mstrDocumentNo & "." & mstrExtension
        Else
            mstrOutputFile = strOutputPath & mstrDocumentNo & "." & mstrExtension
        End If
        If blnUseQuotingPath Then
        Else

            ' When overwriting is off, an existing file gets a free suffix from ssAddFreeSuffix.
            ' With PDF ticked, the check uses the PDF twin instead. The path is upper-cased and
            ' every occurrence of the extension replaced, e.g. "\\srv\out\INV100.xls" is tested as
            ' "\\SRV\OUT\INV100.pdf".
            If mcPXSS.OverwriteOutput = "N" Then
                If chkPDF.Checked Then
                    If FenbeNix.Net.ssFileServices.ssFileExists(Replace(mstrOutputFile.ToUpper, mstrExtension.ToUpper, "pdf")) Then  ' file.xls and file.pdf as a test
                        mstrOutputFile = FenbeNix.Net.ssFileServices.ssAddFreeSuffix(mstrOutputFile, rbExcel.Checked, False, True)
                    End If
                Else
                    If FenbeNix.Net.ssFileServices.ssFileExists(mstrOutputFile) Then
                        mstrOutputFile = FenbeNix.Net.ssFileServices.ssAddFreeSuffix(mstrOutputFile, rbExcel.Checked, False, False)
                    End If
                End If
            End If

        End If

        ' In bulk mode the number is refreshed in mstp on each call, so every document in a run
        ' prints its own data.
        If mblnBulkMode Then
            mstp.document_no = mstrDocumentNo
        End If

        mstp.blnUseExcel = rbExcel.Checked
        mstp.blnUseText = rbText.Checked

        ' So if using a print type, P, A or S won't be defined...

        If mcPXWF.UseSettlementInvoices = "Y" Then
            ' The summarise reference is passed as text when settlement invoices are on, and as 0
            ' otherwise.
            mstp.strItemTFforSummariseItem = udSummariseRef.Value.ToString
        Else
            mstp.strItemTFforSummariseItem = 0
        End If

        ' A locked sort combo, as in requirement mode or with worksheet orders, skips this check.
        If cboSortBy.Enabled Then
            If cboSortBy.Text = "<Select>" Then
                MessageBox.Show("You must select a sort order", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboSortBy.Focus()
                Return False
            End If
        End If
        ' Only the first letter of the sort entry reaches the print, e.g. "Line Number" gives "L".
        ' With nothing selected, Strings.Left gives an empty string.
        mstp.PrintOrder = Strings.Left(CStr(cboSortBy.SelectedItem), 1)

        ' Header rows and the hospitality and requirement flags come from the print type only for
        ' Excel. This replaces the blnIsRequirement value that SetUpPrintOptions set.
        If rbExcel.Checked Then
            mstp.HeaderRows = mcPT.HeaderRows
            mstp.blnIsHospitality = mcPT.IsHospitality
            mstp.blnIsRequirement = mcPT.RequirementPrint
        Else
            mstp.HeaderRows = 0
            mstp.blnIsHospitality = False
            mstp.blnIsRequirement = False
        End If

        ' Codes 1 to 5 are the ones SetUpPrintOptions reads back from "Print Via One/Two" to
        ' restore the format button.
        If rbExcel.Checked Then
            intUseWhichUDOPath = 1
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Excel Copies " & mstp.Document_Type, udCopies.Value)
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Excel PDF " & mstp.Document_Type, chkPDF.Checked.ToString)
        End If
        If rbReport.Checked Then
            intUseWhichUDOPath = 2
        End If
        If rbText.Checked Then
            intUseWhichUDOPath = 3
        End If
        If rbWord.Checked Then
            intUseWhichUDOPath = 4
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Word PDF " & mstp.Document_Type, chkPDF.Checked.ToString)
        End If

        If rbOtherUDO.Checked Then
            intUseWhichUDOPath = 5
        End If

        If mblnIsSecondControl Then
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Print Via Two " & mstp.Document_Type, intUseWhichUDOPath)
        Else
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Print Via One " & mstp.Document_Type, intUseWhichUDOPath)
        End If

        If mblnShowOptionToPreview Then
            ' The preview choice is only remembered when the option is visible, so a hidden-option
            ' caller never changes it.
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Preview " & mstp.Document_Type, rbPreview.Checked)
        End If

        If mblnRequirementMode = False Then
            ' Requirement mode leaves the saved sort index alone, because its combo is cleared to
            ' -1.
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Sort By " & mstp.Document_Type, cboSortBy.SelectedIndex.ToString)
        End If

        If mblnIsSecondControl Then
            ' The print type index is saved as its position, so if the list changes, the restore
            ' in PopulatePrintControls can point at a different or missing entry.
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Print Type Two " & mstp.Document_Type, cboPrintType.SelectedIndex)
        Else
            FenbeNix.Net.ssRegistryServices.ssSaveSetting(mdl.AppAndVersion(2), "Output", "Print Type One " & mstp.Document_Type, cboPrintType.SelectedIndex)
        End If

        Try
            ' For the report format no uf_Print call is made, so the method returns False.
            If rbReport.Checked = True Then
            Else
                ' Each call builds fresh options and a fresh clsUDO. Only the email address and
                ' the recipient come from the caller; the other option values are fixed here.
                cUDOOptions = New clsUDOOptions
                cUDOOptions.MyEmailAddress = mstrMyEmailAddress
                cUDOOptions.DPsOnMass = 0
                cUDOOptions.LicenceDK = False

                cUDO = New clsUDO(cUDOOptions)
                cUDO.DocumentSentTo = strDocumentSentTo
                Dim strPropertyValueItemBreak As String = ""

                ' There are 3 ways that preview can be selected:
                ' (a) Manually via the radio button - the default way.
                ' (b) By forcing it via a system value flag.
                ' (c) By sending the print as an email attachment.
                If mblnShowOptionToPreview Then
                    ' With the output buttons shown, the mode passed to uf_Print is PREVIEW for
                    ' rbPreview and SAVE for email or test mode. Otherwise it is PRINT for Excel
                    ' or Word and SAVE for the rest.
                    FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_2) will create: " & mstrOutputFile)
                    If rbPreview.Checked = True Then
                        ' The ByRef error strings and the item-break text are cleared before every
                        ' call, so they carry only this print's messages back.
                        strPropertyValueItemBreak = ""
                        strWordError = ""
                        strPDFError = ""
                        If cUDO.uf_Print(mdl, "PREVIEW", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                           strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                            blnOK = True
                        End If
                    ElseIf rbEmail.Checked = True Then
                        strPropertyValueItemBreak = ""
                        strWordError = ""
                        strPDFError = ""
                        If cUDO.uf_Print(mdl, "SAVE", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                          strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                            blnOK = True
                        End If
                    Else
                        If mdl.TestMode Then
                            strPropertyValueItemBreak = ""
                            strWordError = ""
                            strPDFError = ""
                            If cUDO.uf_Print(mdl, "SAVE", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                               strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                blnOK = True
                            End If
                        Else
                            ' Only the Excel PRINT call passes the copy count; Word prints always
                            ' send 1 copy.
                            If rbExcel.Checked = True Then
                                strPropertyValueItemBreak = ""
                                strWordError = ""
                                strPDFError = ""
                                If cUDO.uf_Print(mdl, "PRINT", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False,
                                                   intQuantityOfExcelCopies, False, "", strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                    blnOK = True
                                End If
                            ElseIf rbWord.Checked Then
                                strPropertyValueItemBreak = ""
                                strWordError = ""
                                strPDFError = ""
                                If cUDO.uf_Print(mdl, "PRINT", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                                   strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                    blnOK = True
                                End If
                            Else
                                strPropertyValueItemBreak = ""
                                strWordError = ""
                                strPDFError = ""
                                If cUDO.uf_Print(mdl, "SAVE", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                                   strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                    blnOK = True
                                End If
                            End If
                        End If
                    End If
                    If blnOK Then
                        ' The success line is written only when uf_Print returned zero or more.
                        FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_2) reported success for: " & mstrOutputFile)
                    End If
                Else        ' this case is when we must produce a report output to save
                    ' With the output buttons hidden, the force arguments choose the mode: preview
                    ' first, then print-out, and otherwise SAVE.
                    FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) will create: " & mstrOutputFile)
                    If blnForcePreview Then
                        FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) blnForcePreview = True")
                        strPropertyValueItemBreak = ""
                        strWordError = ""
                        strPDFError = ""
                        If cUDO.uf_Print(mdl, "PREVIEW", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                           strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                            blnOK = True
                        End If
                    ElseIf blnForcePrintOut Then
                        ' These log lines record only which forced-print case applies; the
                        ' matching uf_Print call follows below.
                        If mdl.TestMode Then
                            FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) - mdl.testmode - blnForcePrintOut = True")
                        Else
                            If rbExcel.Checked Then
                                FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) - Excel - blnForcePrintOut = True")
                            Else
                                FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) - Word or other - blnForcePrintOut = True")
                            End If
                        End If
                        If mdl.TestMode Then
                            strPropertyValueItemBreak = ""
                            strWordError = ""
                            strPDFError = ""
                            If cUDO.uf_Print(mdl, "SAVE", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                               strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                blnOK = True
                            End If
                            ' In test mode the file is saved and a message names it. Dir returns
                            ' an empty name if the file was not created.
                            MessageBox.Show("In Normal mode, document " & Dir(mstrOutputFile) & " would just have printed...", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else        ' must be printing for real
                            If rbExcel.Checked Then
                                strPropertyValueItemBreak = ""
                                strWordError = ""
                                strPDFError = ""
                                If cUDO.uf_Print(mdl, "PRINT", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False,
                                                   intQuantityOfExcelCopies, False, "", strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                    blnOK = True
                                End If
                            Else        ' Then must be Word or other or Requirements...
                                strPropertyValueItemBreak = ""
                                strWordError = ""
                                strPDFError = ""
                                If cUDO.uf_Print(mdl, "PRINT", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                                   strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                                    blnOK = True
                                End If
                            End If
                        End If
                    Else
                        FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " ucPrintOptions (CreatePrint_3) SAVE option")
                        strPropertyValueItemBreak = ""
                        strWordError = ""
                        strPDFError = ""
                        If cUDO.uf_Print(mdl, "SAVE", strPrintTemplateFile, mstrOutputFile, chkPDF.Checked, mstp, False, 1, False, "",
                                           strWordError, strPDFError, strPropertyValueItemBreak, strSeafoodCurrency, False, True, mcPXWF, mcPXSS) >= 0 Then
                            blnOK = True
                        End If
                    End If
                    If blnOK Then
                        Dim strCheckFile As String
                        ' With PDF ticked, the check path is upper-cased and ".RTF" swapped for
                        ' ".PDF". A name without ".RTF", such as an Excel file, only changes case.
                        If chkPDF.Checked = True Then
                            strCheckFile = mstrOutputFile.ToUpper.Replace(".RTF", ".PDF")
                        Else
                            strCheckFile = mstrOutputFile
                        End If
                        If FenbeNix.Net.ssFileServices.ssFileExists(strCheckFile) Then
                            FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & " *** New *** ucPrintOptions (CreatePrint_3) reported success (and file exists) for: " & strCheckFile)
                        Else
                            FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & "*** New ***  ucPrintOptions (CreatePrint_3) reported success (but file does not exist) for: " & strCheckFile)
                        End If
                    End If
                    ' The item-break text and both error strings are logged only in this
                    ' hidden-option branch; the visible-option branch just returns them to the
                    ' caller.
                    If strPropertyValueItemBreak <> "" Then
                        FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & strPropertyValueItemBreak)
                    End If
                    If strWordError <> "" Then
                        FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & "*** New *** " & strWordError)
                    End If
                    If strPDFError <> "" Then
                            FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.DebugLog, Format(DateTime.Now, "dd/MM/yy HH:mm") & "*** New *** " & strPDFError)
                    End If

                End If
            End If
        Catch ex As System.Exception
            ' Any exception is added to the global last error message and logged with the date
            ' only. The method then returns whatever blnOK held at that point.
            FenbeNix.Common.clsFenbeNixCommonGlobals.PrepareErrorMessage(mdl)
            FenbeNix.Common.clsFenbeNixCommonGlobals.gstrLastErrorMessage &= ex.Message
            FenbeNix.Net.ssLogFiles.AddToFile(mcPXNL.ErrorLog, Format(Date.Today, "dd/MM/yy") & " *** Error creating print " & _
                        FenbeNix.Common.clsFenbeNixCommonGlobals.gstrLastErrorMessage)
        End Try
        Return blnOK

    End Function

    ''' <summary>
    ''' It works on mstrOutputFile, so it is meant to follow a successful CreatePrint. It returns
    ''' True even when no line matched. An empty filter matches every line, so the file would be
    ''' rewritten empty. Any read or write error returns False.
    ''' </summary>
    Public Function ClearLineFromOutputFile(ByVal strLineContainingThis As String) As Boolean
        ' Originally devised to remove extra header & footer rows from FP XLS prints with DRs. This code could also work for other lines too, 
        ' hence its wider scope here, making it more reusable and generic.
        ' The basic thrust of the code here is to read in the spreadsheet XLS output file one line at a time to filter out 
        ' unneeded lines before writing the remaining lines back to the output file.
        Dim blnOK As Boolean = False
        Dim myReader As IO.TextReader
        Dim myWriter As IO.TextWriter
        Dim strLine, strNewFileString As String
        Dim blnFoundLine As Boolean

        strLine = ""
        strNewFileString = ""
        blnFoundLine = False

        Try
            ' The whole file is read byte for byte as Latin-1 into one string. Every line containing the text is
            ' dropped, and each kept line is ended with vbNewLine. For example, lines "A", "Total
            ' 5", "B" filtered on "Total" become "A" and "B". The same encoding is used to rewrite
            ' the file, so every other byte is kept as it was.
            myReader = My.Computer.FileSystem.OpenTextFileReader(mstrOutputFile, System.Text.Encoding.GetEncoding("iso-8859-1"))

            ' Peek returns -1 at the end of the file, so this loop also ends on an empty file with
            ' nothing kept.
            While myReader.Peek <> -1
                strLine = myReader.ReadLine
                If InStr(strLine, strLineContainingThis) = 0 Then
                    strNewFileString &= strLine & vbNewLine
                Else
                    blnFoundLine = True
                End If
            End While

            myReader.Close()

            If blnFoundLine Then            ' avoid redundant disk rewriting of files not needing the process
                myWriter = New System.IO.StreamWriter(mstrOutputFile, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
                myWriter.Write(strNewFileString)
                myWriter.Close()
            End If

            ' Reached only when reading, and any rewrite, finished without an exception.
            blnOK = True

        Catch ex As Exception
            ' do nothing
        End Try

        Return blnOK

    End Function

#End Region

#Region "Properties"

    ''' <summary>
    ''' PrintTypeChanged comes from PopulatePrintControls, PreviewStatusChanged from the output
    ''' buttons and SelectedPrintChanged from the print type combo.
    ''' </summary>
    Public Event PrintTypeChanged()
    Public Event PreviewStatusChanged()
    Public Event SelectedPrintChanged()

    Public Property DatabaseLogon() As FenbeNix.Common.clsDatabaseLogon
        Set(ByVal value As FenbeNix.Common.clsDatabaseLogon)
            mdl = value
        End Set
        Get
            Return mdl
        End Get
    End Property

    Public Property DocumentNo() As String
        Set(ByVal Value As String)
            mstrDocumentNo = Value
        End Set
        Get
            Return mstrDocumentNo
        End Get
    End Property

    Public Property QuotationRevNo() As Integer
        Set(ByVal Value As Integer)
            mintQuotationRevNo = Value
        End Set
        Get
            Return mintQuotationRevNo
        End Get
    End Property

    Public Property QuotationDate() As Date
        Set(ByVal Value As Date)
            mdtQuotationDate = Value
        End Set
        Get
            Return mdtQuotationDate
        End Get
    End Property

    Public Property QuotationUsesProspect() As Boolean
        Set(ByVal Value As Boolean)
            mblnQuotationUsesProspect = Value
        End Set
        Get
            Return mblnQuotationUsesProspect
        End Get
    End Property

    Public Property DocumentType() As String
        Set(ByVal Value As String)
            mstrDocumentType = Value
        End Set
        Get
            Return mstrDocumentType
        End Get
    End Property

    Public Property CurrencyPrints() As String
        Set(ByVal Value As String)
            mstrCurrencyPrints = Value
        End Set
        Get
            Return mstrCurrencyPrints
        End Get
    End Property

    ''' <summary>
    ''' Note that SetUpPrintOptions may overwrite the value set here with "U" or "A" unless it is
    ''' "B".
    ''' </summary>
    Public Property AuthStatus() As String
        Set(ByVal Value As String)
            mstrAuthStatus = Value
        End Set
        Get
            Return mstrAuthStatus
        End Get
    End Property
    Public Property RequirementMode() As Boolean
        Set(ByVal value As Boolean)
            mblnRequirementMode = value
        End Set
        Get
            Return mblnRequirementMode
        End Get
    End Property

    Public Property QuotationMode() As Boolean
        Set(ByVal value As Boolean)
            mblnQuotationMode = value
        End Set
        Get
            Return mblnQuotationMode
        End Get
    End Property

    ''' <summary>
    ''' CreatePrint recalculates this value from the format button, so a value set beforehand is
    ''' replaced.
    ''' </summary>
    Public Property Extension() As String
        Set(ByVal Value As String)
            mstrExtension = Value
        End Set
        Get
            Return mstrExtension
        End Get
    End Property

    ''' <summary>
    ''' With PDF ticked, the getter returns the output name with ".pdf" appended to its base name,
    ''' built from the file path helpers. Which helpers are used depends on whether the output file
    ''' exists yet.
    ''' </summary>
    Public Property OutputFile() As String
        Set(ByVal Value As String)
            mstrOutputFile = Value
        End Set
        Get
            If chkPDF.Checked Then
                If FenbeNix.Net.ssFileServices.ssFileExists(mstrOutputFile) Then
                    Return FenbeNix.Net.ssFileServices.ssFilePath(mstrOutputFile) & "\" & FenbeNix.Net.ssFileServices.ssFileName(mstrOutputFile, False) & ".pdf"
                Else
                    Return FenbeNix.Net.ssFileServices.ssFilePathNewFile(mstrOutputFile) & FenbeNix.Net.ssFileServices.ssFileNameFromPathString(mstrOutputFile, True) & ".pdf"
                End If
            Else
                Return mstrOutputFile
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hiding the output group changes CreatePrint: it skips the output-button check and takes its
    ''' mode from the force arguments.
    ''' </summary>
    Public Property ShowOptionToPreview() As Boolean
        Set(ByVal Value As Boolean)
            mblnShowOptionToPreview = Value
            rbPreview.Visible = mblnShowOptionToPreview
            rbPrint.Visible = mblnShowOptionToPreview
            gbOutput.Visible = mblnShowOptionToPreview
        End Set
        Get
            Return mblnShowOptionToPreview
        End Get
    End Property

    Public Property PrintViaMethod() As String
        Set(ByVal Value As String)
            mstrPrintViaMethod = Value
        End Set
        Get
            Return mstrPrintViaMethod
        End Get
    End Property

    Public Property BulkMode() As Boolean
        Set(ByVal Value As Boolean)
            mblnBulkMode = Value
        End Set
        Get
            Return mblnBulkMode
        End Get
    End Property

    ''' <summary>
    ''' This also selects the "Two" setting names. Height is 75 for a second control and 104
    ''' otherwise; IsShortControl and VerticalShrink set the same height, and whichever is set last
    ''' wins.
    ''' </summary>
    Public Property IsSecondControl() As Boolean
        Set(ByVal value As Boolean)
            mblnIsSecondControl = value
            If mblnIsSecondControl Then
                Me.Height = 75
            Else
                Me.Height = 104
            End If
        End Set
        Get
            Return mblnIsSecondControl
        End Get
    End Property

    ''' <summary>
    ''' Turning the short flag off falls back to the second-control height, so a second control
    ''' stays at 75.
    ''' </summary>
    Public Property IsShortControl() As Boolean
        Set(ByVal value As Boolean)
            mblnIsShortControl = value
            If mblnIsShortControl Then
                Me.Height = 75
            Else
                If mblnIsSecondControl Then
                    Me.Height = 75
                Else
                    Me.Height = 104
                End If
            End If

        End Set
        Get
            Return mblnIsShortControl
        End Get
    End Property

    ''' <summary>
    ''' Valid only after SetUpPrintOptions; before that it holds its default of False.
    ''' </summary>
    Public ReadOnly Property PrintIsPossible() As Boolean
        Get
            Return mblnPrintIsPossible
        End Get
    End Property

    ''' <summary>
    ''' Reflects the last PopulatePrintControls call, and is reset to 0 on load.
    ''' </summary>
    Public ReadOnly Property PrintTypesFound() As Integer
        Get
            Return mintPrintTypesFound
        End Get
    End Property

    ''' <summary>
    ''' The settings objects must be set before SetUpPrintOptions and CreatePrint, because both read
    ''' them without null checks.
    ''' </summary>
    Public WriteOnly Property PXSS() As FenbeNix.Common.clsPXSystemSettings
        Set(ByVal value As FenbeNix.Common.clsPXSystemSettings)
            mcPXSS = value
        End Set
    End Property

    Public WriteOnly Property PXNL() As FenbeNix.Common.clsPXNetworkLocations
        Set(ByVal value As FenbeNix.Common.clsPXNetworkLocations)
            mcPXNL = value
        End Set
    End Property

    Public WriteOnly Property PXWF() As FenbeNix.Common.clsPXWorkflowSettings
        Set(ByVal value As FenbeNix.Common.clsPXWorkflowSettings)
            mcPXWF = value
        End Set
    End Property

    ''' <summary>
    ''' This address is passed into clsUDOOptions on each CreatePrint call that reaches uf_Print.
    ''' </summary>
    Public Property MyEmailAddress() As String
        Set(ByVal value As String)
            mstrMyEmailAddress = value
        End Set
        Get
            Return mstrMyEmailAddress
        End Get
    End Property

    Public Property SendOutlookMailVia() As String
        Set(ByVal value As String)
            mstrSendOutlookMailVia = value
        End Set
        Get
            Return mstrSendOutlookMailVia
        End Get
    End Property

    ''' <summary>
    ''' Sets the height directly without touching the short or second-control flags.
    ''' </summary>
    Public WriteOnly Property VerticalShrink() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                Me.Height = 75
            Else
                Me.Height = 104
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string when the combo is locked or nothing is selected, so hosts can test
    ''' for "" rather than handle an error.
    ''' </summary>
    Public ReadOnly Property PrintTypeName As String
        Get
            ' This function confirms the print type name and returns this.
            Dim strTypeName As String = ""

            If cboPrintType.Enabled Then
                If cboPrintType.SelectedIndex > -1 Then
                    strTypeName = cboPrintType.Text
                End If
            End If

            Return strTypeName
        End Get

    End Property

#End Region

End Class
