Partial Class frmDebtorsEnquiry
    Inherits FenbeNix.Net.frmMasterWorkForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDebtorsEnquiry))
		Me.tabMain = New System.Windows.Forms.TabControl()
		Me.tpSummary = New System.Windows.Forms.TabPage()
		Me.gbSummaryVAT = New System.Windows.Forms.GroupBox()
		Me.txtSummaryTaxCountry = New System.Windows.Forms.TextBox()
		Me.lblSummaryTaxCountry = New System.Windows.Forms.Label()
		Me.txtSummaryTaxNo = New System.Windows.Forms.TextBox()
		Me.lblSummaryTaxNo = New System.Windows.Forms.Label()
		Me.txtSummaryTaxORCode = New System.Windows.Forms.TextBox()
		Me.lblSummaryTaxORCode = New System.Windows.Forms.Label()
		Me.gbSummaryContact = New System.Windows.Forms.GroupBox()
		Me.btnGoURL = New System.Windows.Forms.Button()
		Me.txtSummaryContact = New System.Windows.Forms.TextBox()
		Me.lblSummaryContact = New System.Windows.Forms.Label()
		Me.txtSummarySalutation = New System.Windows.Forms.TextBox()
		Me.lblSummarySalutation = New System.Windows.Forms.Label()
		Me.txtSummaryPhone = New System.Windows.Forms.TextBox()
		Me.lblSummaryURL = New System.Windows.Forms.Label()
		Me.lblSummaryFax = New System.Windows.Forms.Label()
		Me.lblSummaryPhone = New System.Windows.Forms.Label()
		Me.txtSummaryURL = New System.Windows.Forms.TextBox()
		Me.txtSummaryFax = New System.Windows.Forms.TextBox()
		Me.txtSummaryEmail = New System.Windows.Forms.TextBox()
		Me.lblSummaryEmail = New System.Windows.Forms.Label()
		Me.gbSummaryAddress = New System.Windows.Forms.GroupBox()
		Me.txtSummaryAddressName = New System.Windows.Forms.TextBox()
		Me.lblSummaryAddressName = New System.Windows.Forms.Label()
		Me.txtSummaryAddress1 = New System.Windows.Forms.TextBox()
		Me.lblSummaryAddress1 = New System.Windows.Forms.Label()
		Me.txtSummaryAddress2 = New System.Windows.Forms.TextBox()
		Me.lblSummaryAddress2 = New System.Windows.Forms.Label()
		Me.txtSummaryAddress3 = New System.Windows.Forms.TextBox()
		Me.lblSummaryAddress3 = New System.Windows.Forms.Label()
		Me.txtSummaryPostTown = New System.Windows.Forms.TextBox()
		Me.lblSummaryPostTown = New System.Windows.Forms.Label()
		Me.txtSummaryCounty = New System.Windows.Forms.TextBox()
		Me.lblSummaryCounty = New System.Windows.Forms.Label()
		Me.lblSummaryCountry = New System.Windows.Forms.Label()
		Me.txtSummaryPostCode = New System.Windows.Forms.TextBox()
		Me.txtSummaryCountry = New System.Windows.Forms.TextBox()
		Me.lblSummaryPostCode = New System.Windows.Forms.Label()
		Me.gbSummaryAccount = New System.Windows.Forms.GroupBox()
		Me.txtSummaryLedgerName = New System.Windows.Forms.TextBox()
		Me.txtSummaryLedger = New System.Windows.Forms.TextBox()
		Me.txtSummaryAccountName = New System.Windows.Forms.TextBox()
		Me.lblSummaryAccount = New System.Windows.Forms.Label()
		Me.txtSummaryAccount = New System.Windows.Forms.TextBox()
		Me.lblSummaryLedger = New System.Windows.Forms.Label()
		Me.tpTurnover = New System.Windows.Forms.TabPage()
		Me.gbTurnover = New System.Windows.Forms.GroupBox()
		Me.lvwTurnover = New System.Windows.Forms.ListView()
		Me.colTurnoverYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colTurnoverHomeValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colTurnoverCurrencyValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.tpAgedDebt = New System.Windows.Forms.TabPage()
		Me.gbStatement = New System.Windows.Forms.GroupBox()
		Me.rbViewer = New System.Windows.Forms.RadioButton()
		Me.rbPDF = New System.Windows.Forms.RadioButton()
		Me.lblStatementAsAt = New System.Windows.Forms.Label()
		Me.btnStatement = New System.Windows.Forms.Button()
		Me.dtpStatement = New System.Windows.Forms.DateTimePicker()
		Me.gbAgedDebtOption = New System.Windows.Forms.GroupBox()
		Me.cboFilterNom = New System.Windows.Forms.ComboBox()
		Me.lblFilterNom = New System.Windows.Forms.Label()
		Me.chkHomeCurrency = New System.Windows.Forms.CheckBox()
		Me.btnAllocate = New System.Windows.Forms.Button()
		Me.rbList = New System.Windows.Forms.RadioButton()
		Me.rbTreeView = New System.Windows.Forms.RadioButton()
		Me.tvAgedDebt = New System.Windows.Forms.TreeView()
		Me.cmsAgedDebtTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmsAgedDebtTreeViewProactisDocument = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsAgedDebtTreeViewDreamDocument = New System.Windows.Forms.ToolStripMenuItem()
		Me.tpDocuments = New System.Windows.Forms.TabPage()
		Me.lblDocDC = New System.Windows.Forms.Label()
		Me.btnDocsRefresh = New System.Windows.Forms.Button()
		Me.lblDocsDays2 = New System.Windows.Forms.Label()
		Me.txtDocsDays = New System.Windows.Forms.TextBox()
		Me.lblDocsDays1 = New System.Windows.Forms.Label()
		Me.lvwDocuments = New System.Windows.Forms.ListView()
		Me.colDocsDocNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDocsDocDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDocsHomeValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDocsCurrencyValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDocsDocType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDocsStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.cmsDocuments = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmsDocumentsNewComment = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDocumentsViewComments = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDocumentsViewDocument = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDocumentsReprint = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDocumentsMessaging = New System.Windows.Forms.ToolStripMenuItem()
		Me.sepChangeDueDate = New System.Windows.Forms.ToolStripSeparator()
		Me.cmsDocumentsChangeDueDate = New System.Windows.Forms.ToolStripMenuItem()
		Me.cboDocumentTypes = New System.Windows.Forms.ComboBox()
		Me.lblDocumentTypes = New System.Windows.Forms.Label()
		Me.chkIncUADocuments = New System.Windows.Forms.CheckBox()
		Me.tpUnpaids = New System.Windows.Forms.TabPage()
		Me.lblDreamDC = New System.Windows.Forms.Label()
		Me.gbDream = New System.Windows.Forms.GroupBox()
		Me.chkSortDesc = New System.Windows.Forms.CheckBox()
		Me.rbAccount = New System.Windows.Forms.RadioButton()
		Me.rbPerfDate = New System.Windows.Forms.RadioButton()
		Me.rbDueDate = New System.Windows.Forms.RadioButton()
		Me.rbDocDate = New System.Windows.Forms.RadioButton()
		Me.lvwUnpaids = New System.Windows.Forms.ListView()
		Me.colDreamAccount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamDocNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamDocDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamDueDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamHomeValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamDocValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamCurrency = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamDocStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDreamPerfDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.tpDiary = New System.Windows.Forms.TabPage()
		Me.lblDiaryHeading = New System.Windows.Forms.Label()
		Me.lvwDiary = New System.Windows.Forms.ListView()
		Me.colDiaryDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDiaryDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDiaryTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDiaryUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDiaryComments = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colDiaryDateTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.cmsDiary = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.cmsDiaryNewComment = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDiaryEditComment = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmsDiaryDeleteComment = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.cmsDiarySaveToExcel = New System.Windows.Forms.ToolStripMenuItem()
		Me.tpItems = New System.Windows.Forms.TabPage()
		Me.lvwItems = New System.Windows.Forms.ListView()
		Me.colSuppItemID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppMasterPrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppHomePrice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppLeadTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppPreference = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppEffFrom = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colSuppReference = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.tpComments = New System.Windows.Forms.TabPage()
		Me.gbReferences = New System.Windows.Forms.GroupBox()
		Me.cboRef8 = New System.Windows.Forms.ComboBox()
		Me.txtRef8 = New System.Windows.Forms.TextBox()
		Me.cboRef7 = New System.Windows.Forms.ComboBox()
		Me.lblRef8 = New System.Windows.Forms.Label()
		Me.txtRef7 = New System.Windows.Forms.TextBox()
		Me.lblRef7 = New System.Windows.Forms.Label()
		Me.cboRef6 = New System.Windows.Forms.ComboBox()
		Me.txtRef6 = New System.Windows.Forms.TextBox()
		Me.lblRef6 = New System.Windows.Forms.Label()
		Me.cboRef5 = New System.Windows.Forms.ComboBox()
		Me.txtRef5 = New System.Windows.Forms.TextBox()
		Me.lblRef5 = New System.Windows.Forms.Label()
		Me.cboRef4 = New System.Windows.Forms.ComboBox()
		Me.txtRef4 = New System.Windows.Forms.TextBox()
		Me.lblRef4 = New System.Windows.Forms.Label()
		Me.cboRef3 = New System.Windows.Forms.ComboBox()
		Me.txtRef3 = New System.Windows.Forms.TextBox()
		Me.lblRef3 = New System.Windows.Forms.Label()
		Me.cboRef2 = New System.Windows.Forms.ComboBox()
		Me.txtRef2 = New System.Windows.Forms.TextBox()
		Me.lblRef2 = New System.Windows.Forms.Label()
		Me.cboRef1 = New System.Windows.Forms.ComboBox()
		Me.txtRef1 = New System.Windows.Forms.TextBox()
		Me.lblRef1 = New System.Windows.Forms.Label()
		Me.gbComments = New System.Windows.Forms.GroupBox()
		Me.txtAccountComments = New System.Windows.Forms.TextBox()
		Me.gbLedger = New System.Windows.Forms.GroupBox()
		Me.cboLedger = New System.Windows.Forms.ComboBox()
		Me.rbPurchase = New System.Windows.Forms.RadioButton()
		Me.rbSales = New System.Windows.Forms.RadioButton()
		Me.gbAccount = New System.Windows.Forms.GroupBox()
		Me.chkDebtorsSummary = New System.Windows.Forms.CheckBox()
		Me.chkDebtorsMode = New System.Windows.Forms.CheckBox()
		Me.txtAccountSearch = New System.Windows.Forms.TextBox()
		Me.lvwAccountList = New System.Windows.Forms.ListView()
		Me.colLedger = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colAccount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.colTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.tabMain.SuspendLayout()
		Me.tpSummary.SuspendLayout()
		Me.gbSummaryVAT.SuspendLayout()
		Me.gbSummaryContact.SuspendLayout()
		Me.gbSummaryAddress.SuspendLayout()
		Me.gbSummaryAccount.SuspendLayout()
		Me.tpTurnover.SuspendLayout()
		Me.gbTurnover.SuspendLayout()
		Me.tpAgedDebt.SuspendLayout()
		Me.gbStatement.SuspendLayout()
		Me.gbAgedDebtOption.SuspendLayout()
		Me.cmsAgedDebtTree.SuspendLayout()
		Me.tpDocuments.SuspendLayout()
		Me.cmsDocuments.SuspendLayout()
		Me.tpUnpaids.SuspendLayout()
		Me.gbDream.SuspendLayout()
		Me.tpDiary.SuspendLayout()
		Me.cmsDiary.SuspendLayout()
		Me.tpItems.SuspendLayout()
		Me.tpComments.SuspendLayout()
		Me.gbReferences.SuspendLayout()
		Me.gbComments.SuspendLayout()
		Me.gbLedger.SuspendLayout()
		Me.gbAccount.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabMain
		'
		Me.tabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tabMain.Controls.Add(Me.tpSummary)
		Me.tabMain.Controls.Add(Me.tpTurnover)
		Me.tabMain.Controls.Add(Me.tpAgedDebt)
		Me.tabMain.Controls.Add(Me.tpDocuments)
		Me.tabMain.Controls.Add(Me.tpUnpaids)
		Me.tabMain.Controls.Add(Me.tpDiary)
		Me.tabMain.Controls.Add(Me.tpItems)
		Me.tabMain.Controls.Add(Me.tpComments)
		Me.tabMain.Location = New System.Drawing.Point(212, 12)
		Me.tabMain.Name = "tabMain"
		Me.tabMain.SelectedIndex = 0
		Me.tabMain.Size = New System.Drawing.Size(776, 675)
		Me.tabMain.TabIndex = 3
		'
		'tpSummary
		'
		Me.tpSummary.Controls.Add(Me.gbSummaryVAT)
		Me.tpSummary.Controls.Add(Me.gbSummaryContact)
		Me.tpSummary.Controls.Add(Me.gbSummaryAddress)
		Me.tpSummary.Controls.Add(Me.gbSummaryAccount)
		Me.tpSummary.Location = New System.Drawing.Point(4, 22)
		Me.tpSummary.Name = "tpSummary"
		Me.tpSummary.Padding = New System.Windows.Forms.Padding(3)
		Me.tpSummary.Size = New System.Drawing.Size(768, 649)
		Me.tpSummary.TabIndex = 0
		Me.tpSummary.Text = "Summary"
		Me.tpSummary.UseVisualStyleBackColor = True
		'
		'gbSummaryVAT
		'
		Me.gbSummaryVAT.Controls.Add(Me.txtSummaryTaxCountry)
		Me.gbSummaryVAT.Controls.Add(Me.lblSummaryTaxCountry)
		Me.gbSummaryVAT.Controls.Add(Me.txtSummaryTaxNo)
		Me.gbSummaryVAT.Controls.Add(Me.lblSummaryTaxNo)
		Me.gbSummaryVAT.Controls.Add(Me.txtSummaryTaxORCode)
		Me.gbSummaryVAT.Controls.Add(Me.lblSummaryTaxORCode)
		Me.gbSummaryVAT.Location = New System.Drawing.Point(338, 293)
		Me.gbSummaryVAT.Name = "gbSummaryVAT"
		Me.gbSummaryVAT.Size = New System.Drawing.Size(258, 107)
		Me.gbSummaryVAT.TabIndex = 3
		Me.gbSummaryVAT.TabStop = False
		Me.gbSummaryVAT.Text = "VAT details"
		'
		'txtSummaryTaxCountry
		'
		Me.txtSummaryTaxCountry.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryTaxCountry.Location = New System.Drawing.Point(92, 17)
		Me.txtSummaryTaxCountry.MaxLength = 50
		Me.txtSummaryTaxCountry.Name = "txtSummaryTaxCountry"
		Me.txtSummaryTaxCountry.ReadOnly = True
		Me.txtSummaryTaxCountry.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryTaxCountry.TabIndex = 0
		'
		'lblSummaryTaxCountry
		'
		Me.lblSummaryTaxCountry.AutoSize = True
		Me.lblSummaryTaxCountry.Location = New System.Drawing.Point(12, 20)
		Me.lblSummaryTaxCountry.Name = "lblSummaryTaxCountry"
		Me.lblSummaryTaxCountry.Size = New System.Drawing.Size(43, 13)
		Me.lblSummaryTaxCountry.TabIndex = 84
		Me.lblSummaryTaxCountry.Text = "Country"
		'
		'txtSummaryTaxNo
		'
		Me.txtSummaryTaxNo.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryTaxNo.Location = New System.Drawing.Point(92, 39)
		Me.txtSummaryTaxNo.MaxLength = 50
		Me.txtSummaryTaxNo.Name = "txtSummaryTaxNo"
		Me.txtSummaryTaxNo.ReadOnly = True
		Me.txtSummaryTaxNo.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryTaxNo.TabIndex = 1
		'
		'lblSummaryTaxNo
		'
		Me.lblSummaryTaxNo.AutoSize = True
		Me.lblSummaryTaxNo.Location = New System.Drawing.Point(12, 42)
		Me.lblSummaryTaxNo.Name = "lblSummaryTaxNo"
		Me.lblSummaryTaxNo.Size = New System.Drawing.Size(45, 13)
		Me.lblSummaryTaxNo.TabIndex = 85
		Me.lblSummaryTaxNo.Text = "VAT No"
		'
		'txtSummaryTaxORCode
		'
		Me.txtSummaryTaxORCode.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryTaxORCode.Location = New System.Drawing.Point(92, 63)
		Me.txtSummaryTaxORCode.MaxLength = 32
		Me.txtSummaryTaxORCode.Name = "txtSummaryTaxORCode"
		Me.txtSummaryTaxORCode.ReadOnly = True
		Me.txtSummaryTaxORCode.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryTaxORCode.TabIndex = 2
		'
		'lblSummaryTaxORCode
		'
		Me.lblSummaryTaxORCode.AutoSize = True
		Me.lblSummaryTaxORCode.Location = New System.Drawing.Point(12, 66)
		Me.lblSummaryTaxORCode.Name = "lblSummaryTaxORCode"
		Me.lblSummaryTaxORCode.Size = New System.Drawing.Size(71, 13)
		Me.lblSummaryTaxORCode.TabIndex = 86
		Me.lblSummaryTaxORCode.Text = "Override VAT"
		'
		'gbSummaryContact
		'
		Me.gbSummaryContact.Controls.Add(Me.btnGoURL)
		Me.gbSummaryContact.Controls.Add(Me.txtSummaryContact)
		Me.gbSummaryContact.Controls.Add(Me.lblSummaryContact)
		Me.gbSummaryContact.Controls.Add(Me.txtSummarySalutation)
		Me.gbSummaryContact.Controls.Add(Me.lblSummarySalutation)
		Me.gbSummaryContact.Controls.Add(Me.txtSummaryPhone)
		Me.gbSummaryContact.Controls.Add(Me.lblSummaryURL)
		Me.gbSummaryContact.Controls.Add(Me.lblSummaryFax)
		Me.gbSummaryContact.Controls.Add(Me.lblSummaryPhone)
		Me.gbSummaryContact.Controls.Add(Me.txtSummaryURL)
		Me.gbSummaryContact.Controls.Add(Me.txtSummaryFax)
		Me.gbSummaryContact.Controls.Add(Me.txtSummaryEmail)
		Me.gbSummaryContact.Controls.Add(Me.lblSummaryEmail)
		Me.gbSummaryContact.Location = New System.Drawing.Point(13, 293)
		Me.gbSummaryContact.Name = "gbSummaryContact"
		Me.gbSummaryContact.Size = New System.Drawing.Size(318, 176)
		Me.gbSummaryContact.TabIndex = 2
		Me.gbSummaryContact.TabStop = False
		Me.gbSummaryContact.Text = "Contact"
		'
		'btnGoURL
		'
		Me.btnGoURL.Location = New System.Drawing.Point(237, 131)
		Me.btnGoURL.Name = "btnGoURL"
		Me.btnGoURL.Size = New System.Drawing.Size(35, 23)
		Me.btnGoURL.TabIndex = 6
		Me.btnGoURL.Text = "Go"
		Me.btnGoURL.UseVisualStyleBackColor = True
		'
		'txtSummaryContact
		'
		Me.txtSummaryContact.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryContact.Location = New System.Drawing.Point(77, 17)
		Me.txtSummaryContact.MaxLength = 50
		Me.txtSummaryContact.Name = "txtSummaryContact"
		Me.txtSummaryContact.ReadOnly = True
		Me.txtSummaryContact.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryContact.TabIndex = 0
		'
		'lblSummaryContact
		'
		Me.lblSummaryContact.AutoSize = True
		Me.lblSummaryContact.Location = New System.Drawing.Point(12, 20)
		Me.lblSummaryContact.Name = "lblSummaryContact"
		Me.lblSummaryContact.Size = New System.Drawing.Size(44, 13)
		Me.lblSummaryContact.TabIndex = 78
		Me.lblSummaryContact.Text = "Contact"
		'
		'txtSummarySalutation
		'
		Me.txtSummarySalutation.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummarySalutation.Location = New System.Drawing.Point(77, 39)
		Me.txtSummarySalutation.MaxLength = 50
		Me.txtSummarySalutation.Name = "txtSummarySalutation"
		Me.txtSummarySalutation.ReadOnly = True
		Me.txtSummarySalutation.Size = New System.Drawing.Size(154, 20)
		Me.txtSummarySalutation.TabIndex = 1
		'
		'lblSummarySalutation
		'
		Me.lblSummarySalutation.AutoSize = True
		Me.lblSummarySalutation.Location = New System.Drawing.Point(12, 42)
		Me.lblSummarySalutation.Name = "lblSummarySalutation"
		Me.lblSummarySalutation.Size = New System.Drawing.Size(54, 13)
		Me.lblSummarySalutation.TabIndex = 79
		Me.lblSummarySalutation.Text = "Salutation"
		'
		'txtSummaryPhone
		'
		Me.txtSummaryPhone.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryPhone.Location = New System.Drawing.Point(77, 63)
		Me.txtSummaryPhone.MaxLength = 32
		Me.txtSummaryPhone.Name = "txtSummaryPhone"
		Me.txtSummaryPhone.ReadOnly = True
		Me.txtSummaryPhone.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryPhone.TabIndex = 2
		'
		'lblSummaryURL
		'
		Me.lblSummaryURL.AutoSize = True
		Me.lblSummaryURL.Location = New System.Drawing.Point(12, 136)
		Me.lblSummaryURL.Name = "lblSummaryURL"
		Me.lblSummaryURL.Size = New System.Drawing.Size(29, 13)
		Me.lblSummaryURL.TabIndex = 82
		Me.lblSummaryURL.Text = "URL"
		'
		'lblSummaryFax
		'
		Me.lblSummaryFax.AutoSize = True
		Me.lblSummaryFax.Location = New System.Drawing.Point(12, 113)
		Me.lblSummaryFax.Name = "lblSummaryFax"
		Me.lblSummaryFax.Size = New System.Drawing.Size(24, 13)
		Me.lblSummaryFax.TabIndex = 82
		Me.lblSummaryFax.Text = "Fax"
		'
		'lblSummaryPhone
		'
		Me.lblSummaryPhone.AutoSize = True
		Me.lblSummaryPhone.Location = New System.Drawing.Point(12, 66)
		Me.lblSummaryPhone.Name = "lblSummaryPhone"
		Me.lblSummaryPhone.Size = New System.Drawing.Size(38, 13)
		Me.lblSummaryPhone.TabIndex = 80
		Me.lblSummaryPhone.Text = "Phone"
		'
		'txtSummaryURL
		'
		Me.txtSummaryURL.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryURL.Location = New System.Drawing.Point(77, 133)
		Me.txtSummaryURL.MaxLength = 254
		Me.txtSummaryURL.Name = "txtSummaryURL"
		Me.txtSummaryURL.ReadOnly = True
		Me.txtSummaryURL.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryURL.TabIndex = 5
		'
		'txtSummaryFax
		'
		Me.txtSummaryFax.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryFax.Location = New System.Drawing.Point(77, 110)
		Me.txtSummaryFax.MaxLength = 32
		Me.txtSummaryFax.Name = "txtSummaryFax"
		Me.txtSummaryFax.ReadOnly = True
		Me.txtSummaryFax.Size = New System.Drawing.Size(154, 20)
		Me.txtSummaryFax.TabIndex = 4
		'
		'txtSummaryEmail
		'
		Me.txtSummaryEmail.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryEmail.Location = New System.Drawing.Point(77, 87)
		Me.txtSummaryEmail.MaxLength = 254
		Me.txtSummaryEmail.Name = "txtSummaryEmail"
		Me.txtSummaryEmail.ReadOnly = True
		Me.txtSummaryEmail.Size = New System.Drawing.Size(235, 20)
		Me.txtSummaryEmail.TabIndex = 3
		'
		'lblSummaryEmail
		'
		Me.lblSummaryEmail.AutoSize = True
		Me.lblSummaryEmail.Location = New System.Drawing.Point(12, 90)
		Me.lblSummaryEmail.Name = "lblSummaryEmail"
		Me.lblSummaryEmail.Size = New System.Drawing.Size(32, 13)
		Me.lblSummaryEmail.TabIndex = 81
		Me.lblSummaryEmail.Text = "Email"
		'
		'gbSummaryAddress
		'
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryAddressName)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryAddressName)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryAddress1)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryAddress1)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryAddress2)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryAddress2)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryAddress3)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryAddress3)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryPostTown)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryPostTown)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryCounty)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryCounty)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryCountry)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryPostCode)
		Me.gbSummaryAddress.Controls.Add(Me.txtSummaryCountry)
		Me.gbSummaryAddress.Controls.Add(Me.lblSummaryPostCode)
		Me.gbSummaryAddress.Location = New System.Drawing.Point(13, 107)
		Me.gbSummaryAddress.Name = "gbSummaryAddress"
		Me.gbSummaryAddress.Size = New System.Drawing.Size(583, 180)
		Me.gbSummaryAddress.TabIndex = 1
		Me.gbSummaryAddress.TabStop = False
		Me.gbSummaryAddress.Text = "Address"
		'
		'txtSummaryAddressName
		'
		Me.txtSummaryAddressName.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAddressName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryAddressName.Location = New System.Drawing.Point(94, 17)
		Me.txtSummaryAddressName.MaxLength = 50
		Me.txtSummaryAddressName.Name = "txtSummaryAddressName"
		Me.txtSummaryAddressName.ReadOnly = True
		Me.txtSummaryAddressName.Size = New System.Drawing.Size(362, 20)
		Me.txtSummaryAddressName.TabIndex = 0
		'
		'lblSummaryAddressName
		'
		Me.lblSummaryAddressName.AutoSize = True
		Me.lblSummaryAddressName.Location = New System.Drawing.Point(12, 20)
		Me.lblSummaryAddressName.Name = "lblSummaryAddressName"
		Me.lblSummaryAddressName.Size = New System.Drawing.Size(82, 13)
		Me.lblSummaryAddressName.TabIndex = 70
		Me.lblSummaryAddressName.Text = "Company Name"
		'
		'txtSummaryAddress1
		'
		Me.txtSummaryAddress1.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAddress1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryAddress1.Location = New System.Drawing.Point(94, 39)
		Me.txtSummaryAddress1.MaxLength = 50
		Me.txtSummaryAddress1.Name = "txtSummaryAddress1"
		Me.txtSummaryAddress1.ReadOnly = True
		Me.txtSummaryAddress1.Size = New System.Drawing.Size(362, 20)
		Me.txtSummaryAddress1.TabIndex = 1
		'
		'lblSummaryAddress1
		'
		Me.lblSummaryAddress1.AutoSize = True
		Me.lblSummaryAddress1.Location = New System.Drawing.Point(12, 42)
		Me.lblSummaryAddress1.Name = "lblSummaryAddress1"
		Me.lblSummaryAddress1.Size = New System.Drawing.Size(77, 13)
		Me.lblSummaryAddress1.TabIndex = 71
		Me.lblSummaryAddress1.Text = "Address Line 1"
		'
		'txtSummaryAddress2
		'
		Me.txtSummaryAddress2.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAddress2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryAddress2.Location = New System.Drawing.Point(94, 61)
		Me.txtSummaryAddress2.MaxLength = 50
		Me.txtSummaryAddress2.Name = "txtSummaryAddress2"
		Me.txtSummaryAddress2.ReadOnly = True
		Me.txtSummaryAddress2.Size = New System.Drawing.Size(362, 20)
		Me.txtSummaryAddress2.TabIndex = 2
		'
		'lblSummaryAddress2
		'
		Me.lblSummaryAddress2.AutoSize = True
		Me.lblSummaryAddress2.Location = New System.Drawing.Point(12, 64)
		Me.lblSummaryAddress2.Name = "lblSummaryAddress2"
		Me.lblSummaryAddress2.Size = New System.Drawing.Size(77, 13)
		Me.lblSummaryAddress2.TabIndex = 72
		Me.lblSummaryAddress2.Text = "Address Line 2"
		'
		'txtSummaryAddress3
		'
		Me.txtSummaryAddress3.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAddress3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryAddress3.Location = New System.Drawing.Point(94, 83)
		Me.txtSummaryAddress3.MaxLength = 50
		Me.txtSummaryAddress3.Name = "txtSummaryAddress3"
		Me.txtSummaryAddress3.ReadOnly = True
		Me.txtSummaryAddress3.Size = New System.Drawing.Size(362, 20)
		Me.txtSummaryAddress3.TabIndex = 3
		'
		'lblSummaryAddress3
		'
		Me.lblSummaryAddress3.AutoSize = True
		Me.lblSummaryAddress3.Location = New System.Drawing.Point(12, 86)
		Me.lblSummaryAddress3.Name = "lblSummaryAddress3"
		Me.lblSummaryAddress3.Size = New System.Drawing.Size(77, 13)
		Me.lblSummaryAddress3.TabIndex = 73
		Me.lblSummaryAddress3.Text = "Address Line 3"
		'
		'txtSummaryPostTown
		'
		Me.txtSummaryPostTown.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryPostTown.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtSummaryPostTown.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryPostTown.Location = New System.Drawing.Point(94, 105)
		Me.txtSummaryPostTown.MaxLength = 40
		Me.txtSummaryPostTown.Name = "txtSummaryPostTown"
		Me.txtSummaryPostTown.ReadOnly = True
		Me.txtSummaryPostTown.Size = New System.Drawing.Size(131, 20)
		Me.txtSummaryPostTown.TabIndex = 4
		'
		'lblSummaryPostTown
		'
		Me.lblSummaryPostTown.AutoSize = True
		Me.lblSummaryPostTown.Location = New System.Drawing.Point(12, 108)
		Me.lblSummaryPostTown.Name = "lblSummaryPostTown"
		Me.lblSummaryPostTown.Size = New System.Drawing.Size(58, 13)
		Me.lblSummaryPostTown.TabIndex = 74
		Me.lblSummaryPostTown.Text = "Post Town"
		'
		'txtSummaryCounty
		'
		Me.txtSummaryCounty.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryCounty.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryCounty.Location = New System.Drawing.Point(325, 105)
		Me.txtSummaryCounty.MaxLength = 40
		Me.txtSummaryCounty.Name = "txtSummaryCounty"
		Me.txtSummaryCounty.ReadOnly = True
		Me.txtSummaryCounty.Size = New System.Drawing.Size(131, 20)
		Me.txtSummaryCounty.TabIndex = 6
		'
		'lblSummaryCounty
		'
		Me.lblSummaryCounty.AutoSize = True
		Me.lblSummaryCounty.Location = New System.Drawing.Point(243, 108)
		Me.lblSummaryCounty.Name = "lblSummaryCounty"
		Me.lblSummaryCounty.Size = New System.Drawing.Size(40, 13)
		Me.lblSummaryCounty.TabIndex = 75
		Me.lblSummaryCounty.Text = "County"
		'
		'lblSummaryCountry
		'
		Me.lblSummaryCountry.AutoSize = True
		Me.lblSummaryCountry.Location = New System.Drawing.Point(243, 132)
		Me.lblSummaryCountry.Name = "lblSummaryCountry"
		Me.lblSummaryCountry.Size = New System.Drawing.Size(43, 13)
		Me.lblSummaryCountry.TabIndex = 77
		Me.lblSummaryCountry.Text = "Country"
		'
		'txtSummaryPostCode
		'
		Me.txtSummaryPostCode.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryPostCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtSummaryPostCode.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryPostCode.Location = New System.Drawing.Point(94, 129)
		Me.txtSummaryPostCode.MaxLength = 12
		Me.txtSummaryPostCode.Name = "txtSummaryPostCode"
		Me.txtSummaryPostCode.ReadOnly = True
		Me.txtSummaryPostCode.Size = New System.Drawing.Size(131, 20)
		Me.txtSummaryPostCode.TabIndex = 5
		'
		'txtSummaryCountry
		'
		Me.txtSummaryCountry.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryCountry.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSummaryCountry.Location = New System.Drawing.Point(325, 129)
		Me.txtSummaryCountry.MaxLength = 40
		Me.txtSummaryCountry.Name = "txtSummaryCountry"
		Me.txtSummaryCountry.ReadOnly = True
		Me.txtSummaryCountry.Size = New System.Drawing.Size(131, 20)
		Me.txtSummaryCountry.TabIndex = 7
		'
		'lblSummaryPostCode
		'
		Me.lblSummaryPostCode.AutoSize = True
		Me.lblSummaryPostCode.Location = New System.Drawing.Point(12, 132)
		Me.lblSummaryPostCode.Name = "lblSummaryPostCode"
		Me.lblSummaryPostCode.Size = New System.Drawing.Size(56, 13)
		Me.lblSummaryPostCode.TabIndex = 76
		Me.lblSummaryPostCode.Text = "Post Code"
		'
		'gbSummaryAccount
		'
		Me.gbSummaryAccount.Controls.Add(Me.txtSummaryLedgerName)
		Me.gbSummaryAccount.Controls.Add(Me.txtSummaryLedger)
		Me.gbSummaryAccount.Controls.Add(Me.txtSummaryAccountName)
		Me.gbSummaryAccount.Controls.Add(Me.lblSummaryAccount)
		Me.gbSummaryAccount.Controls.Add(Me.txtSummaryAccount)
		Me.gbSummaryAccount.Controls.Add(Me.lblSummaryLedger)
		Me.gbSummaryAccount.Location = New System.Drawing.Point(12, 12)
		Me.gbSummaryAccount.Name = "gbSummaryAccount"
		Me.gbSummaryAccount.Size = New System.Drawing.Size(584, 89)
		Me.gbSummaryAccount.TabIndex = 0
		Me.gbSummaryAccount.TabStop = False
		Me.gbSummaryAccount.Text = "Account"
		'
		'txtSummaryLedgerName
		'
		Me.txtSummaryLedgerName.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryLedgerName.Location = New System.Drawing.Point(207, 17)
		Me.txtSummaryLedgerName.MaxLength = 50
		Me.txtSummaryLedgerName.Name = "txtSummaryLedgerName"
		Me.txtSummaryLedgerName.ReadOnly = True
		Me.txtSummaryLedgerName.Size = New System.Drawing.Size(365, 20)
		Me.txtSummaryLedgerName.TabIndex = 1
		'
		'txtSummaryLedger
		'
		Me.txtSummaryLedger.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryLedger.Location = New System.Drawing.Point(77, 17)
		Me.txtSummaryLedger.MaxLength = 50
		Me.txtSummaryLedger.Name = "txtSummaryLedger"
		Me.txtSummaryLedger.ReadOnly = True
		Me.txtSummaryLedger.Size = New System.Drawing.Size(124, 20)
		Me.txtSummaryLedger.TabIndex = 0
		'
		'txtSummaryAccountName
		'
		Me.txtSummaryAccountName.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAccountName.Location = New System.Drawing.Point(207, 39)
		Me.txtSummaryAccountName.MaxLength = 50
		Me.txtSummaryAccountName.Name = "txtSummaryAccountName"
		Me.txtSummaryAccountName.ReadOnly = True
		Me.txtSummaryAccountName.Size = New System.Drawing.Size(365, 20)
		Me.txtSummaryAccountName.TabIndex = 3
		'
		'lblSummaryAccount
		'
		Me.lblSummaryAccount.AutoSize = True
		Me.lblSummaryAccount.Location = New System.Drawing.Point(12, 42)
		Me.lblSummaryAccount.Name = "lblSummaryAccount"
		Me.lblSummaryAccount.Size = New System.Drawing.Size(47, 13)
		Me.lblSummaryAccount.TabIndex = 83
		Me.lblSummaryAccount.Text = "Account"
		'
		'txtSummaryAccount
		'
		Me.txtSummaryAccount.BackColor = System.Drawing.SystemColors.Window
		Me.txtSummaryAccount.Location = New System.Drawing.Point(77, 39)
		Me.txtSummaryAccount.MaxLength = 50
		Me.txtSummaryAccount.Name = "txtSummaryAccount"
		Me.txtSummaryAccount.ReadOnly = True
		Me.txtSummaryAccount.Size = New System.Drawing.Size(124, 20)
		Me.txtSummaryAccount.TabIndex = 2
		'
		'lblSummaryLedger
		'
		Me.lblSummaryLedger.AutoSize = True
		Me.lblSummaryLedger.Location = New System.Drawing.Point(12, 20)
		Me.lblSummaryLedger.Name = "lblSummaryLedger"
		Me.lblSummaryLedger.Size = New System.Drawing.Size(40, 13)
		Me.lblSummaryLedger.TabIndex = 82
		Me.lblSummaryLedger.Text = "Ledger"
		'
		'tpTurnover
		'
		Me.tpTurnover.Controls.Add(Me.gbTurnover)
		Me.tpTurnover.Location = New System.Drawing.Point(4, 22)
		Me.tpTurnover.Name = "tpTurnover"
		Me.tpTurnover.Size = New System.Drawing.Size(768, 649)
		Me.tpTurnover.TabIndex = 7
		Me.tpTurnover.Text = "Turnover"
		Me.tpTurnover.UseVisualStyleBackColor = True
		'
		'gbTurnover
		'
		Me.gbTurnover.Controls.Add(Me.lvwTurnover)
		Me.gbTurnover.Location = New System.Drawing.Point(12, 12)
		Me.gbTurnover.Name = "gbTurnover"
		Me.gbTurnover.Size = New System.Drawing.Size(414, 625)
		Me.gbTurnover.TabIndex = 0
		Me.gbTurnover.TabStop = False
		Me.gbTurnover.Text = "Invoices by year based on Proactis invoices and credits"
		'
		'lvwTurnover
		'
		Me.lvwTurnover.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwTurnover.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTurnoverYear, Me.colTurnoverHomeValue, Me.colTurnoverCurrencyValue})
		Me.lvwTurnover.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwTurnover.FullRowSelect = True
		Me.lvwTurnover.GridLines = True
		Me.lvwTurnover.HideSelection = False
		Me.lvwTurnover.Location = New System.Drawing.Point(6, 20)
		Me.lvwTurnover.Name = "lvwTurnover"
		Me.lvwTurnover.Size = New System.Drawing.Size(397, 595)
		Me.lvwTurnover.TabIndex = 0
		Me.lvwTurnover.UseCompatibleStateImageBehavior = False
		Me.lvwTurnover.View = System.Windows.Forms.View.Details
		'
		'colTurnoverYear
		'
		Me.colTurnoverYear.Text = "Financial Year"
		Me.colTurnoverYear.Width = 140
		'
		'colTurnoverHomeValue
		'
		Me.colTurnoverHomeValue.Text = "Home Value"
		Me.colTurnoverHomeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colTurnoverHomeValue.Width = 120
		'
		'colTurnoverCurrencyValue
		'
		Me.colTurnoverCurrencyValue.Text = "Currency Value"
		Me.colTurnoverCurrencyValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colTurnoverCurrencyValue.Width = 120
		'
		'tpAgedDebt
		'
		Me.tpAgedDebt.Controls.Add(Me.gbStatement)
		Me.tpAgedDebt.Controls.Add(Me.gbAgedDebtOption)
		Me.tpAgedDebt.Controls.Add(Me.tvAgedDebt)
		Me.tpAgedDebt.Location = New System.Drawing.Point(4, 22)
		Me.tpAgedDebt.Name = "tpAgedDebt"
		Me.tpAgedDebt.Padding = New System.Windows.Forms.Padding(3)
		Me.tpAgedDebt.Size = New System.Drawing.Size(768, 649)
		Me.tpAgedDebt.TabIndex = 1
		Me.tpAgedDebt.Text = "Aged Debt"
		Me.tpAgedDebt.UseVisualStyleBackColor = True
		'
		'gbStatement
		'
		Me.gbStatement.Controls.Add(Me.rbViewer)
		Me.gbStatement.Controls.Add(Me.rbPDF)
		Me.gbStatement.Controls.Add(Me.lblStatementAsAt)
		Me.gbStatement.Controls.Add(Me.btnStatement)
		Me.gbStatement.Controls.Add(Me.dtpStatement)
		Me.gbStatement.Location = New System.Drawing.Point(350, 12)
		Me.gbStatement.Name = "gbStatement"
		Me.gbStatement.Size = New System.Drawing.Size(277, 85)
		Me.gbStatement.TabIndex = 2
		Me.gbStatement.TabStop = False
		Me.gbStatement.Text = "Statement of Account"
		'
		'rbViewer
		'
		Me.rbViewer.AutoSize = True
		Me.rbViewer.Location = New System.Drawing.Point(176, 52)
		Me.rbViewer.Name = "rbViewer"
		Me.rbViewer.Size = New System.Drawing.Size(91, 17)
		Me.rbViewer.TabIndex = 6
		Me.rbViewer.TabStop = True
		Me.rbViewer.Text = "Report viewer"
		Me.rbViewer.UseVisualStyleBackColor = True
		'
		'rbPDF
		'
		Me.rbPDF.AutoSize = True
		Me.rbPDF.Location = New System.Drawing.Point(117, 52)
		Me.rbPDF.Name = "rbPDF"
		Me.rbPDF.Size = New System.Drawing.Size(46, 17)
		Me.rbPDF.TabIndex = 6
		Me.rbPDF.TabStop = True
		Me.rbPDF.Text = "PDF"
		Me.rbPDF.UseVisualStyleBackColor = True
		'
		'lblStatementAsAt
		'
		Me.lblStatementAsAt.AutoSize = True
		Me.lblStatementAsAt.Location = New System.Drawing.Point(81, 25)
		Me.lblStatementAsAt.Name = "lblStatementAsAt"
		Me.lblStatementAsAt.Size = New System.Drawing.Size(30, 13)
		Me.lblStatementAsAt.TabIndex = 5
		Me.lblStatementAsAt.Text = "as at"
		'
		'btnStatement
		'
		Me.btnStatement.Location = New System.Drawing.Point(12, 20)
		Me.btnStatement.Name = "btnStatement"
		Me.btnStatement.Size = New System.Drawing.Size(63, 23)
		Me.btnStatement.TabIndex = 3
		Me.btnStatement.Text = "Statement"
		Me.btnStatement.UseVisualStyleBackColor = True
		'
		'dtpStatement
		'
		Me.dtpStatement.Location = New System.Drawing.Point(117, 23)
		Me.dtpStatement.Name = "dtpStatement"
		Me.dtpStatement.ShowCheckBox = True
		Me.dtpStatement.Size = New System.Drawing.Size(150, 20)
		Me.dtpStatement.TabIndex = 4
		'
		'gbAgedDebtOption
		'
		Me.gbAgedDebtOption.Controls.Add(Me.cboFilterNom)
		Me.gbAgedDebtOption.Controls.Add(Me.lblFilterNom)
		Me.gbAgedDebtOption.Controls.Add(Me.chkHomeCurrency)
		Me.gbAgedDebtOption.Controls.Add(Me.btnAllocate)
		Me.gbAgedDebtOption.Controls.Add(Me.rbList)
		Me.gbAgedDebtOption.Controls.Add(Me.rbTreeView)
		Me.gbAgedDebtOption.Location = New System.Drawing.Point(12, 12)
		Me.gbAgedDebtOption.Name = "gbAgedDebtOption"
		Me.gbAgedDebtOption.Size = New System.Drawing.Size(332, 85)
		Me.gbAgedDebtOption.TabIndex = 0
		Me.gbAgedDebtOption.TabStop = False
		Me.gbAgedDebtOption.Text = "Option"
		'
		'cboFilterNom
		'
		Me.cboFilterNom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFilterNom.FormattingEnabled = True
		Me.cboFilterNom.Location = New System.Drawing.Point(211, 47)
		Me.cboFilterNom.Name = "cboFilterNom"
		Me.cboFilterNom.Size = New System.Drawing.Size(109, 21)
		Me.cboFilterNom.TabIndex = 4
		'
		'lblFilterNom
		'
		Me.lblFilterNom.AutoSize = True
		Me.lblFilterNom.Location = New System.Drawing.Point(160, 52)
		Me.lblFilterNom.Name = "lblFilterNom"
		Me.lblFilterNom.Size = New System.Drawing.Size(45, 13)
		Me.lblFilterNom.TabIndex = 4
		Me.lblFilterNom.Text = "Nominal"
		'
		'chkHomeCurrency
		'
		Me.chkHomeCurrency.AutoSize = True
		Me.chkHomeCurrency.Location = New System.Drawing.Point(17, 49)
		Me.chkHomeCurrency.Name = "chkHomeCurrency"
		Me.chkHomeCurrency.Size = New System.Drawing.Size(137, 17)
		Me.chkHomeCurrency.TabIndex = 3
		Me.chkHomeCurrency.Text = "Show in home currency"
		Me.chkHomeCurrency.UseVisualStyleBackColor = True
		'
		'btnAllocate
		'
		Me.btnAllocate.Location = New System.Drawing.Point(262, 20)
		Me.btnAllocate.Name = "btnAllocate"
		Me.btnAllocate.Size = New System.Drawing.Size(58, 23)
		Me.btnAllocate.TabIndex = 2
		Me.btnAllocate.Text = "Allocate"
		Me.btnAllocate.UseVisualStyleBackColor = True
		'
		'rbList
		'
		Me.rbList.AutoSize = True
		Me.rbList.Location = New System.Drawing.Point(106, 23)
		Me.rbList.Name = "rbList"
		Me.rbList.Size = New System.Drawing.Size(150, 17)
		Me.rbList.TabIndex = 1
		Me.rbList.TabStop = True
		Me.rbList.Text = "View as list with comments"
		Me.rbList.UseVisualStyleBackColor = True
		'
		'rbTreeView
		'
		Me.rbTreeView.AutoSize = True
		Me.rbTreeView.Location = New System.Drawing.Point(17, 23)
		Me.rbTreeView.Name = "rbTreeView"
		Me.rbTreeView.Size = New System.Drawing.Size(83, 17)
		Me.rbTreeView.TabIndex = 0
		Me.rbTreeView.TabStop = True
		Me.rbTreeView.Text = "View as tree"
		Me.rbTreeView.UseVisualStyleBackColor = True
		'
		'tvAgedDebt
		'
		Me.tvAgedDebt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.tvAgedDebt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tvAgedDebt.ContextMenuStrip = Me.cmsAgedDebtTree
		Me.tvAgedDebt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.tvAgedDebt.Location = New System.Drawing.Point(12, 103)
		Me.tvAgedDebt.Name = "tvAgedDebt"
		Me.tvAgedDebt.Size = New System.Drawing.Size(615, 523)
		Me.tvAgedDebt.TabIndex = 1
		'
		'cmsAgedDebtTree
		'
		Me.cmsAgedDebtTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsAgedDebtTreeViewProactisDocument, Me.cmsAgedDebtTreeViewDreamDocument})
		Me.cmsAgedDebtTree.Name = "cmsAgedDebtTree"
		Me.cmsAgedDebtTree.Size = New System.Drawing.Size(203, 48)
		'
		'cmsAgedDebtTreeViewProactisDocument
		'
		Me.cmsAgedDebtTreeViewProactisDocument.Image = My.Resources.Resources.document_information16
		Me.cmsAgedDebtTreeViewProactisDocument.Name = "cmsAgedDebtTreeViewProactisDocument"
		Me.cmsAgedDebtTreeViewProactisDocument.Size = New System.Drawing.Size(202, 22)
		Me.cmsAgedDebtTreeViewProactisDocument.Text = "View Proactis document"
		'
		'cmsAgedDebtTreeViewDreamDocument
		'
		Me.cmsAgedDebtTreeViewDreamDocument.Image = My.Resources.Resources.object_ball16
		Me.cmsAgedDebtTreeViewDreamDocument.Name = "cmsAgedDebtTreeViewDreamDocument"
		Me.cmsAgedDebtTreeViewDreamDocument.Size = New System.Drawing.Size(202, 22)
		Me.cmsAgedDebtTreeViewDreamDocument.Text = "View Dream document"
		'
		'tpDocuments
		'
		Me.tpDocuments.Controls.Add(Me.lblDocDC)
		Me.tpDocuments.Controls.Add(Me.btnDocsRefresh)
		Me.tpDocuments.Controls.Add(Me.lblDocsDays2)
		Me.tpDocuments.Controls.Add(Me.txtDocsDays)
		Me.tpDocuments.Controls.Add(Me.lblDocsDays1)
		Me.tpDocuments.Controls.Add(Me.lvwDocuments)
		Me.tpDocuments.Controls.Add(Me.cboDocumentTypes)
		Me.tpDocuments.Controls.Add(Me.lblDocumentTypes)
		Me.tpDocuments.Controls.Add(Me.chkIncUADocuments)
		Me.tpDocuments.Location = New System.Drawing.Point(4, 22)
		Me.tpDocuments.Name = "tpDocuments"
		Me.tpDocuments.Size = New System.Drawing.Size(768, 649)
		Me.tpDocuments.TabIndex = 2
		Me.tpDocuments.Text = "Documents"
		Me.tpDocuments.UseVisualStyleBackColor = True
		'
		'lblDocDC
		'
		Me.lblDocDC.AutoSize = True
		Me.lblDocDC.Location = New System.Drawing.Point(470, 44)
		Me.lblDocDC.Name = "lblDocDC"
		Me.lblDocDC.Size = New System.Drawing.Size(282, 13)
		Me.lblDocDC.TabIndex = 17
		Me.lblDocDC.Text = "Double-click a document to view it, or use right-click menu"
		'
		'btnDocsRefresh
		'
		Me.btnDocsRefresh.Location = New System.Drawing.Point(602, 10)
		Me.btnDocsRefresh.Name = "btnDocsRefresh"
		Me.btnDocsRefresh.Size = New System.Drawing.Size(56, 23)
		Me.btnDocsRefresh.TabIndex = 16
		Me.btnDocsRefresh.Text = "Refresh"
		Me.btnDocsRefresh.UseVisualStyleBackColor = True
		'
		'lblDocsDays2
		'
		Me.lblDocsDays2.AutoSize = True
		Me.lblDocsDays2.Location = New System.Drawing.Point(558, 15)
		Me.lblDocsDays2.Name = "lblDocsDays2"
		Me.lblDocsDays2.Size = New System.Drawing.Size(29, 13)
		Me.lblDocsDays2.TabIndex = 15
		Me.lblDocsDays2.Text = "days"
		'
		'txtDocsDays
		'
		Me.txtDocsDays.Location = New System.Drawing.Point(503, 12)
		Me.txtDocsDays.Name = "txtDocsDays"
		Me.txtDocsDays.Size = New System.Drawing.Size(49, 20)
		Me.txtDocsDays.TabIndex = 14
		'
		'lblDocsDays1
		'
		Me.lblDocsDays1.AutoSize = True
		Me.lblDocsDays1.Location = New System.Drawing.Point(328, 15)
		Me.lblDocsDays1.Name = "lblDocsDays1"
		Me.lblDocsDays1.Size = New System.Drawing.Size(167, 13)
		Me.lblDocsDays1.TabIndex = 13
		Me.lblDocsDays1.Text = "Show documents dated in the last"
		'
		'lvwDocuments
		'
		Me.lvwDocuments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwDocuments.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwDocuments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDocsDocNo, Me.colDocsDocDate, Me.colDocsHomeValue, Me.colDocsCurrencyValue, Me.colDocsDocType, Me.colDocsStatus})
		Me.lvwDocuments.ContextMenuStrip = Me.cmsDocuments
		Me.lvwDocuments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwDocuments.FullRowSelect = True
		Me.lvwDocuments.Location = New System.Drawing.Point(12, 60)
		Me.lvwDocuments.MultiSelect = False
		Me.lvwDocuments.Name = "lvwDocuments"
		Me.lvwDocuments.Size = New System.Drawing.Size(740, 576)
		Me.lvwDocuments.TabIndex = 12
		Me.lvwDocuments.UseCompatibleStateImageBehavior = False
		Me.lvwDocuments.View = System.Windows.Forms.View.Details
		'
		'colDocsDocNo
		'
		Me.colDocsDocNo.Text = "Document No"
		Me.colDocsDocNo.Width = 80
		'
		'colDocsDocDate
		'
		Me.colDocsDocDate.Text = "Document Date"
		Me.colDocsDocDate.Width = 90
		'
		'colDocsHomeValue
		'
		Me.colDocsHomeValue.Text = "Home Value"
		Me.colDocsHomeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colDocsHomeValue.Width = 100
		'
		'colDocsCurrencyValue
		'
		Me.colDocsCurrencyValue.Text = "Currency Value"
		Me.colDocsCurrencyValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colDocsCurrencyValue.Width = 100
		'
		'colDocsDocType
		'
		Me.colDocsDocType.Text = "Document Type"
		Me.colDocsDocType.Width = 220
		'
		'colDocsStatus
		'
		Me.colDocsStatus.Text = "Status"
		Me.colDocsStatus.Width = 120
		'
		'cmsDocuments
		'
		Me.cmsDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDocumentsNewComment, Me.cmsDocumentsViewComments, Me.cmsDocumentsViewDocument, Me.cmsDocumentsReprint, Me.cmsDocumentsMessaging, Me.sepChangeDueDate, Me.cmsDocumentsChangeDueDate})
		Me.cmsDocuments.Name = "cmsDocuments"
		Me.cmsDocuments.Size = New System.Drawing.Size(171, 142)
		'
		'cmsDocumentsNewComment
		'
		Me.cmsDocumentsNewComment.Image = My.Resources.Resources.document_add16
		Me.cmsDocumentsNewComment.Name = "cmsDocumentsNewComment"
		Me.cmsDocumentsNewComment.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsNewComment.Text = "New Comment"
		'
		'cmsDocumentsViewComments
		'
		Me.cmsDocumentsViewComments.Image = My.Resources.Resources.document_find16
		Me.cmsDocumentsViewComments.Name = "cmsDocumentsViewComments"
		Me.cmsDocumentsViewComments.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsViewComments.Text = "View Comments"
		'
		'cmsDocumentsViewDocument
		'
		Me.cmsDocumentsViewDocument.Image = My.Resources.Resources.document_information16
		Me.cmsDocumentsViewDocument.Name = "cmsDocumentsViewDocument"
		Me.cmsDocumentsViewDocument.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsViewDocument.Text = "View Document"
		'
		'cmsDocumentsReprint
		'
		Me.cmsDocumentsReprint.Image = My.Resources.Resources.printer216
		Me.cmsDocumentsReprint.Name = "cmsDocumentsReprint"
		Me.cmsDocumentsReprint.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsReprint.Text = "Reprint document"
		'
		'cmsDocumentsMessaging
		'
		Me.cmsDocumentsMessaging.Image = My.Resources.Resources.telephone216
		Me.cmsDocumentsMessaging.Name = "cmsDocumentsMessaging"
		Me.cmsDocumentsMessaging.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsMessaging.Text = "Messaging"
		'
		'sepChangeDueDate
		'
		Me.sepChangeDueDate.Name = "sepChangeDueDate"
		Me.sepChangeDueDate.Size = New System.Drawing.Size(167, 6)
		'
		'cmsDocumentsChangeDueDate
		'
		Me.cmsDocumentsChangeDueDate.Image = My.Resources.Resources.document_edit16
		Me.cmsDocumentsChangeDueDate.Name = "cmsDocumentsChangeDueDate"
		Me.cmsDocumentsChangeDueDate.Size = New System.Drawing.Size(170, 22)
		Me.cmsDocumentsChangeDueDate.Text = "Change due date"
		'
		'cboDocumentTypes
		'
		Me.cboDocumentTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboDocumentTypes.FormattingEnabled = True
		Me.cboDocumentTypes.Location = New System.Drawing.Point(104, 12)
		Me.cboDocumentTypes.Name = "cboDocumentTypes"
		Me.cboDocumentTypes.Size = New System.Drawing.Size(205, 21)
		Me.cboDocumentTypes.TabIndex = 11
		'
		'lblDocumentTypes
		'
		Me.lblDocumentTypes.AutoSize = True
		Me.lblDocumentTypes.Location = New System.Drawing.Point(10, 15)
		Me.lblDocumentTypes.Name = "lblDocumentTypes"
		Me.lblDocumentTypes.Size = New System.Drawing.Size(88, 13)
		Me.lblDocumentTypes.TabIndex = 10
		Me.lblDocumentTypes.Text = "Document Types"
		'
		'chkIncUADocuments
		'
		Me.chkIncUADocuments.AutoSize = True
		Me.chkIncUADocuments.Location = New System.Drawing.Point(104, 39)
		Me.chkIncUADocuments.Name = "chkIncUADocuments"
		Me.chkIncUADocuments.Size = New System.Drawing.Size(180, 17)
		Me.chkIncUADocuments.TabIndex = 9
		Me.chkIncUADocuments.Text = "Include unauthorised documents"
		Me.chkIncUADocuments.UseVisualStyleBackColor = True
		'
		'tpUnpaids
		'
		Me.tpUnpaids.Controls.Add(Me.lblDreamDC)
		Me.tpUnpaids.Controls.Add(Me.gbDream)
		Me.tpUnpaids.Controls.Add(Me.lvwUnpaids)
		Me.tpUnpaids.Location = New System.Drawing.Point(4, 22)
		Me.tpUnpaids.Name = "tpUnpaids"
		Me.tpUnpaids.Size = New System.Drawing.Size(768, 649)
		Me.tpUnpaids.TabIndex = 6
		Me.tpUnpaids.Text = "Unpaid Items"
		Me.tpUnpaids.UseVisualStyleBackColor = True
		'
		'lblDreamDC
		'
		Me.lblDreamDC.Location = New System.Drawing.Point(535, 20)
		Me.lblDreamDC.Name = "lblDreamDC"
		Me.lblDreamDC.Size = New System.Drawing.Size(181, 42)
		Me.lblDreamDC.TabIndex = 18
		Me.lblDreamDC.Text = "Double-click a document to view it, or use the right-click menu"
		'
		'gbDream
		'
		Me.gbDream.Controls.Add(Me.chkSortDesc)
		Me.gbDream.Controls.Add(Me.rbAccount)
		Me.gbDream.Controls.Add(Me.rbPerfDate)
		Me.gbDream.Controls.Add(Me.rbDueDate)
		Me.gbDream.Controls.Add(Me.rbDocDate)
		Me.gbDream.Location = New System.Drawing.Point(12, 12)
		Me.gbDream.Name = "gbDream"
		Me.gbDream.Size = New System.Drawing.Size(517, 55)
		Me.gbDream.TabIndex = 0
		Me.gbDream.TabStop = False
		Me.gbDream.Text = "View unpaid items sorted by"
		'
		'chkSortDesc
		'
		Me.chkSortDesc.AutoSize = True
		Me.chkSortDesc.Location = New System.Drawing.Point(400, 24)
		Me.chkSortDesc.Name = "chkSortDesc"
		Me.chkSortDesc.Size = New System.Drawing.Size(105, 17)
		Me.chkSortDesc.TabIndex = 4
		Me.chkSortDesc.Text = "Sort Descending"
		Me.chkSortDesc.UseVisualStyleBackColor = True
		'
		'rbAccount
		'
		Me.rbAccount.AutoSize = True
		Me.rbAccount.Location = New System.Drawing.Point(319, 23)
		Me.rbAccount.Name = "rbAccount"
		Me.rbAccount.Size = New System.Drawing.Size(65, 17)
		Me.rbAccount.TabIndex = 3
		Me.rbAccount.TabStop = True
		Me.rbAccount.Text = "Account"
		Me.rbAccount.UseVisualStyleBackColor = True
		'
		'rbPerfDate
		'
		Me.rbPerfDate.AutoSize = True
		Me.rbPerfDate.Location = New System.Drawing.Point(204, 23)
		Me.rbPerfDate.Name = "rbPerfDate"
		Me.rbPerfDate.Size = New System.Drawing.Size(109, 17)
		Me.rbPerfDate.TabIndex = 2
		Me.rbPerfDate.TabStop = True
		Me.rbPerfDate.Text = "Performance date"
		Me.rbPerfDate.UseVisualStyleBackColor = True
		'
		'rbDueDate
		'
		Me.rbDueDate.AutoSize = True
		Me.rbDueDate.Location = New System.Drawing.Point(125, 23)
		Me.rbDueDate.Name = "rbDueDate"
		Me.rbDueDate.Size = New System.Drawing.Size(69, 17)
		Me.rbDueDate.TabIndex = 1
		Me.rbDueDate.TabStop = True
		Me.rbDueDate.Text = "Due date"
		Me.rbDueDate.UseVisualStyleBackColor = True
		'
		'rbDocDate
		'
		Me.rbDocDate.AutoSize = True
		Me.rbDocDate.Location = New System.Drawing.Point(17, 23)
		Me.rbDocDate.Name = "rbDocDate"
		Me.rbDocDate.Size = New System.Drawing.Size(98, 17)
		Me.rbDocDate.TabIndex = 0
		Me.rbDocDate.TabStop = True
		Me.rbDocDate.Text = "Document date"
		Me.rbDocDate.UseVisualStyleBackColor = True
		'
		'lvwUnpaids
		'
		Me.lvwUnpaids.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwUnpaids.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwUnpaids.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDreamAccount, Me.colDreamDocNo, Me.colDreamDocDate, Me.colDreamDueDate, Me.colDreamHomeValue, Me.colDreamDocValue, Me.colDreamCurrency, Me.colDreamDocStatus, Me.colDreamPerfDate})
		Me.lvwUnpaids.ContextMenuStrip = Me.cmsDocuments
		Me.lvwUnpaids.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwUnpaids.FullRowSelect = True
		Me.lvwUnpaids.Location = New System.Drawing.Point(12, 77)
		Me.lvwUnpaids.MultiSelect = False
		Me.lvwUnpaids.Name = "lvwUnpaids"
		Me.lvwUnpaids.Size = New System.Drawing.Size(740, 559)
		Me.lvwUnpaids.TabIndex = 1
		Me.lvwUnpaids.UseCompatibleStateImageBehavior = False
		Me.lvwUnpaids.View = System.Windows.Forms.View.Details
		'
		'colDreamAccount
		'
		Me.colDreamAccount.Text = "Account"
		'
		'colDreamDocNo
		'
		Me.colDreamDocNo.Text = "Document No"
		Me.colDreamDocNo.Width = 80
		'
		'colDreamDocDate
		'
		Me.colDreamDocDate.Text = "Document Date"
		Me.colDreamDocDate.Width = 90
		'
		'colDreamDueDate
		'
		Me.colDreamDueDate.Text = "Due Date"
		Me.colDreamDueDate.Width = 90
		'
		'colDreamHomeValue
		'
		Me.colDreamHomeValue.Text = "Value (Home)"
		Me.colDreamHomeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colDreamHomeValue.Width = 100
		'
		'colDreamDocValue
		'
		Me.colDreamDocValue.Text = "Value (Document)"
		Me.colDreamDocValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colDreamDocValue.Width = 100
		'
		'colDreamCurrency
		'
		Me.colDreamCurrency.Text = "Currency"
		Me.colDreamCurrency.Width = 70
		'
		'colDreamDocStatus
		'
		Me.colDreamDocStatus.Text = "Status"
		Me.colDreamDocStatus.Width = 50
		'
		'colDreamPerfDate
		'
		Me.colDreamPerfDate.Text = "1st Perf Date"
		Me.colDreamPerfDate.Width = 90
		'
		'tpDiary
		'
		Me.tpDiary.Controls.Add(Me.lblDiaryHeading)
		Me.tpDiary.Controls.Add(Me.lvwDiary)
		Me.tpDiary.Location = New System.Drawing.Point(4, 22)
		Me.tpDiary.Name = "tpDiary"
		Me.tpDiary.Size = New System.Drawing.Size(768, 649)
		Me.tpDiary.TabIndex = 3
		Me.tpDiary.Text = "Diary"
		Me.tpDiary.UseVisualStyleBackColor = True
		'
		'lblDiaryHeading
		'
		Me.lblDiaryHeading.AutoSize = True
		Me.lblDiaryHeading.Location = New System.Drawing.Point(12, 20)
		Me.lblDiaryHeading.Name = "lblDiaryHeading"
		Me.lblDiaryHeading.Size = New System.Drawing.Size(92, 13)
		Me.lblDiaryHeading.TabIndex = 1
		Me.lblDiaryHeading.Text = "Diary for Account:"
		'
		'lvwDiary
		'
		Me.lvwDiary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwDiary.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwDiary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDiaryDescription, Me.colDiaryDate, Me.colDiaryTime, Me.colDiaryUser, Me.colDiaryComments, Me.colDiaryDateTime})
		Me.lvwDiary.ContextMenuStrip = Me.cmsDiary
		Me.lvwDiary.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwDiary.FullRowSelect = True
		Me.lvwDiary.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.lvwDiary.HideSelection = False
		Me.lvwDiary.Location = New System.Drawing.Point(12, 36)
		Me.lvwDiary.MultiSelect = False
		Me.lvwDiary.Name = "lvwDiary"
		Me.lvwDiary.Size = New System.Drawing.Size(740, 600)
		Me.lvwDiary.TabIndex = 0
		Me.lvwDiary.UseCompatibleStateImageBehavior = False
		Me.lvwDiary.View = System.Windows.Forms.View.Details
		'
		'colDiaryDescription
		'
		Me.colDiaryDescription.Text = "Description"
		Me.colDiaryDescription.Width = 80
		'
		'colDiaryDate
		'
		Me.colDiaryDate.Text = "Date"
		Me.colDiaryDate.Width = 75
		'
		'colDiaryTime
		'
		Me.colDiaryTime.Text = "Time"
		'
		'colDiaryUser
		'
		Me.colDiaryUser.Text = "User"
		Me.colDiaryUser.Width = 66
		'
		'colDiaryComments
		'
		Me.colDiaryComments.Text = "Comments"
		Me.colDiaryComments.Width = 298
		'
		'colDiaryDateTime
		'
		Me.colDiaryDateTime.Text = "Date/Time"
		Me.colDiaryDateTime.Width = 142
		'
		'cmsDiary
		'
		Me.cmsDiary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDiaryNewComment, Me.cmsDiaryEditComment, Me.cmsDiaryDeleteComment, Me.ToolStripSeparator1, Me.cmsDiarySaveToExcel})
		Me.cmsDiary.Name = "cmsDiary"
		Me.cmsDiary.Size = New System.Drawing.Size(202, 98)
		'
		'cmsDiaryNewComment
		'
		Me.cmsDiaryNewComment.Image = My.Resources.Resources.document_add16
		Me.cmsDiaryNewComment.Name = "cmsDiaryNewComment"
		Me.cmsDiaryNewComment.Size = New System.Drawing.Size(201, 22)
		Me.cmsDiaryNewComment.Text = "New comment"
		'
		'cmsDiaryEditComment
		'
		Me.cmsDiaryEditComment.Image = My.Resources.Resources.document_edit16
		Me.cmsDiaryEditComment.Name = "cmsDiaryEditComment"
		Me.cmsDiaryEditComment.Size = New System.Drawing.Size(201, 22)
		Me.cmsDiaryEditComment.Text = "Edit comment"
		'
		'cmsDiaryDeleteComment
		'
		Me.cmsDiaryDeleteComment.Image = My.Resources.Resources.document_delete16
		Me.cmsDiaryDeleteComment.Name = "cmsDiaryDeleteComment"
		Me.cmsDiaryDeleteComment.Size = New System.Drawing.Size(201, 22)
		Me.cmsDiaryDeleteComment.Text = "Delete comment"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(198, 6)
		'
		'cmsDiarySaveToExcel
		'
		Me.cmsDiarySaveToExcel.Image = My.Resources.Resources.export16
		Me.cmsDiarySaveToExcel.Name = "cmsDiarySaveToExcel"
		Me.cmsDiarySaveToExcel.Size = New System.Drawing.Size(201, 22)
		Me.cmsDiarySaveToExcel.Text = "Save comments to Excel"
		'
		'tpItems
		'
		Me.tpItems.Controls.Add(Me.lvwItems)
		Me.tpItems.Location = New System.Drawing.Point(4, 22)
		Me.tpItems.Name = "tpItems"
		Me.tpItems.Size = New System.Drawing.Size(768, 649)
		Me.tpItems.TabIndex = 4
		Me.tpItems.Text = "Items"
		Me.tpItems.UseVisualStyleBackColor = True
		'
		'lvwItems
		'
		Me.lvwItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvwItems.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSuppItemID, Me.colSuppDescription, Me.colSuppMasterPrice, Me.colSuppHomePrice, Me.colSuppLeadTime, Me.colSuppPreference, Me.colSuppEffFrom, Me.colSuppReference})
		Me.lvwItems.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwItems.FullRowSelect = True
		Me.lvwItems.Location = New System.Drawing.Point(12, 20)
		Me.lvwItems.MultiSelect = False
		Me.lvwItems.Name = "lvwItems"
		Me.lvwItems.Size = New System.Drawing.Size(740, 620)
		Me.lvwItems.TabIndex = 8
		Me.lvwItems.UseCompatibleStateImageBehavior = False
		Me.lvwItems.View = System.Windows.Forms.View.Details
		'
		'colSuppItemID
		'
		Me.colSuppItemID.Text = "Item ID"
		Me.colSuppItemID.Width = 90
		'
		'colSuppDescription
		'
		Me.colSuppDescription.Text = "Description"
		Me.colSuppDescription.Width = 130
		'
		'colSuppMasterPrice
		'
		Me.colSuppMasterPrice.Text = "Master Price"
		Me.colSuppMasterPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colSuppMasterPrice.Width = 76
		'
		'colSuppHomePrice
		'
		Me.colSuppHomePrice.Text = "Price"
		Me.colSuppHomePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colSuppHomePrice.Width = 71
		'
		'colSuppLeadTime
		'
		Me.colSuppLeadTime.Text = "L/Time"
		Me.colSuppLeadTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'colSuppPreference
		'
		Me.colSuppPreference.Text = "Preference"
		Me.colSuppPreference.Width = 80
		'
		'colSuppEffFrom
		'
		Me.colSuppEffFrom.Text = "Effective From"
		Me.colSuppEffFrom.Width = 88
		'
		'colSuppReference
		'
		Me.colSuppReference.Text = "Reference"
		Me.colSuppReference.Width = 120
		'
		'tpComments
		'
		Me.tpComments.Controls.Add(Me.gbReferences)
		Me.tpComments.Controls.Add(Me.gbComments)
		Me.tpComments.Location = New System.Drawing.Point(4, 22)
		Me.tpComments.Name = "tpComments"
		Me.tpComments.Size = New System.Drawing.Size(768, 649)
		Me.tpComments.TabIndex = 5
		Me.tpComments.Text = "Account Comments"
		Me.tpComments.UseVisualStyleBackColor = True
		'
		'gbReferences
		'
		Me.gbReferences.Controls.Add(Me.cboRef8)
		Me.gbReferences.Controls.Add(Me.txtRef8)
		Me.gbReferences.Controls.Add(Me.cboRef7)
		Me.gbReferences.Controls.Add(Me.lblRef8)
		Me.gbReferences.Controls.Add(Me.txtRef7)
		Me.gbReferences.Controls.Add(Me.lblRef7)
		Me.gbReferences.Controls.Add(Me.cboRef6)
		Me.gbReferences.Controls.Add(Me.txtRef6)
		Me.gbReferences.Controls.Add(Me.lblRef6)
		Me.gbReferences.Controls.Add(Me.cboRef5)
		Me.gbReferences.Controls.Add(Me.txtRef5)
		Me.gbReferences.Controls.Add(Me.lblRef5)
		Me.gbReferences.Controls.Add(Me.cboRef4)
		Me.gbReferences.Controls.Add(Me.txtRef4)
		Me.gbReferences.Controls.Add(Me.lblRef4)
		Me.gbReferences.Controls.Add(Me.cboRef3)
		Me.gbReferences.Controls.Add(Me.txtRef3)
		Me.gbReferences.Controls.Add(Me.lblRef3)
		Me.gbReferences.Controls.Add(Me.cboRef2)
		Me.gbReferences.Controls.Add(Me.txtRef2)
		Me.gbReferences.Controls.Add(Me.lblRef2)
		Me.gbReferences.Controls.Add(Me.cboRef1)
		Me.gbReferences.Controls.Add(Me.txtRef1)
		Me.gbReferences.Controls.Add(Me.lblRef1)
		Me.gbReferences.Location = New System.Drawing.Point(12, 172)
		Me.gbReferences.Name = "gbReferences"
		Me.gbReferences.Size = New System.Drawing.Size(490, 242)
		Me.gbReferences.TabIndex = 0
		Me.gbReferences.TabStop = False
		Me.gbReferences.Text = "Account references"
		'
		'cboRef8
		'
		Me.cboRef8.FormattingEnabled = True
		Me.cboRef8.Location = New System.Drawing.Point(162, 201)
		Me.cboRef8.Name = "cboRef8"
		Me.cboRef8.Size = New System.Drawing.Size(311, 21)
		Me.cboRef8.TabIndex = 38
		'
		'txtRef8
		'
		Me.txtRef8.Location = New System.Drawing.Point(162, 201)
		Me.txtRef8.MaxLength = 60
		Me.txtRef8.Name = "txtRef8"
		Me.txtRef8.Size = New System.Drawing.Size(311, 20)
		Me.txtRef8.TabIndex = 40
		'
		'cboRef7
		'
		Me.cboRef7.FormattingEnabled = True
		Me.cboRef7.Location = New System.Drawing.Point(162, 174)
		Me.cboRef7.Name = "cboRef7"
		Me.cboRef7.Size = New System.Drawing.Size(311, 21)
		Me.cboRef7.TabIndex = 38
		'
		'lblRef8
		'
		Me.lblRef8.AutoSize = True
		Me.lblRef8.Location = New System.Drawing.Point(12, 208)
		Me.lblRef8.Name = "lblRef8"
		Me.lblRef8.Size = New System.Drawing.Size(30, 13)
		Me.lblRef8.TabIndex = 39
		Me.lblRef8.Text = "Ref8"
		'
		'txtRef7
		'
		Me.txtRef7.Location = New System.Drawing.Point(162, 174)
		Me.txtRef7.MaxLength = 60
		Me.txtRef7.Name = "txtRef7"
		Me.txtRef7.Size = New System.Drawing.Size(311, 20)
		Me.txtRef7.TabIndex = 40
		'
		'lblRef7
		'
		Me.lblRef7.AutoSize = True
		Me.lblRef7.Location = New System.Drawing.Point(12, 181)
		Me.lblRef7.Name = "lblRef7"
		Me.lblRef7.Size = New System.Drawing.Size(30, 13)
		Me.lblRef7.TabIndex = 39
		Me.lblRef7.Text = "Ref7"
		'
		'cboRef6
		'
		Me.cboRef6.FormattingEnabled = True
		Me.cboRef6.Location = New System.Drawing.Point(162, 147)
		Me.cboRef6.Name = "cboRef6"
		Me.cboRef6.Size = New System.Drawing.Size(311, 21)
		Me.cboRef6.TabIndex = 27
		'
		'txtRef6
		'
		Me.txtRef6.Location = New System.Drawing.Point(162, 147)
		Me.txtRef6.MaxLength = 60
		Me.txtRef6.Name = "txtRef6"
		Me.txtRef6.Size = New System.Drawing.Size(311, 20)
		Me.txtRef6.TabIndex = 37
		'
		'lblRef6
		'
		Me.lblRef6.AutoSize = True
		Me.lblRef6.Location = New System.Drawing.Point(12, 154)
		Me.lblRef6.Name = "lblRef6"
		Me.lblRef6.Size = New System.Drawing.Size(30, 13)
		Me.lblRef6.TabIndex = 36
		Me.lblRef6.Text = "Ref6"
		'
		'cboRef5
		'
		Me.cboRef5.FormattingEnabled = True
		Me.cboRef5.Location = New System.Drawing.Point(162, 120)
		Me.cboRef5.Name = "cboRef5"
		Me.cboRef5.Size = New System.Drawing.Size(311, 21)
		Me.cboRef5.TabIndex = 26
		'
		'txtRef5
		'
		Me.txtRef5.Location = New System.Drawing.Point(162, 120)
		Me.txtRef5.MaxLength = 60
		Me.txtRef5.Name = "txtRef5"
		Me.txtRef5.Size = New System.Drawing.Size(311, 20)
		Me.txtRef5.TabIndex = 35
		'
		'lblRef5
		'
		Me.lblRef5.AutoSize = True
		Me.lblRef5.Location = New System.Drawing.Point(12, 127)
		Me.lblRef5.Name = "lblRef5"
		Me.lblRef5.Size = New System.Drawing.Size(30, 13)
		Me.lblRef5.TabIndex = 34
		Me.lblRef5.Text = "Ref5"
		'
		'cboRef4
		'
		Me.cboRef4.FormattingEnabled = True
		Me.cboRef4.Location = New System.Drawing.Point(162, 94)
		Me.cboRef4.Name = "cboRef4"
		Me.cboRef4.Size = New System.Drawing.Size(311, 21)
		Me.cboRef4.TabIndex = 24
		'
		'txtRef4
		'
		Me.txtRef4.Location = New System.Drawing.Point(162, 94)
		Me.txtRef4.MaxLength = 60
		Me.txtRef4.Name = "txtRef4"
		Me.txtRef4.Size = New System.Drawing.Size(311, 20)
		Me.txtRef4.TabIndex = 33
		'
		'lblRef4
		'
		Me.lblRef4.AutoSize = True
		Me.lblRef4.Location = New System.Drawing.Point(12, 101)
		Me.lblRef4.Name = "lblRef4"
		Me.lblRef4.Size = New System.Drawing.Size(30, 13)
		Me.lblRef4.TabIndex = 32
		Me.lblRef4.Text = "Ref4"
		'
		'cboRef3
		'
		Me.cboRef3.FormattingEnabled = True
		Me.cboRef3.Location = New System.Drawing.Point(162, 67)
		Me.cboRef3.Name = "cboRef3"
		Me.cboRef3.Size = New System.Drawing.Size(311, 21)
		Me.cboRef3.TabIndex = 22
		'
		'txtRef3
		'
		Me.txtRef3.Location = New System.Drawing.Point(162, 67)
		Me.txtRef3.MaxLength = 60
		Me.txtRef3.Name = "txtRef3"
		Me.txtRef3.Size = New System.Drawing.Size(311, 20)
		Me.txtRef3.TabIndex = 31
		'
		'lblRef3
		'
		Me.lblRef3.AutoSize = True
		Me.lblRef3.Location = New System.Drawing.Point(12, 74)
		Me.lblRef3.Name = "lblRef3"
		Me.lblRef3.Size = New System.Drawing.Size(30, 13)
		Me.lblRef3.TabIndex = 30
		Me.lblRef3.Text = "Ref3"
		'
		'cboRef2
		'
		Me.cboRef2.FormattingEnabled = True
		Me.cboRef2.Location = New System.Drawing.Point(162, 40)
		Me.cboRef2.Name = "cboRef2"
		Me.cboRef2.Size = New System.Drawing.Size(311, 21)
		Me.cboRef2.TabIndex = 21
		'
		'txtRef2
		'
		Me.txtRef2.Location = New System.Drawing.Point(162, 40)
		Me.txtRef2.MaxLength = 60
		Me.txtRef2.Name = "txtRef2"
		Me.txtRef2.Size = New System.Drawing.Size(311, 20)
		Me.txtRef2.TabIndex = 29
		'
		'lblRef2
		'
		Me.lblRef2.AutoSize = True
		Me.lblRef2.Location = New System.Drawing.Point(12, 47)
		Me.lblRef2.Name = "lblRef2"
		Me.lblRef2.Size = New System.Drawing.Size(30, 13)
		Me.lblRef2.TabIndex = 28
		Me.lblRef2.Text = "Ref2"
		'
		'cboRef1
		'
		Me.cboRef1.FormattingEnabled = True
		Me.cboRef1.Location = New System.Drawing.Point(162, 13)
		Me.cboRef1.Name = "cboRef1"
		Me.cboRef1.Size = New System.Drawing.Size(311, 21)
		Me.cboRef1.TabIndex = 20
		'
		'txtRef1
		'
		Me.txtRef1.Location = New System.Drawing.Point(162, 13)
		Me.txtRef1.MaxLength = 60
		Me.txtRef1.Name = "txtRef1"
		Me.txtRef1.Size = New System.Drawing.Size(311, 20)
		Me.txtRef1.TabIndex = 25
		'
		'lblRef1
		'
		Me.lblRef1.AutoSize = True
		Me.lblRef1.Location = New System.Drawing.Point(12, 20)
		Me.lblRef1.Name = "lblRef1"
		Me.lblRef1.Size = New System.Drawing.Size(30, 13)
		Me.lblRef1.TabIndex = 23
		Me.lblRef1.Text = "Ref1"
		'
		'gbComments
		'
		Me.gbComments.Controls.Add(Me.txtAccountComments)
		Me.gbComments.Location = New System.Drawing.Point(12, 12)
		Me.gbComments.Name = "gbComments"
		Me.gbComments.Size = New System.Drawing.Size(490, 154)
		Me.gbComments.TabIndex = 0
		Me.gbComments.TabStop = False
		Me.gbComments.Text = "Account comments"
		'
		'txtAccountComments
		'
		Me.txtAccountComments.BackColor = System.Drawing.SystemColors.Window
		Me.txtAccountComments.Location = New System.Drawing.Point(12, 20)
		Me.txtAccountComments.Multiline = True
		Me.txtAccountComments.Name = "txtAccountComments"
		Me.txtAccountComments.ReadOnly = True
		Me.txtAccountComments.Size = New System.Drawing.Size(461, 122)
		Me.txtAccountComments.TabIndex = 0
		'
		'gbLedger
		'
		Me.gbLedger.Controls.Add(Me.cboLedger)
		Me.gbLedger.Controls.Add(Me.rbPurchase)
		Me.gbLedger.Controls.Add(Me.rbSales)
		Me.gbLedger.Location = New System.Drawing.Point(6, 6)
		Me.gbLedger.Name = "gbLedger"
		Me.gbLedger.Size = New System.Drawing.Size(200, 80)
		Me.gbLedger.TabIndex = 0
		Me.gbLedger.TabStop = False
		Me.gbLedger.Text = "Ledger"
		'
		'cboLedger
		'
		Me.cboLedger.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboLedger.FormattingEnabled = True
		Me.cboLedger.Location = New System.Drawing.Point(16, 45)
		Me.cboLedger.Name = "cboLedger"
		Me.cboLedger.Size = New System.Drawing.Size(167, 21)
		Me.cboLedger.TabIndex = 1
		'
		'rbPurchase
		'
		Me.rbPurchase.AutoSize = True
		Me.rbPurchase.Checked = True
		Me.rbPurchase.Location = New System.Drawing.Point(83, 20)
		Me.rbPurchase.Name = "rbPurchase"
		Me.rbPurchase.Size = New System.Drawing.Size(70, 17)
		Me.rbPurchase.TabIndex = 0
		Me.rbPurchase.TabStop = True
		Me.rbPurchase.Text = "Purchase"
		Me.rbPurchase.UseVisualStyleBackColor = True
		'
		'rbSales
		'
		Me.rbSales.AutoSize = True
		Me.rbSales.Location = New System.Drawing.Point(16, 20)
		Me.rbSales.Name = "rbSales"
		Me.rbSales.Size = New System.Drawing.Size(51, 17)
		Me.rbSales.TabIndex = 0
		Me.rbSales.Text = "Sales"
		Me.rbSales.UseVisualStyleBackColor = True
		'
		'gbAccount
		'
		Me.gbAccount.Controls.Add(Me.chkDebtorsSummary)
		Me.gbAccount.Controls.Add(Me.chkDebtorsMode)
		Me.gbAccount.Controls.Add(Me.txtAccountSearch)
		Me.gbAccount.Location = New System.Drawing.Point(6, 92)
		Me.gbAccount.Name = "gbAccount"
		Me.gbAccount.Size = New System.Drawing.Size(200, 75)
		Me.gbAccount.TabIndex = 1
		Me.gbAccount.TabStop = False
		Me.gbAccount.Text = "Account"
		'
		'chkDebtorsSummary
		'
		Me.chkDebtorsSummary.AutoSize = True
		Me.chkDebtorsSummary.Location = New System.Drawing.Point(114, 45)
		Me.chkDebtorsSummary.Name = "chkDebtorsSummary"
		Me.chkDebtorsSummary.Size = New System.Drawing.Size(69, 17)
		Me.chkDebtorsSummary.TabIndex = 2
		Me.chkDebtorsSummary.Text = "Summary"
		Me.chkDebtorsSummary.UseVisualStyleBackColor = True
		'
		'chkDebtorsMode
		'
		Me.chkDebtorsMode.AutoSize = True
		Me.chkDebtorsMode.Location = New System.Drawing.Point(16, 45)
		Me.chkDebtorsMode.Name = "chkDebtorsMode"
		Me.chkDebtorsMode.Size = New System.Drawing.Size(92, 17)
		Me.chkDebtorsMode.TabIndex = 1
		Me.chkDebtorsMode.Text = "Debtors mode"
		Me.chkDebtorsMode.UseVisualStyleBackColor = True
		'
		'txtAccountSearch
		'
		Me.txtAccountSearch.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtAccountSearch.Location = New System.Drawing.Point(16, 19)
		Me.txtAccountSearch.Name = "txtAccountSearch"
		Me.txtAccountSearch.Size = New System.Drawing.Size(167, 20)
		Me.txtAccountSearch.TabIndex = 0
		'
		'lvwAccountList
		'
		Me.lvwAccountList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lvwAccountList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.lvwAccountList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLedger, Me.colAccount, Me.colTitle})
		Me.lvwAccountList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lvwAccountList.FullRowSelect = True
		Me.lvwAccountList.Location = New System.Drawing.Point(6, 173)
		Me.lvwAccountList.MultiSelect = False
		Me.lvwAccountList.Name = "lvwAccountList"
		Me.lvwAccountList.Size = New System.Drawing.Size(200, 514)
		Me.lvwAccountList.TabIndex = 2
		Me.lvwAccountList.UseCompatibleStateImageBehavior = False
		Me.lvwAccountList.View = System.Windows.Forms.View.Details
		'
		'colLedger
		'
		Me.colLedger.Width = 0
		'
		'colAccount
		'
		Me.colAccount.Text = "Account"
		Me.colAccount.Width = 85
		'
		'colTitle
		'
		Me.colTitle.Text = "Title"
		Me.colTitle.Width = 137
		'
		'frmAccountEnquiry
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(1000, 745)
		Me.Controls.Add(Me.lvwAccountList)
		Me.Controls.Add(Me.gbAccount)
		Me.Controls.Add(Me.gbLedger)
		Me.Controls.Add(Me.tabMain)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmAccountEnquiry"
		Me.Text = ""
		Me.WebHelpURL = ""
		Me.Controls.SetChildIndex(Me.tabMain, 0)
		Me.Controls.SetChildIndex(Me.gbLedger, 0)
		Me.Controls.SetChildIndex(Me.gbAccount, 0)
		Me.Controls.SetChildIndex(Me.lvwAccountList, 0)
		Me.tabMain.ResumeLayout(False)
		Me.tpSummary.ResumeLayout(False)
		Me.gbSummaryVAT.ResumeLayout(False)
		Me.gbSummaryVAT.PerformLayout()
		Me.gbSummaryContact.ResumeLayout(False)
		Me.gbSummaryContact.PerformLayout()
		Me.gbSummaryAddress.ResumeLayout(False)
		Me.gbSummaryAddress.PerformLayout()
		Me.gbSummaryAccount.ResumeLayout(False)
		Me.gbSummaryAccount.PerformLayout()
		Me.tpTurnover.ResumeLayout(False)
		Me.gbTurnover.ResumeLayout(False)
		Me.tpAgedDebt.ResumeLayout(False)
		Me.gbStatement.ResumeLayout(False)
		Me.gbStatement.PerformLayout()
		Me.gbAgedDebtOption.ResumeLayout(False)
		Me.gbAgedDebtOption.PerformLayout()
		Me.cmsAgedDebtTree.ResumeLayout(False)
		Me.tpDocuments.ResumeLayout(False)
		Me.tpDocuments.PerformLayout()
		Me.cmsDocuments.ResumeLayout(False)
		Me.tpUnpaids.ResumeLayout(False)
		Me.gbDream.ResumeLayout(False)
		Me.gbDream.PerformLayout()
		Me.tpDiary.ResumeLayout(False)
		Me.tpDiary.PerformLayout()
		Me.cmsDiary.ResumeLayout(False)
		Me.tpItems.ResumeLayout(False)
		Me.tpComments.ResumeLayout(False)
		Me.gbReferences.ResumeLayout(False)
		Me.gbReferences.PerformLayout()
		Me.gbComments.ResumeLayout(False)
		Me.gbComments.PerformLayout()
		Me.gbLedger.ResumeLayout(False)
		Me.gbLedger.PerformLayout()
		Me.gbAccount.ResumeLayout(False)
		Me.gbAccount.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
