' Handles the ledger and account selection part of the account enquiry form and loads the chosen
' account's summary and turnover. PopulateLedgers fills the ledger combo and restores the ledger
' saved for the current sales or purchase mode. SearchForAccounts or PopulateDebtors then fill
' lvwAccountList for mstrSearchLedger. DisplayAccount loads each tab for the account keyed by
' mstrSelectedLedger and mstrAccount, which must be set first. When mdl.DreamVersion is zero, the
' queries use the DSDBA tables, which are also keyed by company; any other value uses the SQSDBA
' tables, which have no company key.
Imports System.Data.SqlClient

Imports FenbeNix.Common
Imports FenbeNix.Net

Partial Public Class frmDebtorsEnquiry
    Inherits FenbeNix.Net.frmMasterWorkForm

#Region "Class Level Declarations"

	''' <summary>
	''' Supplies the connection string, company code, home currency, version number and the
	''' application title used by every query and message here.
	''' </summary>
	Private mdl As clsDatabaseLogon
	''' <summary>
	''' Ledger code used by the account searches. "ALL" means every ledger of the current type, and
	''' an empty value makes PopulateDebtors refuse to run.
	''' </summary>
	Private mstrSearchLedger As String
	Private mstrSelectedLedger As String
	Private mstrAccount As String
	''' <summary>
	''' These two flags decide whether PopulateDocumentTypes offers the sales order and sales
	''' invoice/credit entries.
	''' </summary>
	Private mblnSeeSO As Boolean
	Private mblnSeeSI As Boolean
	''' <summary>
	''' Appears only in the form caption that DisplayAccount builds.
	''' </summary>
	Private mstrAccountName As String
	''' <summary>
	''' True only while PopulateLedgers refills the ledger combo. It is cleared before the saved
	''' ledger is reselected.
	''' </summary>
	Private mblnLoading As Boolean
	''' <summary>
	''' Set at the end of DisplayAccount once every tab has loaded. If a tab load throws, it is not
	''' set.
	''' </summary>
	Private mblnAccountLoaded As Boolean

#End Region

#Region "Private Functions/Subs"

	''' <summary>
	''' With a zero DreamVersion, the checkbox is hidden and its state is left as it was. Otherwise
	''' the saved registry choice is restored only when blnAllow is true. Any exception, such as a
	''' saved value that Convert.ToBoolean cannot parse, is swallowed and leaves the box unchecked.
	''' </summary>
	Private Sub AllowDebtorsMode(ByVal blnAllow As Boolean)
		Try
			If mdl.DreamVersion = 0 Then
				' Liberty - we don't have Debtors Mode
				chkDebtorsMode.Visible = False
				Exit Sub
			End If

			' Unchecking first ensures a disallowed mode is switched off, even if it was on
			' before.
			chkDebtorsMode.Checked = False
			chkDebtorsMode.Enabled = blnAllow
			If blnAllow Then
				chkDebtorsMode.Checked = Convert.ToBoolean(ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", "Debtors Mode", "False"))
			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' Debtors mode offers one fixed entry and locks the combo. Otherwise "All Documents" is
	''' followed by the optional entries; for example, mblnSeeSO True and mblnSeeSI False gives "All
	''' Documents" and "Sales Orders". There is always at least one item, so selecting index 0
	''' cannot fail.
	''' </summary>
	Private Sub PopulateDocumentTypes(ByVal blnDebtorsMode As Boolean)
		cboDocumentTypes.Items.Clear()

		If blnDebtorsMode Then
			cboDocumentTypes.Items.Add("Posted Documents")
			cboDocumentTypes.Enabled = False

		Else
			cboDocumentTypes.Items.Add("All Documents")

			If mblnSeeSO = True Then
				cboDocumentTypes.Items.Add("Sales Orders")
			End If

			If mblnSeeSI = True Then
				cboDocumentTypes.Items.Add("Sales Invoices/Credits")
			End If

			cboDocumentTypes.Enabled = True

		End If

		cboDocumentTypes.SelectedIndex = 0


	End Sub

	''' <summary>
	''' The account tabs are cleared first, so an empty ledger list leaves no stale account on
	''' screen. The combo is then filled and the saved ledger is matched against column 1.
	''' </summary>
	Private Sub PopulateLedgers()
		Dim strSavedLedger As String

		'Clear down tab data first in case empty ledger
		Call ClearAccount(True)

		mblnLoading = True

		' With corporate package invoices, the combo is limited to the user's sales ledgers.
		' Otherwise it is limited to ledgers of the chosen type, 'S' or 'P'.
		If clsFenbeNixCommonGlobals.gcPXWF.UseCorporatePackageInvoices = "Y" Then
			Dim strLedgers As String = clsFenbeNixCommonGlobals.gcPXUG.SalesLedgers
			clsTaltavelPopulate.PopulateLedgerCombo(mdl, cboLedger, sseLedgerComboFillMethod.LedgersOnly, True, True, "", strLedgers, False, Nothing, Nothing, False, "", False)
		Else
			clsTaltavelPopulate.PopulateLedgerCombo(mdl, cboLedger, sseLedgerComboFillMethod.LedgersOnly, True, True, If(rbPurchase.Checked, "P", "S"), "", False, Nothing, Nothing, False, "", False)
		End If

		mblnLoading = False

		' The registry key depends on the mode, so sales and purchase each remember their own last
		' ledger.
		strSavedLedger = CStr(ssRegistryServices.ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", If(rbPurchase.Checked, "Purchase Ledger", "Sales Ledger"), ""))
		Call ssControls.SetComboValueFromColumn(cboLedger, 1, strSavedLedger, False)

		' Anything below index 1, whether no match or a match on the first entry, falls back to
		' index 1. If the combo is too short, it tries 0 and then -1. For example, a one-item
		' combo throws on index 1 and ends on index 0.
		If cboLedger.SelectedIndex < 1 Then
			Try
				cboLedger.SelectedIndex = 1
			Catch excError As Exception
				Try
					cboLedger.SelectedIndex = 0
				Catch excError2 As Exception
					cboLedger.SelectedIndex = -1
				End Try
			End Try
		End If

	End Sub

	''' <summary>
	''' Does nothing if the search box is empty. Each '*' becomes the SQL wildcard '%', and the
	''' query appends another '%', so the search is a prefix match: "AB*1" becomes LIKE 'AB%1%'.
	''' Subitems are attached through Items(lngCont), which assumes lvwAccountList holds no items
	''' before the call.
	''' </summary>
	Private Sub SearchForAccounts()
		Dim conMore As SqlConnection = New SqlConnection
		Dim comMore As SqlCommand
		Dim dadMore As SqlDataAdapter
		Dim dstMore As DataSet
		Dim dtrMore As DataRow
		Dim lngCont As Integer
		Dim lngCount As Integer
		Dim strSQL As String
		Dim strAccountCriteria As String

		If txtAccountSearch.Text = "" Then Exit Sub

		strAccountCriteria = Replace(txtAccountSearch.Text, "*", "%")

		conMore.ConnectionString = mdl.ConnectString
		' The connection opens outside the Try, so a failed Open propagates to the caller. Errors
		' during the query are reported to the user, which leaves lngCount at zero and skips
		' auto-selection.
		conMore.Open()
		Try
			strSQL = "SELECT A.LEDGER,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " A.ACCOUNT,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " A.TITLE"

			' The DSDBA tables carry COMPANY, so the join also matches on company. The SQSDBA join
			' uses the ledger alone.
			If mdl.DreamVersion = 0 Then
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " FROM DSDBA.ACCOUNTS A"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN DSDBA.LEDGERS L"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON L.LEDGER = A.LEDGER"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND L.COMPANY = A.COMPANY"
			Else
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " FROM SQSDBA.M_ACCOUNT A"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN SQSDBA.M_LEDGER L"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON L.LEDGER = A.LEDGER"
			End If

			' "ALL" searches every ledger of the mode's type ('S' sales, 'P' purchase) instead of
			' matching a single ledger code.
			If mstrSearchLedger = "ALL" Then
				If mdl.DreamVersion = 0 Then
					strSQL = strSQL & vbNewLine
					strSQL = strSQL & " WHERE L.LEDGER_TYPE = @LedgerType"
				Else
					strSQL = strSQL & vbNewLine
					strSQL = strSQL & " WHERE L.TYPE = @LedgerType"
				End If

				' The company filter only applies on the DSDBA schema, in both the all-ledgers and
				' single-ledger branches.
				If mdl.DreamVersion = 0 Then
					strSQL = strSQL & vbNewLine
					strSQL = strSQL & " AND L.COMPANY = @Company"
				End If
			Else
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " WHERE A.LEDGER = @Ledger"

				If mdl.DreamVersion = 0 Then
					strSQL = strSQL & vbNewLine
					strSQL = strSQL & " AND A.COMPANY = @Company"
				End If
			End If

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " AND A.ACCOUNT LIKE @AccountCriteria + '%'"

			strSQL = strSQL & vbNewLine
			' Sorts by the third selected column, TITLE, so results appear in name order.
			strSQL = strSQL & " ORDER BY 3"

			comMore = New SqlCommand(strSQL, conMore)
			' All the parameters are always supplied, even when the built SQL does not use
			' @Company or @Ledger; SQL Server accepts parameters that the statement never
			' references.
			comMore.Parameters.AddWithValue("@Company", mdl.CompanyCode)
			comMore.Parameters.AddWithValue("@Ledger", mstrSearchLedger)
			comMore.Parameters.AddWithValue("@AccountCriteria", strAccountCriteria)
			comMore.Parameters.AddWithValue("@LedgerType", If(rbPurchase.Checked, "P", "S"))
			dadMore = New SqlDataAdapter
			dstMore = New DataSet("dsLookup")
			dadMore.SelectCommand = comMore
			dadMore.Fill(dstMore, "Lookup")

			lngCount = dstMore.Tables(0).Rows.Count
			' Each row adds a ledger item, followed by account and title subitems in that order.
			' Auto-selection below relies on the account being subitem 1.
			For lngCont = 0 To (lngCount - 1)
				dtrMore = dstMore.Tables(0).Rows(lngCont)
				With lvwAccountList
					.Items.Add(dtrMore("LEDGER"))
					.Items(lngCont).SubItems.Add(dtrMore("ACCOUNT"))
					.Items(lngCont).SubItems.Add(dtrMore("TITLE"))
				End With
			Next lngCont
			dadMore = Nothing
			dstMore = Nothing

		Catch excError As Exception
			MessageBox.Show(excError.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

		conMore.Close()

		' If not in debtors mode and only one account shows then select it
		If Not chkDebtorsMode.Checked Then
			' Auto-selection needs exactly one row. A failed query leaves lngCount at zero, so
			' nothing is selected.
			If lngCount = 1 Then
				ssControls.SelectListViewSubItem(lvwAccountList, CShort(1), txtAccountSearch.Text)
				lvwAccountList.Focus()
			End If
		End If

	End Sub

	''' <summary>
	''' In corporate package mode, "ALL" is replaced by the user's own sales ledgers string. blnCont
	''' then stops the second call, so the list is filled exactly once. In every other case
	''' mstrSearchLedger is passed through unchanged.
	''' </summary>
	Private Sub PopulateDebtors()
		Dim blnCont As Boolean = True
		Dim strLedgers As String
		If mstrSearchLedger = "" Then
			MessageBox.Show("You must select a ledger or '<All Ledgers>'.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			cboLedger.Focus()
			Exit Sub
		End If

		If clsFenbeNixCommonGlobals.gcPXWF.UseCorporatePackageInvoices = "Y" Then
			If mstrSearchLedger = "ALL" Then
				blnCont = False
				strLedgers = clsFenbeNixCommonGlobals.gcPXUG.SalesLedgers
				Call clsTaltavelPopulate.PopulateDebtorsList(mdl, strLedgers, "", mdl.DefaultTranType, False, lvwAccountList, Nothing, "", False, False, "", DateTime.MinValue, 0, "")
			End If
		End If
		If blnCont Then
			Call clsTaltavelPopulate.PopulateDebtorsList(mdl, mstrSearchLedger, "", mdl.DefaultTranType, False, lvwAccountList, Nothing, "", False, False, "", DateTime.MinValue, 0, "")
		End If

	End Sub

	''' <summary>
	''' A refresh keeps the current caption. Otherwise the caption is rebuilt, and Me.Refresh
	''' repaints it before the slower tab loads begin.
	''' </summary>
	Private Sub DisplayAccount(Optional ByVal blnRefresh As Boolean = False)


		If Not blnRefresh Then
			Me.Text = "Account Enquiry (" & mstrSelectedLedger & " | " & mstrAccount & " | " & mstrAccountName & ")"

			Me.Refresh()
		End If

		Call PopulateSummaryTab()

		' The turnover tab loads only outside debtors mode, and the unpaids tab only inside it.
		' All the other tabs load in both modes.
		If Not chkDebtorsMode.Checked Then
			Call PopulateTurnoverTab()
		End If

		Call PopulateAgedDebtTab()
		Call PopulateDocumentsTab()

		If chkDebtorsMode.Checked Then
			Call PopulateUnpaidsTab()
		End If

		Call PopulateDiaryTab()
		Call PopulateItemsTab()
		Call PopulateCommentsTab()

		' Set flag to show account has been loaded
		mblnAccountLoaded = True

	End Sub

	''' <summary>
	''' Reads one row for mstrSelectedLedger and mstrAccount, and fills the controls only when
	''' exactly one row comes back. With zero rows, the previous text stays in place. ISNULL turns
	''' missing columns into '', so the Text assignments never receive DBNull.
	''' </summary>
	Private Sub PopulateSummaryTab()
		Dim conSummary As SqlConnection = New SqlConnection
		Dim comSummary As SqlCommand
		Dim dadSummary As SqlDataAdapter
		Dim dstSummary As DataSet
		Dim dtrSummary As DataRow
		Dim strSQL As String

		conSummary.ConnectionString = mdl.ConnectString
		conSummary.Open()
		Try
			strSQL = "SELECT A.ACCOUNT,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " A.TITLE AS ACC_TITLE,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " L.LEDGER, "

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " L.TITLE AS LED_TITLE,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.ADDRESSNAME,'') AS ADDRESS_NAME,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.ADDRESS1,'') AS ADDRESS1,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.ADDRESS2,'') AS ADDRESS2,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.ADDRESS3,'') AS ADDRESS3,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.COUNTY,'') AS COUNTY,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.POSTTOWN,'') AS POST_TOWN,"

			strSQL = strSQL & vbNewLine
			' Joins the two postcode parts with a space only when the second part exists. For
			' example, "AB1" and "2CD" give "AB1 2CD", while "AB1" with an empty second part stays
			' "AB1".
			strSQL = strSQL & " ISNULL(NA.POSTCODE1,'') + CASE ISNULL(NA.POSTCODE2,'') WHEN '' THEN '' ELSE ' ' + NA.POSTCODE2 END AS POST_CODE,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.COUNTRY,'') AS COUNTRY,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.CONTACT,'') AS CONTACT,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.SALUTATION,'') AS SALUTATION,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.TELEPHONE,'') AS TELEPHONE,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.EMAILADDRESS,'') AS EMAILADDRESS,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.FAXNO,'') AS FAXNO,"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " ISNULL(NA.URL,'') AS URL1,"

			strSQL = strSQL & vbNewLine
			' URL2 always comes from DSDBA.ACCOUNTS, whatever the version. It is used only when
			' URL1 is empty.
			strSQL = strSQL & " (SELECT ISNULL((SELECT URL FROM DSDBA.ACCOUNTS"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " WHERE COMPANY = @Company"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " AND LEDGER = @Ledger"

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " AND ACCOUNT = @Account),'')) AS URL2,"

			' Versions 305 and above take the tax fields from the account row, and lower versions
			' take them from the name/address row. A DreamVersion of zero counts as lower.
			If mdl.DreamVersion >= 305 Then
				strSQL = strSQL & " ISNULL(A.TAXCTRYCODE,'') AS TAXCTRYCODE,"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ISNULL(A.TAXNUMBER,'') AS TAXNUMBER,"
			Else
				strSQL = strSQL & " ISNULL(NA.TAXCTRYCODE,'') AS TAXCTRYCODE,"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ISNULL(NA.TAXNUMBER,'') AS TAXNUMBER,"
			End If
			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " '' AS OVERRIDE_VAT,"

			strSQL = strSQL & vbNewLine
			' An account with no currency is treated as being in the home currency. The home
			' currency checkbox is then disabled, because it is enabled only when the currencies
			' differ.
			strSQL = strSQL & " ISNULL(A.CURRENCY, @HomeCurrency) AS CURRENCY"

			If mdl.DreamVersion = 0 Then
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " FROM DSDBA.ACCOUNTS A"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN DSDBA.LEDGERS L"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON L.LEDGER = A.LEDGER"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND L.COMPANY = A.COMPANY"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN DSDBA.ACCOUNTS NA"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON A.LEDGER = NA.LEDGER"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND A.ACCOUNT = NA.ACCOUNT"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND A.COMPANY = NA.COMPANY"
			Else
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " FROM SQSDBA.M_ACCOUNT A"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN SQSDBA.M_LEDGER L"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON L.LEDGER = A.LEDGER"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " INNER JOIN SQSDBA.M_NAMEACCOUNT NA"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " ON A.LEDGER = NA.LEDGER"

				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND A.ACCOUNT = NA.ACCOUNT"
			End If
			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " WHERE A.LEDGER = @Ledger"

			If mdl.DreamVersion = 0 Then
				strSQL = strSQL & vbNewLine
				strSQL = strSQL & " AND A.COMPANY = @Company"
			End If

			strSQL = strSQL & vbNewLine
			strSQL = strSQL & " AND A.ACCOUNT = @Account"

			strSQL = strSQL & vbNewLine

			comSummary = New SqlCommand(strSQL, conSummary)
			comSummary.Parameters.AddWithValue("@Company", mdl.CompanyCode)
			comSummary.Parameters.AddWithValue("@Ledger", mstrSelectedLedger)
			comSummary.Parameters.AddWithValue("@Account", mstrAccount)
			comSummary.Parameters.AddWithValue("@HomeCurrency", mdl.HomeCurrency)
			dadSummary = New SqlDataAdapter
			dstSummary = New DataSet("dsLookup")
			dadSummary.SelectCommand = comSummary
			dadSummary.Fill(dstSummary, "Lookup")

			If dstSummary.Tables(0).Rows.Count = 1 Then
				With dstSummary.Tables(0)
					dtrSummary = .Rows(0)

					txtSummaryLedger.Text = dtrSummary("LEDGER")
					txtSummaryLedgerName.Text = dtrSummary("LED_TITLE")
					txtSummaryAccount.Text = dtrSummary("ACCOUNT")
					txtSummaryAccountName.Text = dtrSummary("ACC_TITLE")
					txtSummaryAddressName.Text = dtrSummary("ADDRESS_NAME")
					txtSummaryAddress1.Text = dtrSummary("ADDRESS1")
					txtSummaryAddress2.Text = dtrSummary("ADDRESS2")
					txtSummaryAddress3.Text = dtrSummary("ADDRESS3")
					txtSummaryPostTown.Text = dtrSummary("POST_TOWN")
					txtSummaryPostCode.Text = dtrSummary("POST_CODE")
					txtSummaryCounty.Text = dtrSummary("COUNTY")
					txtSummaryCountry.Text = dtrSummary("COUNTRY")
					txtSummaryContact.Text = dtrSummary("CONTACT")
					txtSummarySalutation.Text = dtrSummary("SALUTATION")
					txtSummaryPhone.Text = dtrSummary("TELEPHONE")
					txtSummaryEmail.Text = dtrSummary("EMAILADDRESS")
					txtSummaryFax.Text = dtrSummary("FAXNO")

					If dtrSummary("URL1") = "" Then
						txtSummaryURL.Text = dtrSummary("URL2")
					Else
						txtSummaryURL.Text = dtrSummary("URL1")
					End If

					txtSummaryTaxCountry.Text = dtrSummary("TAXCTRYCODE")
					txtSummaryTaxNo.Text = dtrSummary("TAXNUMBER")
					txtSummaryTaxORCode.Text = dtrSummary("OVERRIDE_VAT")
					mstrAccountCurrency = dtrSummary("CURRENCY")
					chkHomeCurrency.Enabled = Not (dtrSummary("CURRENCY") = mdl.HomeCurrency)

				End With
			End If

			dadSummary = Nothing
			dstSummary = Nothing

		Catch excError As Exception
			' Errors are shown plainly in test mode. Otherwise they are shown with the
			' application title.
			If mdl.TestMode Then
				MessageBox.Show(excError.Message)
			Else
				MessageBox.Show(excError.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

		' The connection opens outside the Try, so a failed Open reaches the caller without this
		' Close running.
		conSummary.Close()

	End Sub

	''' <summary>
	''' Fills lvwTurnover for the selected account, passing the fixed "SA" code and
	''' DateTime.MinValue.
	''' </summary>
	Private Sub PopulateTurnoverTab()

		Call clsTaltavelPopulate.PopulateTurnoverList(mdl, lvwTurnover, mstrSelectedLedger, mstrAccount, "SA", DateTime.MinValue)

	End Sub

#End Region

End Class
