' Event handlers for the account enquiry form. The ledger-type radio buttons, ledger combo, search
' box and account list reset the shared fields mstrSearchLedger, mstrSelectedLedger,
' mstrSelectedPostingNom and mstrAccount, then call the form's populate routines for each tab.
' Selecting an account reads its posting nominal, loads it through DisplayAccount and fills the
' nominal filter, which the aged debt tab and statements then use. mblnLoading stops most handlers
' from acting while the form is set up. mblnLoadingDebts stops the nominal filter from reloading
' the aged debt tab while the filter is being filled.
Imports FenbeNix.Common
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.Common.ssDatabaseServices
Imports FenbeNix.Net
Imports FenbeNix.Net.ssObjectHiding
Imports FenbeNix.Net.ssSecurity
Imports FenbeNix.Net.ssManagedSecurity
Imports FenbeNix.Net.ssControls
Imports FenbeNix.Net.ssFonts
Imports FenbeNix.Net.ssErrorLog
Imports FenbeNix.Net.ssRegistryServices
Imports FenbeNix.Net.ssStrings
Imports FenbeNix.Net.ssFilenameAndFolderHandling
Imports FenbeNix.Net.ssFileServices
Imports FenbeNix.Net.ssPrintingPreview
Imports Microsoft.Reporting.WinForms
Imports FenbeNix.Common.clsProactisData
Imports FenbeNix.Common.clsDreamExtDLLPosting

Partial Public Class frmDebtorsEnquiry
    Inherits frmMasterWorkForm

    ''' <summary>
    ''' Saves the ledger type and the ledger chosen for that type under the "Account Enquiry"
    ''' settings section, then the aged debt view and, in debtors mode, the unpaids sort order.
    ''' Debtors Mode is written only on the sales branch, so closing on the purchase ledger leaves
    ''' the earlier debtors value stored.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' Save the current Ledger type and value
        If rbPurchase.Checked = True Then
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Module", "PU")
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Purchase Ledger", cboLedger.SelectedValue)
        Else
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Module", "SA")
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Sales Ledger", cboLedger.SelectedValue)
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Debtors Mode", chkDebtorsMode.Checked.ToString)
        End If
        ' Save the Aged Debt View
        Dim intView As Int16
        ' intView stays 0 when neither view button is checked, and that 0 is what gets saved.
        If rbTreeView.Checked Then intView = 1
        If rbList.Checked Then intView = 2
        ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Aged Debt View", intView.ToString)
        ' intView is reused for the sort order: rbDocDate saves 1, rbDueDate 2 and rbPerfDate 3.
        ' If none of these is checked, it keeps the aged debt view value, so a list view with no
        ' sort button checked saves 2.
        If chkDebtorsMode.Checked Then
            If rbDocDate.Checked Then intView = 1
            If rbDueDate.Checked Then intView = 2
            If rbPerfDate.Checked Then intView = 3
            ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Dream Sort By", intView.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Sets the help link and the form comment for the tab just selected. The link is set before
    ''' the Select so that a tab matched by no Case still gets one. RefreshFormComment shows the new
    ''' FormComment, and any exception here is swallowed rather than passed out of the tab change.
    ''' </summary>
    Private Sub tabMain_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles tabMain.Selected

        ' Display the correct section of Help for the user
        WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
        HelpButtonVisible = True

        Dim strHelpText As String = ""
        Try
            ' Each Case compares the tab page's Name, so a page that the debtors mode handlers
            ' have removed from tabMain simply never matches.
            Select Case tabMain.SelectedTab.Name
                Case tpSummary.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & ""
                    WebHelpURL = "http://www2.help-host.example/Help/" & mstrAppURLStem & "/home.htm"
                Case tpTurnover.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpAgedDebt.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpDocuments.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpUnpaids.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpDiary.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpItems.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
                Case tpComments.Name
                    strHelpText = "This function is still under development..."
                    strHelpText = strHelpText & " "
                    WebHelpURL = "http://www2.help-host.example/help/" & mstrAppURLStem & "/home.htm"
            End Select
            FormComment = strHelpText
            RefreshFormComment()
        Catch ex As Exception

        End Try
    End Sub

    ' Purchase or Sales Ledger has been entered
    Private Sub rbSales_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbSales.CheckedChanged
        ' Skipped while mblnLoading is set, so that setting the radio buttons during start-up does
        ' not clear and rebuild the lists.
        If mblnLoading = True Then Exit Sub

        ' CheckedChanged fires for the button losing its check as well as gaining it. Only the
        ' checked side does the work, so each switch of ledger type rebuilds the ledger list once.
        If rbSales.Checked = True Then
            ' Passes True here, where the purchase handler passes False, so AllowDebtorsMode is
            ' driven by the ledger type.
            AllowDebtorsMode(True)
            ' Clear the Account List
            lvwAccountList.Items.Clear()
            ' Populate the Ledgers list
            PopulateLedgers()
            ' Runs after the account list is cleared and the ledger list is rebuilt for the new
            ' type.
            SetUpRefFields()
        End If
    End Sub

    ''' <summary>
    ''' Purchase counterpart of rbSales_CheckedChanged: same clearing and rebuilding, with False
    ''' passed to AllowDebtorsMode.
    ''' </summary>
    Private Sub rbPurchase_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPurchase.CheckedChanged
        If mblnLoading = True Then Exit Sub

        If rbPurchase.Checked = True Then
            AllowDebtorsMode(False)
            ' Clear the Account List
            lvwAccountList.Items.Clear()
            ' Populate the Ledgers list
            PopulateLedgers()
            SetUpRefFields()
        End If
    End Sub

    Private Sub cboLedger_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLedger.SelectedIndexChanged
        ' Any ledger change first drops the search ledger, the selected account's ledger, its
        ' posting nominal, the search text and the account list, and hides the nominal filter.
        ' This happens even during load, so no account from the previous ledger stays selected.
        mstrSearchLedger = ""
        mstrSelectedLedger = ""
        mstrSelectedPostingNom = ""
        txtAccountSearch.Text = ""
        lvwAccountList.Items.Clear()
        lblFilterNom.Visible = False
        cboFilterNom.Visible = False
        ' The reset above still runs while loading; only the repopulation below is skipped.
        If mblnLoading = True Then Exit Sub

        ' Index 0 leaves mstrSearchLedger empty; any later index takes the combo's SelectedValue
        ' as the ledger to search.
        If cboLedger.SelectedIndex > 0 Then
            mstrSearchLedger = cboLedger.SelectedValue
        End If

        ' In debtors mode the list refreshes at once for the new ledger: the summary view refills
        ' the Unpaids tab and otherwise the debtors list is rebuilt. Outside debtors mode the user
        ' has to search again.
        If chkDebtorsMode.Checked Then
            If chkDebtorsSummary.Checked Then
                PopulateUnpaidsTab()
            Else
                PopulateDebtors()
            End If
        End If
    End Sub

    Private Sub txtAccountSearch_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAccountSearch.KeyPress
        ' Search for the account
        If e.KeyChar = Chr(13) Then
            lvwAccountList.Items.Clear()
            mstrAccount = ""
            Me.Text = "Account Enquiry"
            Me.Refresh()
            SearchForAccounts()
        End If
    End Sub

    Private Sub txtAccountSearch_TextChanged(sender As Object, e As System.EventArgs) Handles txtAccountSearch.TextChanged
        ' Editing the search text after an account is loaded blanks the detail tabs. ClearDetails
        ' resets mblnAccountLoaded, so this happens once per loaded account rather than on every
        ' keystroke.
        If mblnAccountLoaded = True Then
            ClearDetails()
        End If
    End Sub

    ''' <summary>
    ''' Switching debtors mode resets the search and rebuilds the tab set. Unchecking
    ''' chkDebtorsSummary fires that box's own handler, which adds tabs of its own. The Clear that
    ''' follows replaces them with the set built here.
    ''' </summary>
    Private Sub chkDebtorsMode_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDebtorsMode.CheckedChanged
        txtAccountSearch.Text = ""
        txtAccountSearch.Enabled = True
        lvwAccountList.Items.Clear()
        If chkDebtorsMode.Checked Then
            chkDebtorsSummary.Visible = True
        Else
            chkDebtorsSummary.Checked = False
            chkDebtorsSummary.Visible = False
        End If

        ' Tabs are rebuilt in this order: Summary; Turnover only outside debtors mode when
        ' mdl.DreamVersion is above 0; Aged Debt; Unpaids only in debtors mode; then Documents,
        ' Diary, Items and Comments.
        tabMain.TabPages.Clear()
        tabMain.TabPages.Add(tpSummary)
        If chkDebtorsMode.Checked = False Then
            If mdl.DreamVersion > 0 Then
                tabMain.TabPages.Add(tpTurnover)
            End If
        End If
        tabMain.TabPages.Add(tpAgedDebt)
        If chkDebtorsMode.Checked Then
            tabMain.TabPages.Add(tpUnpaids)
        End If

        tabMain.TabPages.Add(tpDocuments)
        tabMain.TabPages.Add(tpDiary)
        tabMain.TabPages.Add(tpItems)
        tabMain.TabPages.Add(tpComments)

        ' In debtors mode, chkIncUADocuments, txtDocsDays and btnDocsRefresh are disabled; leaving
        ' the mode enables them again.
        chkIncUADocuments.Enabled = Not chkDebtorsMode.Checked
        txtDocsDays.Enabled = Not chkDebtorsMode.Checked
        btnDocsRefresh.Enabled = Not chkDebtorsMode.Checked

        ' Document types are reloaded for the new mode before any list is filled.
        PopulateDocumentTypes(chkDebtorsMode.Checked)

        ' In debtors mode the account list comes from PopulateDebtors rather than a typed search,
        ' so the search box is disabled.
        If chkDebtorsMode.Checked Then
            txtAccountSearch.Enabled = False
            PopulateDebtors()
        End If

    End Sub

    ''' <summary>
    ''' Switches between a summary layout showing only the Unpaids tab and the full per-account tab
    ''' set. Tabs are cleared before validation. The early exit below therefore relies on the nested
    ''' uncheck to put the pages back.
    ''' </summary>
    Private Sub chkDebtorsSummary_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDebtorsSummary.CheckedChanged
        tabMain.TabPages.Clear()
        If chkDebtorsSummary.Checked Then
            ' cboLedger indexes 0 and 1 are both refused, so a summary needs an entry at index 2
            ' or above. For example, index 1 shows this message even though
            ' cboLedger_SelectedIndexChanged would search on it.
            If cboLedger.SelectedIndex < 2 Then
                MessageBox.Show("You must select a particular ledger before viewing a summary!",
                                mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Unchecking re-enters this handler before this call returns. That nested call
                ' adds the full tab set and runs PopulateDebtors and PopulateUnpaidsTab, so
                ' tabMain is not left empty.
                chkDebtorsSummary.Checked = False
                cboLedger.Focus()
                Exit Sub
            End If
        End If

        If chkDebtorsSummary.Checked Then
            lvwAccountList.Items.Clear()
            tabMain.TabPages.Add(tpUnpaids)
            ' ClearAccount(False) drops the chosen account but keeps the selected ledger and
            ' posting nominal.
            ClearAccount(False)
        Else
            tabMain.TabPages.Add(tpSummary)
            tabMain.TabPages.Add(tpAgedDebt)
            tabMain.TabPages.Add(tpUnpaids)
            tabMain.TabPages.Add(tpDocuments)
            tabMain.TabPages.Add(tpDiary)
            tabMain.TabPages.Add(tpItems)
            tabMain.TabPages.Add(tpComments)
            PopulateDebtors()
        End If
        ' Runs in both branches, so the Unpaids tab is refreshed whichever layout is now shown.
        PopulateUnpaidsTab()
    End Sub

    ' An account has been selected from the list
    Private Sub lvwAccountList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lvwAccountList.SelectedIndexChanged
        Dim strErrorMsg As String = ""

        ' Clearing runs before the empty-selection check. SelectedIndexChanged also fires when the
        ' previous item is deselected, and that event leaves the form with no account and no
        ' ledger.
        ClearAccount(True)
        If lvwAccountList.SelectedItems.Count = 0 Then Exit Sub

        ' Column 0 of the row supplies the ledger; columns 1 and 2 supply the account code and
        ' name below.
        mstrSelectedLedger = lvwAccountList.SelectedItems(0).Text
        mstrSelectedPostingNom = ""
        ' Reads this company and ledger's posting nominal with a parameterised scalar query. No
        ' row, a DBNull value or any exception all leave mstrSelectedPostingNom empty, which the
        ' aged debt filter and statements treat as no nominal.
        Try
            Using cnLookup As New SqlClient.SqlConnection(mdl.ConnectString)
                cnLookup.Open()
                Using cmLookup As New SqlClient.SqlCommand("SELECT NOMINAL FROM DSDBA.POSTING_NOMINALS WHERE COMPANY = @Company AND LEDGER = @Ledger", cnLookup)
                    cmLookup.Parameters.AddWithValue("@Company", mdl.CompanyCode)
                    cmLookup.Parameters.AddWithValue("@Ledger", mstrSelectedLedger)
                    Dim objNominal As Object = cmLookup.ExecuteScalar()
                    If objNominal IsNot Nothing AndAlso Not IsDBNull(objNominal) Then
                        mstrSelectedPostingNom = objNominal.ToString
                    End If
                End Using
            End Using
        Catch ex As Exception
            strErrorMsg = ex.Message
            mstrSelectedPostingNom = ""
        End Try
        mstrAccount = lvwAccountList.SelectedItems(0).SubItems.Item(1).Text
        mstrAccountName = lvwAccountList.SelectedItems(0).SubItems.Item(2).Text
        ' DisplayAccount runs before the nominal filter is built, so it sees
        ' mstrSelectedPostingNom exactly as read above.
        DisplayAccount(False)

        ' Populate the Nominal filter dropdown list
        Dim ds As DataSet = Nothing
        ' Loads this ledger's nominals ordered by NOMINAL. Fill opens and closes the connection
        ' itself. A failure sets ds to Nothing, so the filter combo is left as it was.
        Try
            Using cnNominals As New SqlClient.SqlConnection(mdl.ConnectString)
                Using daNominals As New SqlClient.SqlDataAdapter("SELECT NOMINAL FROM SQSDBA.M_NOMINAL WHERE LEDGER = @Ledger ORDER BY NOMINAL", cnNominals)
                    daNominals.SelectCommand.Parameters.AddWithValue("@Ledger", mstrSelectedLedger)
                    ds = New DataSet
                    daNominals.Fill(ds)
                End Using
            End Using
        Catch ex As Exception
            strErrorMsg = ex.Message
            ds = Nothing
        End Try
        If Not (ds Is Nothing) Then

            ' Stops cboFilterNom_SelectedIndexChanged from reloading the aged debt tab for each
            ' item added or selected here; it is cleared once the list is complete.
            mblnLoadingDebts = True
            lblFilterNom.Visible = True
            cboFilterNom.Visible = True
            cboFilterNom.Items.Clear()
            ' Entry 0 is the all-nominals choice, which cboFilterNom_SelectedIndexChanged maps to
            ' an empty nominal filter.
            cboFilterNom.Items.Add("<All Nominals>")

            ' With no rows the upper bound is -1 and the loop body never runs, leaving only the
            ' all-nominals entry.
            For intCount As Int16 = 0 To CType(ds.Tables(0).Rows.Count - 1, Int16)
                cboFilterNom.Items.Add(ds.Tables(0).Rows(intCount).Item(0))
            Next

            ' If it has not already been added to the end of the list, add it - Transfer posting nominals (Issue #1500)
            If Strings.Left(mstrSelectedPostingNom, 1) = "v" Then cboFilterNom.Items.Add(mstrSelectedPostingNom)

            ' Preselects the posting nominal while mblnLoadingDebts is still set, so this
            ' selection does not trigger a reload. An empty nominal leaves the combo unselected.
            If mstrSelectedPostingNom <> "" Then SetComboTextSimple(cboFilterNom, mstrSelectedPostingNom)

            mblnLoadingDebts = False
        End If

    End Sub

#Region " Aged Debt Tab "

    Private Sub tvAgedDebt_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvAgedDebt.AfterSelect
        ' Doc:999999-99
        cmsAgedDebtTreeViewProactisDocument.Enabled = False
        cmsAgedDebtTreeViewDreamDocument.Enabled = False

        ' Node tags beginning "Doc:" mark document nodes, and both menu items are disabled before
        ' each check. For example, "Doc:1234-01" enables both items, "Doc:X" enables only
        ' cmsAgedDebtTreeViewDreamDocument, and a tag without the prefix enables neither.
        If Strings.Left(e.Node.Tag, 4) = "Doc:" Then
            cmsAgedDebtTreeViewDreamDocument.Enabled = True
            If e.Node.Tag = "Doc:X" Then
                ' Do nothing
            Else
                cmsAgedDebtTreeViewProactisDocument.Enabled = True
            End If
        End If
    End Sub

    Private Sub chkHomeCurrency_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHomeCurrency.CheckedChanged
        ' Reloads the aged debt tab whenever the home-currency box changes, whether the user or
        ' code changes it.
        PopulateAgedDebtTab()
    End Sub

    Private Sub cboFilterNom_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFilterNom.SelectedIndexChanged
        ' Ignored while the filter is being filled. Otherwise index 0 clears the nominal and any
        ' later entry uses its text; for example, choosing the third entry filters on that
        ' nominal. The same field also filters statements in btnStatement_Click.
        If mblnLoadingDebts = True Then Exit Sub
        mstrSelectedPostingNom = ""
        If cboFilterNom.SelectedIndex > 0 Then mstrSelectedPostingNom = cboFilterNom.Text
        PopulateAgedDebtTab()
    End Sub

#End Region

#Region " Documents Tab "

    Private Sub cboDocumentTypes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDocumentTypes.SelectedIndexChanged
        ' Skipped during load, so the documents tab is not refilled while the type list is being
        ' set up.
        If mblnLoading Then Exit Sub
        PopulateDocumentsTab()
    End Sub

    ''' <summary>
    ''' Reloads the documents tab on both check and uncheck.
    ''' </summary>
    Private Sub chkIncUADocuments_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncUADocuments.CheckedChanged
        PopulateDocumentsTab()
    End Sub

    ''' <summary>
    ''' Validates the days box each time it loses focus. btnDocsRefresh stays disabled until the
    ''' text passes. IsNumeric alone accepts "1.5", so Int16.TryParse must also succeed. For
    ''' example, "40000" passes IsNumeric, fails TryParse and shows the message.
    ''' </summary>
    Private Sub txtDocsDays_LostFocus(sender As Object, e As System.EventArgs) Handles txtDocsDays.LostFocus
        btnDocsRefresh.Enabled = False
        If txtDocsDays.Text = "" Then
            MessageBox.Show("You must enter a valid number of days",
                            mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDocsDays.Focus()
            Exit Sub
        End If
        Dim intDays As Int16
        If Not IsNumeric(txtDocsDays.Text) OrElse Not Int16.TryParse(txtDocsDays.Text, intDays) Then
            MessageBox.Show("You must enter a valid number of days",
                            mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDocsDays.Focus()
            Exit Sub
        End If
        ' mintDocDays changes, and is saved as "Docs Days", only after both checks pass; failed
        ' input keeps the previous value.
        mintDocDays = intDays
        ssSaveSetting(mdl.AppAndVersion(2), "Account Enquiry", "Docs Days", mintDocDays.ToString)
        btnDocsRefresh.Enabled = True
    End Sub

    Private Sub lvwDocuments_Click(sender As System.Object, e As System.EventArgs) Handles lvwDocuments.Click
        ' Clicking a document row sets which items the shared document context menu shows.
        ShowPossibleDocumentMenuItems()
    End Sub

    Private Sub lvwDocuments_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwDocuments.ColumnClick
        SortListView(lvwDocuments, e.Column, lvwDocuments.Columns(e.Column), mchLastSortColumn, False)
    End Sub

    ''' <summary>
    ''' Double-click takes the same ShowDocument(False) path as the View Document menu item.
    ''' </summary>
    Private Sub lvwDocuments_DoubleClick(sender As Object, e As System.EventArgs) Handles lvwDocuments.DoubleClick
        ShowDocument(False)
    End Sub

#End Region

    Private Sub lvwUnpaids_Click(sender As System.Object, e As System.EventArgs) Handles lvwUnpaids.Click
        ' The Unpaids list shares the document menu logic. Because it sits outside the Documents
        ' tab, it can also get the change-due-date item.
        ShowPossibleDocumentMenuItems()
    End Sub

    Private Sub lvwUnpaids_DoubleClick(sender As Object, e As System.EventArgs) Handles lvwUnpaids.DoubleClick
        ShowDocument(False)
    End Sub

    ''' <summary>
    ''' Each sort button reloads the Unpaids tab only when it becomes checked, so moving between two
    ''' buttons reloads once, not twice.
    ''' </summary>
    Private Sub rbDocDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbDocDate.CheckedChanged
        If mblnLoading = True Then Exit Sub
        If rbDocDate.Checked Then
            PopulateUnpaidsTab()
        End If
    End Sub

    Private Sub rbDueDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbDueDate.CheckedChanged
        If mblnLoading = True Then Exit Sub
        If rbDueDate.Checked Then
            PopulateUnpaidsTab()
        End If
    End Sub

    Private Sub rbPerfDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPerfDate.CheckedChanged
        If mblnLoading = True Then Exit Sub
        If rbPerfDate.Checked Then
            PopulateUnpaidsTab()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the date sort buttons: skipped during load, and a reload only on becoming
    ''' checked.
    ''' </summary>
    Private Sub rbAccount_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbAccount.CheckedChanged
        If mblnLoading = True Then Exit Sub
        If rbAccount.Checked Then
            PopulateUnpaidsTab()
        End If
    End Sub

    ''' <summary>
    ''' Reloads on both states of the box, once loading has finished.
    ''' </summary>
    Private Sub chkSortDesc_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSortDesc.CheckedChanged
        If mblnLoading = True Then Exit Sub
        PopulateUnpaidsTab()
    End Sub

    ''' <summary>
    ''' Edit and delete need exactly one selected diary row; no selection or several rows disable
    ''' both.
    ''' </summary>
    Private Sub lvwDiary_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lvwDiary.SelectedIndexChanged
        cmsDiaryEditComment.Enabled = False
        cmsDiaryDeleteComment.Enabled = False
        If lvwDiary.SelectedItems.Count = 1 Then
            cmsDiaryEditComment.Enabled = True
            cmsDiaryDeleteComment.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Printing and both viewers are handed off by raising events, so the handlers of
    ''' SendDocumentToPrint, SendDocumentToViewer and SendDocumentToDreamViewer do the work. With no
    ''' handler attached, RaiseEvent does nothing.
    ''' </summary>
    Private Sub PrintDocument(ByVal strDocumentNo As String)
        ' Check the document can be printed/Printed before?
        RaiseEvent SendDocumentToPrint(strDocumentNo)
    End Sub

    Private Sub ViewDocument(ByVal strDocumentNo As String)
        ' Check the document can be viewed
        RaiseEvent SendDocumentToViewer(strDocumentNo)
    End Sub

    Private Sub ViewDreamDocument(ByVal strDocumentNo As String)
        ' Check the document can be viewed
        RaiseEvent SendDocumentToDreamViewer(strDocumentNo)
    End Sub

    Private Sub btnGoURL_Click(sender As System.Object, e As System.EventArgs) Handles btnGoURL.Click
        ' An empty address is ignored. Anything else goes to Process.Start, which opens it with
        ' the shell's default handler, and a failure is reported in a message instead of thrown.
        If txtSummaryURL.Text = "" Then Exit Sub
        Try
            Process.Start(txtSummaryURL.Text)
        Catch ex As Exception
            MessageBox.Show("Your PC cannot open " & txtSummaryURL.Text, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnAllocate_Click(sender As System.Object, e As System.EventArgs) Handles btnAllocate.Click
        ' blnAllocationCreated is passed in False and checked afterwards. The returned message is
        ' always shown, and the aged debt tab reloads only when the flag comes back True.
        Dim blnAllocationCreated As Boolean = False
        Dim strReturn As String = clsDreamExtDLLPosting.CreateAllocationByQuery(blnAllocationCreated, mdl, mstrSelectedLedger, mstrAccount, "")
        MessageBox.Show(strReturn, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
        If blnAllocationCreated Then PopulateAgedDebtTab()
    End Sub

    ''' <summary>
    ''' Produces a statement either as a PDF that is then opened or on screen through
    ''' ShowReportViewer. The date picker's check box chooses the template: checked selects the
    ''' as-at template and passes the picker date as dtAsAt. Either path requires the template file
    ''' to be accessible.
    ''' </summary>
    Private Sub btnStatement_Click(sender As System.Object, e As System.EventArgs) Handles btnStatement.Click

        ' PDFs go into a Statements subfolder of gcPXNL.GeneralUDO, which is created when missing.
        Dim strPDFFolder As String = gcPXNL.GeneralUDO & "Statements\"
        Dim strPDFFilename As String
        Dim dtStatAtDate As DateTime = dtpStatement.Value

        ' Nothing for a DateTime is DateTime.MinValue, so an unchecked picker passes MinValue as
        ' the as-at date.
        Dim dtAsAt As DateTime = Nothing

        ' Work out the report type from the date selection
        Dim strStatType As String
        If dtpStatement.Checked Then
            strStatType = mstrTemplateAsAt
            dtAsAt = dtpStatement.Value
        Else
            strStatType = mstrTemplate
        End If

        ' Check the statement file exists
        If Not ssFileAccessible(strStatType, False) Then
            ' At this point if the file is not there let the user know
            MessageBox.Show("Template file " & strStatType & " is not accessible." & vbCrLf &
                            "Please ask your IT department to resolve this. It is not a " &
                            gstrShortTitle & " fault.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If rbPDF.Checked Then
            If Not ssFolderExists(strPDFFolder) Then
                If Not ssAddFolder(strPDFFolder) Then
                    MessageBox.Show("Failed to create the necessary folder '" & strPDFFolder & "' for statements.",
                                        mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' The name uses the picker date even when its box is unchecked. For example, account
            ' "AB/123" gives "Statement yyyy-MM-dd AB-123.pdf", because slashes cannot appear in
            ' file names. A second run for the same date and account targets the same file.
            strPDFFilename = strPDFFolder & "Statement " & Format(dtStatAtDate, "yyyy-MM-dd") & " " & Replace(mstrAccount, "/", "-") & ".pdf"

            Dim rvStat As New ReportViewer
            rvStat.LocalReport.ReportPath = strStatType
            ' Add the dataset and any other Report view parameters

            Dim objProViewerControl As New clsProViewerControl(mdl)
            ' The PDF is opened only when the dataset was attached and rendering succeeded; a
            ' False from either step opens nothing and shows no message here.
            If objProViewerControl.AddStatementDataSetToReportViewer(rvStat, dtStatAtDate, mstrSelectedLedger, mstrAccount, mdl.DefaultTranType, mdl.HomeCurrency, mstrAccountCurrency, "P", dtAsAt, mstrSelectedPostingNom) Then
                If objProViewerControl.RenderReportAsPDF(rvStat, strPDFFilename) Then
                    ' Open the statement
                    Try
                        Process.Start(strPDFFilename)
                    Catch ex As Exception
                        MessageBox.Show("Your PC cannot open " & strPDFFilename, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            End If

            objProViewerControl = Nothing

            ' In test mode a statement comment with the PDF path is recorded whether or not
            ' rendering succeeded.
            If mdl.TestMode Then
                clsProactisComments.AddStatementComment(mdl, "E", "nobody", dtStatAtDate, dtAsAt, mstrSelectedLedger, mstrAccount, mstrAccountCurrency, strPDFFilename)
            End If

            rvStat = Nothing
        Else
            ' Just send it to the screen at the moment...
            ShowReportViewer(mdl, strStatType, "", dtStatAtDate, mstrSelectedLedger, mstrAccount, mdl.DefaultTranType, mdl.HomeCurrency, mstrAccountCurrency, "P", dtAsAt, 0, "", False, mstrSelectedPostingNom)
        End If

    End Sub

    Private Sub btnDocsRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnDocsRefresh.Click
        PopulateDocumentsTab()
    End Sub

    ''' <summary>
    ''' Hides both aged debt tree menu items and disables messaging before any tab-specific
    ''' handling.
    ''' </summary>
    Private Sub ShowPossibleAgedDebtTreeMenuItems()
        ' Tree View
        cmsAgedDebtTreeViewProactisDocument.Visible = False
        cmsAgedDebtTreeViewDreamDocument.Visible = False
        cmsDocumentsMessaging.Enabled = False

        If tabMain.SelectedTab.Name = tpDocuments.Name Then
        End If
    End Sub

    ''' <summary>
    ''' The two tree menu items differ only in the flag passed to ShowDocument, which picks the
    ''' viewer.
    ''' </summary>
    Private Sub cmsAgedDebtTreeViewProactisDocument_Click(sender As Object, e As System.EventArgs) Handles cmsAgedDebtTreeViewProactisDocument.Click
        ShowDocument(False)
    End Sub

    Private Sub cmsAgedDebtTreeViewDreamDocument_Click(sender As Object, e As System.EventArgs) Handles cmsAgedDebtTreeViewDreamDocument.Click
        ShowDocument(True)
    End Sub

    ''' <summary>
    ''' Resets the document context menu. The change-due-date item and its separator then show only
    ''' outside the Documents tab, which in practice means the Unpaids list, and only when
    ''' mblnDreamPostingPossible is set.
    ''' </summary>
    Private Sub ShowPossibleDocumentMenuItems()
        ' Documents
        cmsDocumentsMessaging.Enabled = False
        cmsDocumentsChangeDueDate.Visible = False
        sepChangeDueDate.Visible = False

        If tabMain.SelectedTab.Name = tpDocuments.Name Then
        Else
            cmsDocumentsChangeDueDate.Visible = mblnDreamPostingPossible
            sepChangeDueDate.Visible = mblnDreamPostingPossible
        End If

    End Sub

    ''' <summary>
    ''' A cancelled form returns the ssUserCancelledString marker and stops here. Any other text is
    ''' stored against the document by AddDunningComment.
    ''' </summary>
    Private Sub cmsDocumentsNewComment_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsNewComment.Click
        Dim strDocNo As String = GetDocumentNumber()
        Dim strReturn As String = clsCommonForms.ShowSeparateCommentsForm(False, False, strDocNo, 0, 0, "", False, False, "", 0)
        If strReturn = ssUserCancelledString() Then Exit Sub
        clsProactisComments.AddDunningComment(mdl, strDocNo, strReturn)
    End Sub

    Private Sub cmsDocumentsViewComments_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsViewComments.Click
        Dim strDocNo As String = GetDocumentNumber()
        ' Opens the comments viewer for the document from GetDocumentNumber, the same lookup the
        ' other document menu items use.
        clsCommonForms.ShowDocumentCommentsViewer(mdl, strDocNo, 0, False, True, "R", False)
    End Sub

    Private Sub cmsDocumentsViewDocument_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsViewDocument.Click
        ShowDocument(False)
    End Sub

    Private Sub cmsDocumentsReprint_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsReprint.Click
        ' Reprint goes through PrintDocument, so it only raises SendDocumentToPrint.
        Dim strDocNo As String = GetDocumentNumber()
        PrintDocument(strDocNo)
    End Sub

    Private Sub cmsDocumentsMessaging_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsMessaging.Click
    End Sub

    Private Sub cmsDocumentsChangeDueDate_Click(sender As Object, e As System.EventArgs) Handles cmsDocumentsChangeDueDate.Click
        Dim strDocNo As String = GetDocumentNumber()
        ' The dialog's date is passed on as returned. The Unpaids tab reloads only when
        ' ChangeDreamDocument reports success.
        Dim dtReply As DateTime = clsCommonForms.ShowSelectDateDialog("Enter Due Date")
        If clsDreamExtDLLPosting.ChangeDreamDocument(mdl, strDocNo, dtReply, gcPXNL.DebugLog) Then
            PopulateUnpaidsTab()
        End If
    End Sub

    Private Sub cmsDiaryNewComment_Click(sender As Object, e As System.EventArgs) Handles cmsDiaryNewComment.Click
        ' The comments form returns True when it saved something; only then is the user told and
        ' the diary reloaded.
        If clsCommonForms.ShowAccountCommentsForm(mdl, mstrSelectedLedger, mstrAccount, "New", "", "") Then
            MessageBox.Show("Comment added.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
            PopulateDiaryTab()
        End If
    End Sub

    Private Sub cmsDiaryEditComment_Click(sender As Object, e As System.EventArgs) Handles cmsDiaryEditComment.Click
        If lvwDiary.SelectedItems.Count = 0 Then Exit Sub
        ' A diary row is identified by its user in column 3 and its comment date in column 5, read
        ' as displayed text.
        Dim strUser As String = lvwDiary.SelectedItems.Item(0).SubItems.Item(3).Text
        Dim strDate As String = lvwDiary.SelectedItems.Item(0).SubItems.Item(5).Text
        If clsCommonForms.ShowAccountCommentsForm(mdl, mstrSelectedLedger, mstrAccount, "Edit", strUser, strDate) Then
            MessageBox.Show("Comment amended.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
            PopulateDiaryTab()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected comment by account, ledger, company, date text and user. The connection
    ''' is opened before the Try, so a failure to open leaves this handler with an exception.
    ''' </summary>
    Private Sub cmsDiaryDeleteComment_Click(sender As Object, e As System.EventArgs) Handles cmsDiaryDeleteComment.Click
        If lvwDiary.SelectedItems.Count = 0 Then Exit Sub
        Dim strUser As String = lvwDiary.SelectedItems.Item(0).SubItems.Item(3).Text
        Dim strDate As String = lvwDiary.SelectedItems.Item(0).SubItems.Item(5).Text
        Dim intDeleted As Int32
        Dim strSQL As String
        Dim cnADO As New SqlClient.SqlConnection
        cnADO.ConnectionString = mdl.ConnectString
        cnADO.Open()
        Try
            strSQL = "DELETE FROM DSDBA.ACCOUNT_COMMENTS" & vbNewLine
            strSQL = strSQL & " WHERE ACCOUNT = @Account" & vbNewLine
            strSQL = strSQL & " AND LEDGER = @Ledger" & vbNewLine
            strSQL = strSQL & " AND COMPANY = @Company" & vbNewLine
            strSQL = strSQL & " AND COMMENT_DATE = @CommentDate" & vbNewLine
            strSQL = strSQL & " AND USERID = @UserId" & vbNewLine
            Dim cmADO As New SqlClient.SqlCommand(strSQL, cnADO)
            cmADO.Parameters.AddWithValue("@Account", mstrAccount)
            cmADO.Parameters.AddWithValue("@Ledger", mstrSelectedLedger)
            cmADO.Parameters.AddWithValue("@Company", mdl.CompanyCode)
            ' The date is sent as the list's text, leaving SQL Server to convert it when comparing
            ' with COMMENT_DATE.
            cmADO.Parameters.AddWithValue("@CommentDate", strDate)
            cmADO.Parameters.AddWithValue("@UserId", strUser)
            intDeleted = cmADO.ExecuteNonQuery
            ' Only a delete of exactly one row reports success and refreshes the diary; zero or
            ' several matched rows show nothing.
            If intDeleted = 1 Then
                MessageBox.Show("Comment deleted.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Information)
                PopulateDiaryTab()
            End If
        Catch ex As Exception
            MessageBox.Show("The comment could not be deleted." & vbCrLf & ex.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cnADO.Close()
    End Sub

    Private Sub cmsDiarySaveToExcel_Click(sender As Object, e As System.EventArgs) Handles cmsDiarySaveToExcel.Click
        ' Exports the diary through clsGridToExcel. Rows are fetched again from the database
        ' rather than copied from lvwDiary, and the list is checked only to skip an empty export.
        ' Start, set data and generate each must succeed before the next runs.
        If lvwDiary.Items.Count = 0 Then Exit Sub
        Dim ds As DataSet = clsProactisDatasets.GetDiaryEntries(mdl.ConnectString, mdl.CompanyCode, mstrSelectedLedger, mstrAccount, True)

        If Not (ds Is Nothing) Then
            Dim objGridToExcel As New clsGridToExcel
            objGridToExcel.AppAndVersion = mdl.AppAndVersion(2)
            objGridToExcel.HostAppAndVersion4 = mdl.AppAndVersion(4)
            objGridToExcel.FileName = "Diary Log"
            objGridToExcel.SheetName = "Diary Log"
            If objGridToExcel.StartReport(mdl, gcUO.AlwaysUseNewWorkbookOnDump) Then
                If objGridToExcel.SetData(ds, "0.00") Then
                    objGridToExcel.GenerateReport(mdl.TestMode, gcUO.Suffix, gcUO.SaveFormat, "", False, False, False, False, "Diary entries for account " & mstrAccount & " on ledger " & mstrSelectedLedger, False, False, True, False, False, 0.0F, False, "")
                End If
            End If
            objGridToExcel = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Forgets the current account and, when blnAndLedger is True, the ledger and posting nominal
    ''' too. It then resets the title and blanks the tabs via ClearDetails. The summary layout
    ''' passes False so the selected ledger survives.
    ''' </summary>
    Private Sub ClearAccount(blnAndLedger As Boolean)

        mstrAccount = ""
        mstrAccountName = ""

        If blnAndLedger Then
            mstrSelectedLedger = ""
            mstrSelectedPostingNom = ""
        End If

        Me.Text = "Account Enquiry"
        Me.Refresh()
        ClearDetails()
    End Sub

    ''' <summary>
    ''' Blanks the per-account display: text boxes placed directly on Summary or one GroupBox deep,
    ''' the list views, the diary heading, and text and combo boxes inside Comments group boxes.
    ''' Controls nested deeper than one group box are not reached.
    ''' </summary>
    Private Sub ClearDetails()
        Dim ctlControl As Control

        ' Summary
        For Each ctlControl In tpSummary.Controls
            If TypeOf ctlControl Is TextBox Then
                CType(ctlControl, TextBox).Text = String.Empty
            End If
            If TypeOf ctlControl Is GroupBox Then
                For Each ctlGBControl As Control In ctlControl.Controls
                    If TypeOf ctlGBControl Is TextBox Then
                        CType(ctlGBControl, TextBox).Text = String.Empty
                    End If
                Next
            End If
        Next

        ' Turnover
        lvwTurnover.Items.Clear()

        ' Documents
        lvwDocuments.Items.Clear()

        ' Unpaids
        lvwUnpaids.Items.Clear()

        ' Diary
        lblDiaryHeading.Text = "Diary for Account:"
        lvwDiary.Items.Clear()

        ' Items
        lvwItems.Items.Clear()

        ' Comments
        For Each ctlControl In tpComments.Controls
            If TypeOf ctlControl Is GroupBox Then
                For Each ctlGBControl As Control In ctlControl.Controls
                    If TypeOf ctlGBControl Is TextBox Then
                        CType(ctlGBControl, TextBox).Text = String.Empty
                    End If
                    If TypeOf ctlGBControl Is ComboBox Then
                        ' SelectedIndex -1 leaves each combo with no selection rather than its
                        ' first item.
                        CType(ctlGBControl, ComboBox).SelectedIndex = -1
                    End If
                Next
            End If
        Next

        ' Resetting this lets txtAccountSearch_TextChanged skip clearing until another account is
        ' loaded.
        mblnAccountLoaded = False
    End Sub

    Private Sub KeyUpHandler(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = True
        ' F5 reloads the displayed account through DisplayAccount(True); selecting from the
        ' account list passes False.
        If e.KeyCode = Keys.F5 Then
            DisplayAccount(True)
        End If
    End Sub

End Class
