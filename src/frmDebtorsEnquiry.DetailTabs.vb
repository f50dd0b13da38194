Imports System.Data.SqlClient

Imports FenbeNix.Common
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.Net

''' <summary>
''' Each of these delegates takes a single document number as text.
''' </summary>
Public Delegate Sub SendDocumentToPrintEventHandler(ByVal strDocumentNo As String)
Public Delegate Sub SendDocumentToViewerEventHandler(ByVal strDocumentNo As String)
Public Delegate Sub SendDocumentToDreamViewerEventHandler(ByVal strDocumentNo As String)

Partial Public Class frmDebtorsEnquiry
	Inherits FenbeNix.Net.frmMasterWorkForm

#Region "Class Level Declarations"

	''' <summary>
	''' This container is disposed in Dispose only when it has been created.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' This is how many days back the documents tab looks outside debtors mode. With 30, only
	''' documents dated on or after the day 30 days before today are listed.
	''' </summary>
	Private mintDocDays As Int16
	''' <summary>
	''' When True, each open item gets the earliest performance date for its ledger and account.
	''' Otherwise PERF_DATE is NULL, so the unpaid items column shows blank and sorting by it orders
	''' nothing.
	''' </summary>
	Private mblnIncPerf As Boolean
	''' <summary>
	''' This is set each time DatabaseLogon is assigned.
	''' </summary>
	Private mblnDreamPostingPossible As Boolean
	Private mstrAppURLStem As String = "accountenquiry"
	''' <summary>
	''' Both template paths are resolved once, when the form is constructed, so a changed setting
	''' reaches only forms created later.
	''' </summary>
	Private mstrTemplate As String = modMain.TemplatePath(My.Settings.StatementTemplate)
	Private mstrTemplateAsAt As String = modMain.TemplatePath(My.Settings.StatementAsAtTemplate)
	''' <summary>
	''' The summary tab sets this from the account row, with a null currency read as home currency.
	''' </summary>
	Private mstrAccountCurrency As String
	''' <summary>
	''' Empty means the aged debt tab takes every nominal. Any other value limits it to open items
	''' posted to that nominal.
	''' </summary>
	Private mstrSelectedPostingNom As String = ""
	Private mblnLoadingDebts As Boolean
	Private mchLastSortColumn As ColumnHeader

#End Region

	Public Sub New()
		' The designer's defaults must not start the ledger handlers before the logon is set.
		mblnLoading = True
		InitializeComponent()
		' Key presses reach the form before the focused control, so KeyUpHandler sees keys typed
		' anywhere on the form.
		KeyPreview = True
		AddHandler Load, AddressOf Me_Load
		' Shown fires once, the first time the form is displayed, not each time it is reactivated.
		AddHandler Shown, AddressOf frmDebtorsEnquiry_Activated
		AddHandler FormClosing, AddressOf Me_FormClosing
		AddHandler KeyUp, AddressOf KeyUpHandler
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Public Property DatabaseLogon() As clsDatabaseLogon
		Get
			Return mdl
		End Get
		Set(ByVal value As clsDatabaseLogon)
			' Every query on the form reads its connection string, company and currencies from
			' this logon, so it must be set before the form loads data.
			mdl = value
			' Allocation, statements and due dates go through the Dream posting DLL, so they are
			' offered only where its program folder can be found.
			mblnDreamPostingPossible = (clsDreamExtDLLPosting.GetDreamPath(False) <> "")
		End Set
	End Property

#Region "Private Functions/Subs"

	' Runs a query for the selected account and hands back its rows; errors are shown only in
	' test mode, as the summary tab does.
	Private Function GetAccountRows(ByVal strSQL As String, ByVal ParamArray objParams() As Object) As DataRowCollection
		Dim dstLookup As New DataSet("dsLookup")
		Try
			' Using closes the connection even when Fill throws.
			Using conLookup As New SqlConnection(mdl.ConnectString)
				Dim comLookup As New SqlCommand(strSQL, conLookup)
				' These three parameters are added to every query, whether or not the statement
				' uses them.
				comLookup.Parameters.AddWithValue("@Company", mdl.CompanyCode)
				comLookup.Parameters.AddWithValue("@Ledger", mstrSelectedLedger)
				comLookup.Parameters.AddWithValue("@Account", mstrAccount)
				' The extra arguments are name and value pairs. ("@Module", "SA") adds a parameter
				' @Module with the value "SA".
				For intParam As Integer = 0 To objParams.Length - 1 Step 2
					comLookup.Parameters.AddWithValue(CStr(objParams(intParam)), objParams(intParam + 1))
				Next
				Dim dadLookup As New SqlDataAdapter(comLookup)
				dadLookup.Fill(dstLookup, "Lookup")
			End Using
		Catch excError As Exception
			If mdl.TestMode Then
				MessageBox.Show(excError.Message)
			End If
			' On error an empty row collection comes back, so each caller's For Each loop does
			' nothing and its list stays cleared.
			Return New DataTable().Rows
		End Try
		Return dstLookup.Tables(0).Rows
	End Function

	Private Shared Function FormatDate(ByVal objDate As Object) As String
		' Null dates, such as a missing due or performance date, show as blank rather than failing
		' the Format call.
		If IsDBNull(objDate) Then Return ""
		Return Format(objDate, "dd/MM/yyyy")
	End Function

	' The open (unpaid) items of the Dream ledger: part allocated items ('Z') count their
	' unallocated share, paid items ('P') are left out.
	Private Function GetOpenItemsSQL(ByVal blnWholeLedger As Boolean) As String
		Dim strSQL As String = "SELECT D.ACCOUNT, D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR) AS DREAM_DOC,"
		strSQL = strSQL & vbNewLine & " ISNULL(PD.DOCUMENT_NO, '') AS DOCUMENT_NO, D.DOCDATE, D.DUEDATE,"
		' A part allocated item counts only its unallocated share, converted back to home
		' currency. With VALUE 100, ACCCURRENCY 120 and UNALLOCATED 30, HOME_VALUE is 100 × 30 /
		' 120 = 25.
		strSQL = strSQL & vbNewLine & " CASE D.DETAILSTATUS WHEN 'Z' THEN D.VALUE * (D.UNALLOCATED / D.ACCCURRENCY) ELSE D.VALUE END AS HOME_VALUE,"
		strSQL = strSQL & vbNewLine & " CASE D.DETAILSTATUS WHEN 'Z' THEN D.UNALLOCATED ELSE D.ACCCURRENCY END AS ACC_VALUE,"
		strSQL = strSQL & vbNewLine & " ISNULL(M.CURRENCY, @HomeCurrency) AS CURRENCY, D.DETAILSTATUS,"
		If mblnIncPerf Then
			' MIN takes the earliest performance date found for the item's account. It is the same
			' for every item of that account.
			strSQL = strSQL & vbNewLine & " (SELECT MIN(P.PERF_DATE) FROM SQSDBA.V_PERF_DATE P WHERE P.LEDGER = D.LEDGER AND P.ACCOUNT = D.ACCOUNT) AS PERF_DATE"
		Else
			strSQL = strSQL & vbNewLine & " NULL AS PERF_DATE"
		End If
		strSQL = strSQL & vbNewLine & " FROM SQSDBA.D_DETAILS D"
		strSQL = strSQL & vbNewLine & " INNER JOIN SQSDBA.M_DOCUMENT M ON M.COMPANYCODE = D.COMPANYCODE AND M.DOCTYPE = D.DOCTYPE AND M.DOCNUM = D.DOCNUM"
		' Through the left join, a Dream document with no matching Proactis document still
		' appears, with DOCUMENT_NO as ''.
		strSQL = strSQL & vbNewLine & " LEFT JOIN DSDBA.DOCUMENTS PD ON PD.COMPANY = D.COMPANYCODE AND PD.DOCUMENT_NO = D.DOCTYPE + CAST(D.DOCNUM AS VARCHAR)"
		If blnWholeLedger Then
			' The whole ledger query filters on @SearchLedger and ignores @Ledger and @Account.
			strSQL = strSQL & vbNewLine & " WHERE D.COMPANYCODE = @Company AND D.LEDGER = @SearchLedger"
		Else
			strSQL = strSQL & vbNewLine & " WHERE D.COMPANYCODE = @Company AND D.LEDGER = @Ledger AND D.ACCOUNT = @Account"
		End If
		strSQL = strSQL & vbNewLine & " AND D.TRANTYPE = @TranType AND D.DETAILSTATUS <> 'P'"
		Return strSQL
	End Function

	Private Sub PopulateAgedDebtTab()
		Dim strSQL As String
		' Home values are used when the box is ticked, or when it is disabled because the account
		' is already in home currency.
		Dim strValueColumn As String = If(chkHomeCurrency.Checked OrElse Not chkHomeCurrency.Enabled, "HOME_VALUE", "ACC_VALUE")
		Dim strBands() As String = {"Current", "1 month", "2 months", "3 months", "4 months and older"}
		Dim dblTotals(4) As Double
		Dim intBand As Integer

		' The tree is cleared and the buttons disabled first, so with no account selected they
		' stay off.
		tvAgedDebt.Nodes.Clear()
		btnAllocate.Enabled = False
		btnStatement.Enabled = False
		dtpStatement.Enabled = False
		If mstrAccount = "" Then Exit Sub

		For intBand = 0 To 4
			tvAgedDebt.Nodes.Add(strBands(intBand))
		Next

		strSQL = GetOpenItemsSQL(False)
		If mstrSelectedPostingNom <> "" Then
			strSQL = strSQL & vbNewLine & " AND D.NOMINAL = @Nominal"
		End If
		strSQL = strSQL & vbNewLine & " ORDER BY D.DOCDATE"

		' @Nominal is always supplied, even as "", and the SQL uses it only when the filter line
		' was added.
		For Each dtrDebt As DataRow In GetAccountRows(strSQL, "@HomeCurrency", mdl.HomeCurrency, "@TranType", mdl.DefaultTranType, "@Nominal", mstrSelectedPostingNom)
			' DateDiff counts month boundaries crossed, and the result is clamped to 0–4. A
			' document dated 20 January and viewed on 3 March falls in band 2, "2 months". Future
			' dates go to "Current", and anything 4 or more months back goes to the last band.
			intBand = Math.Min(Math.Max(CInt(DateDiff(DateInterval.Month, CDate(dtrDebt("DOCDATE")), Date.Today)), 0), 4)
			dblTotals(intBand) += CDbl(dtrDebt(strValueColumn))
			' Dream documents raised from a Proactis document carry its number; the others are "Doc:X".
			With tvAgedDebt.Nodes(intBand).Nodes.Add(dtrDebt("DREAM_DOC") & "  " & FormatDate(dtrDebt("DOCDATE")) & "  " & Format(dtrDebt(strValueColumn), "#,##0.00") & " " & If(strValueColumn = "HOME_VALUE", mdl.HomeCurrency, dtrDebt("CURRENCY")))
				' ShowDocument opens the Dream document by this node name.
				.Name = dtrDebt("DREAM_DOC")
				' The four character "Doc:" prefix is what GetDocumentNumber strips with Mid(...,
				' 5).
				.Tag = "Doc:" & If(dtrDebt("DOCUMENT_NO") = "", "X", dtrDebt("DOCUMENT_NO"))
			End With
		Next

		For intBand = 0 To 4
			' Each band heading is rewritten with its total once all rows have been added.
			tvAgedDebt.Nodes(intBand).Text = strBands(intBand) & ": " & Format(dblTotals(intBand), "#,##0.00")
		Next
		tvAgedDebt.ExpandAll()

		btnAllocate.Enabled = True
		btnStatement.Enabled = True
		dtpStatement.Enabled = True
	End Sub

	Private Sub PopulateDocumentsTab()
		Dim strSQL As String

		lvwDocuments.Items.Clear()
		If mstrAccount = "" Then Exit Sub

		strSQL = "SELECT D.DOCUMENT_NO, D.DOCUMENT_DATE, D.HOME_NET_VALUE, D.DOCUMENT_NET_VALUE, D.DOCUMENT_TYPE,"
		' The status description is shown when DOC_STATUS has one; otherwise the raw status code
		' is shown.
		strSQL = strSQL & vbNewLine & " ISNULL(S.DESCRIPTION, D.STATUS) AS STATUS_NAME"
		strSQL = strSQL & vbNewLine & " FROM DSDBA.DOCUMENTS D"
		strSQL = strSQL & vbNewLine & " LEFT JOIN DSDBA.DOC_STATUS S ON S.STATUS = D.STATUS"
		strSQL = strSQL & vbNewLine & " WHERE D.COMPANY = @Company AND D.LEDGER = @Ledger AND D.ACCOUNT = @Account"
		If chkDebtorsMode.Checked Then
			' Debtors mode lists the documents posted to the ledger, whatever their age.
			strSQL = strSQL & vbNewLine & " AND D.POSTED_DATE IS NOT NULL"
		Else
			strSQL = strSQL & vbNewLine & " AND D.DOCUMENT_DATE >= @FromDate"
			If Not chkIncUADocuments.Checked Then
				strSQL = strSQL & vbNewLine & " AND D.STATUS <> 'UA'"
			End If
		End If
		strSQL = strSQL & vbNewLine & " ORDER BY D.DOCUMENT_DATE DESC, D.DOCUMENT_NO"

		' @FromDate is passed in debtors mode too, where the SQL does not use it.
		For Each dtrDocument As DataRow In GetAccountRows(strSQL, "@FromDate", Date.Today.AddDays(-mintDocDays))
			With lvwDocuments.Items.Add(CStr(dtrDocument("DOCUMENT_NO")))
				.SubItems.Add(FormatDate(dtrDocument("DOCUMENT_DATE")))
				.SubItems.Add(Format(dtrDocument("HOME_NET_VALUE"), "#,##0.00"))
				.SubItems.Add(Format(dtrDocument("DOCUMENT_NET_VALUE"), "#,##0.00"))
				.SubItems.Add(CStr(dtrDocument("DOCUMENT_TYPE")))
				.SubItems.Add(CStr(dtrDocument("STATUS_NAME")))
			End With
		Next
	End Sub

	Private Sub PopulateUnpaidsTab()
		Dim strSQL As String

		lvwUnpaids.Items.Clear()
		' The summary lists the whole ledger; otherwise an account must be selected.
		If Not chkDebtorsSummary.Checked AndAlso mstrAccount = "" Then Exit Sub

		' With the summary ticked, the open items of the whole search ledger are listed instead of
		' one account's.
		strSQL = GetOpenItemsSQL(chkDebtorsSummary.Checked)
		If rbDueDate.Checked Then
			strSQL = strSQL & vbNewLine & " ORDER BY D.DUEDATE"
		ElseIf rbPerfDate.Checked Then
			strSQL = strSQL & vbNewLine & " ORDER BY PERF_DATE"
		ElseIf rbAccount.Checked Then
			strSQL = strSQL & vbNewLine & " ORDER BY D.ACCOUNT"
		Else
			strSQL = strSQL & vbNewLine & " ORDER BY D.DOCDATE"
		End If
		' DESC is appended to whichever ORDER BY was chosen, so it reverses that one sort column.
		If chkSortDesc.Checked Then strSQL = strSQL & " DESC"

		For Each dtrDebt As DataRow In GetAccountRows(strSQL, "@HomeCurrency", mdl.HomeCurrency, "@TranType", mdl.DefaultTranType, "@SearchLedger", mstrSearchLedger)
			With lvwUnpaids.Items.Add(CStr(dtrDebt("ACCOUNT")))
				.SubItems.Add(CStr(dtrDebt("DREAM_DOC")))
				.SubItems.Add(FormatDate(dtrDebt("DOCDATE")))
				.SubItems.Add(FormatDate(dtrDebt("DUEDATE")))
				.SubItems.Add(Format(dtrDebt("HOME_VALUE"), "#,##0.00"))
				.SubItems.Add(Format(dtrDebt("ACC_VALUE"), "#,##0.00"))
				.SubItems.Add(CStr(dtrDebt("CURRENCY")))
				.SubItems.Add(CStr(dtrDebt("DETAILSTATUS")))
				.SubItems.Add(FormatDate(dtrDebt("PERF_DATE")))
			End With
		Next
	End Sub

	Private Sub PopulateDiaryTab()
		lvwDiary.Items.Clear()
		lblDiaryHeading.Text = "Diary for Account: " & mstrAccount
		If mstrAccount = "" Then Exit Sub

		Dim dstDiary As DataSet = clsProactisDatasets.GetDiaryEntries(mdl.ConnectString, mdl.CompanyCode, mstrSelectedLedger, mstrAccount, True)
		' A Nothing dataset leaves the diary list empty.
		If dstDiary Is Nothing Then Exit Sub
		For Each dtrDiary As DataRow In dstDiary.Tables(0).Rows
			' The comment date is reused in three formats below.
			Dim dtComment As Date = CDate(dtrDiary("COMMENT_DATE"))
			' The first line of the comment describes it.
			With lvwDiary.Items.Add(Split(CStr(dtrDiary("COMMENTS")), vbLf)(0).TrimEnd(ChrW(13)))
				.SubItems.Add(Format(dtComment, "dd/MM/yyyy"))
				.SubItems.Add(Format(dtComment, "HH:mm"))
				.SubItems.Add(CStr(dtrDiary("USERID")))
				.SubItems.Add(CStr(dtrDiary("COMMENTS")))
				' The full date and time identify the comment when it is edited or deleted.
				.SubItems.Add(Format(dtComment, "yyyy-MM-dd HH:mm:ss"))
			End With
		Next
	End Sub

	Private Sub PopulateItemsTab()
		Dim strSQL As String

		lvwItems.Items.Clear()
		If mstrAccount = "" Then Exit Sub

		strSQL = "SELECT AI.ITEM_ID, ISNULL(MI.DESCRIPTION, '') AS DESCRIPTION, MI.RETAIL_PRICE, AI.ITEM_PRICE,"
		strSQL = strSQL & vbNewLine & " AI.LEAD_TIME, AI.PREFERENCE, AI.EFFECTIVE_FROM, ISNULL(AI.ITEM_REFERENCE, '') AS ITEM_REFERENCE"
		strSQL = strSQL & vbNewLine & " FROM DSDBA.ACCOUNT_ITEMS AI"
		strSQL = strSQL & vbNewLine & " LEFT JOIN DSDBA.MODULE_ITEMS MI ON MI.COMPANY = AI.COMPANY AND MI.ITEM_ID = AI.ITEM_ID AND MI.MODULE = @Module"
		strSQL = strSQL & vbNewLine & " WHERE AI.COMPANY = @Company AND AI.LEDGER = @Ledger AND AI.ACCOUNT = @Account"
		strSQL = strSQL & vbNewLine & " ORDER BY AI.ITEM_ID, AI.EFFECTIVE_FROM"

		' Items are matched against the purchase module or the sales module, following the ledger
		' type option.
		For Each dtrItem As DataRow In GetAccountRows(strSQL, "@Module", If(rbPurchase.Checked, "PU", "SA"))
			With lvwItems.Items.Add(CStr(dtrItem("ITEM_ID")))
				.SubItems.Add(CStr(dtrItem("DESCRIPTION")))
				.SubItems.Add(Format(dtrItem("RETAIL_PRICE"), "#,##0.00"))
				.SubItems.Add(Format(dtrItem("ITEM_PRICE"), "#,##0.00"))
				.SubItems.Add(dtrItem("LEAD_TIME").ToString)
				.SubItems.Add(dtrItem("PREFERENCE").ToString)
				.SubItems.Add(FormatDate(dtrItem("EFFECTIVE_FROM")))
				.SubItems.Add(CStr(dtrItem("ITEM_REFERENCE")))
			End With
		Next
	End Sub

	Private Sub PopulateCommentsTab()
		Dim strSQL As String = "SELECT ISNULL(COMMENTS, '') AS COMMENTS"
		' This builds eight columns, REFERENCE_1 to REFERENCE_8, each null-safe.
		For intRef As Integer = 1 To 8
			strSQL = strSQL & ", ISNULL(REFERENCE_" & intRef & ", '') AS REFERENCE_" & intRef
		Next
		strSQL = strSQL & vbNewLine & " FROM DSDBA.ACCOUNTS WHERE COMPANY = @Company AND LEDGER = @Ledger AND ACCOUNT = @Account"

		' The key matches at most one account row here. When none is found, the comment and
		' reference boxes keep their previous text.
		For Each dtrAccount As DataRow In GetAccountRows(strSQL)
			txtAccountComments.Text = CStr(dtrAccount("COMMENTS"))
			For intRef As Integer = 1 To 8
				' The text boxes are found by name inside gbReferences, so txtRef1 to txtRef8 must
				' exist there.
				gbReferences.Controls("txtRef" & intRef).Text = CStr(dtrAccount("REFERENCE_" & intRef))
			Next
		Next
	End Sub

	' The account references are shown as plain text boxes under their numbers.
	Private Sub SetUpRefFields()
		For intRef As Integer = 1 To 8
			gbReferences.Controls("lblRef" & intRef).Text = "Reference " & intRef
			gbReferences.Controls("txtRef" & intRef).Visible = True
			gbReferences.Controls("cboRef" & intRef).Visible = False
		Next
	End Sub

	' The document number of the selected row on the active tab, or "" when there is none. A ledger
	' document posted from a Proactis document has that document's number.
	Private Function GetDocumentNumber() As String
		If tabMain.SelectedTab Is tpAgedDebt Then
			If tvAgedDebt.SelectedNode Is Nothing OrElse tvAgedDebt.SelectedNode.Tag Is Nothing Then Return ""
			' A tag of "Doc:INV123" gives "INV123". An aged debt item with no linked document
			' gives "X".
			Return Mid(CStr(tvAgedDebt.SelectedNode.Tag), 5)
		End If
		If tabMain.SelectedTab Is tpUnpaids Then
			If lvwUnpaids.SelectedItems.Count = 0 Then Return ""
			' Sub-item 1 holds DREAM_DOC in the unpaid items list.
			Return lvwUnpaids.SelectedItems(0).SubItems(1).Text
		End If
		' Any tab other than aged debt and unpaid items reads the selection in the documents list.
		If lvwDocuments.SelectedItems.Count = 0 Then Return ""
		Return lvwDocuments.SelectedItems(0).Text
	End Function

	Private Sub ShowDocument(ByVal blnDreamDocument As Boolean)
		If blnDreamDocument Then
			' Dream documents are always taken from the aged debt tree's selected node, whatever
			' tab is active.
			If tvAgedDebt.SelectedNode IsNot Nothing Then ViewDreamDocument(tvAgedDebt.SelectedNode.Name)
		Else
			ViewDocument(GetDocumentNumber())
		End If
	End Sub

#End Region

End Class
