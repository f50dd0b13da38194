<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetMaintenance
    Inherits FenbeNix.Net.frmMasterWorkForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBudgetMaintenance))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpCreate = New System.Windows.Forms.TabPage()
        Me.gbGeneralOptions = New System.Windows.Forms.GroupBox()
        Me.chkExcZeros = New System.Windows.Forms.CheckBox()
        Me.lblRound2 = New System.Windows.Forms.Label()
        Me.lblRound1 = New System.Windows.Forms.Label()
        Me.cboDP = New System.Windows.Forms.ComboBox()
        Me.chkNonBudget = New System.Windows.Forms.CheckBox()
        Me.chkRowWithNumbers = New System.Windows.Forms.CheckBox()
        Me.chkExcDUMY = New System.Windows.Forms.CheckBox()
        Me.chkIA = New System.Windows.Forms.CheckBox()
        Me.gbFilters = New System.Windows.Forms.GroupBox()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.txtAccStart = New System.Windows.Forms.TextBox()
        Me.lblAccStart = New System.Windows.Forms.Label()
        Me.txtLedger = New System.Windows.Forms.TextBox()
        Me.lblLedger = New System.Windows.Forms.Label()
        Me.txtNomEnd = New System.Windows.Forms.TextBox()
        Me.lblNomEnd = New System.Windows.Forms.Label()
        Me.txtNomStart = New System.Windows.Forms.TextBox()
        Me.lblNomStart = New System.Windows.Forms.Label()
        Me.rbExc = New System.Windows.Forms.RadioButton()
        Me.rbInc = New System.Windows.Forms.RadioButton()
        Me.lblFilters = New System.Windows.Forms.Label()
        Me.gbContra = New System.Windows.Forms.GroupBox()
        Me.cboBSNoms = New System.Windows.Forms.ComboBox()
        Me.rbBSNom = New System.Windows.Forms.RadioButton()
        Me.rbDUMY = New System.Windows.Forms.RadioButton()
        Me.gbCriteria = New System.Windows.Forms.GroupBox()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.cboYear = New System.Windows.Forms.ComboBox()
        Me.lblBudget = New System.Windows.Forms.Label()
        Me.cboBudget = New System.Windows.Forms.ComboBox()
        Me.gbNominalType = New System.Windows.Forms.GroupBox()
        Me.rbBoth = New System.Windows.Forms.RadioButton()
        Me.rbBS = New System.Windows.Forms.RadioButton()
        Me.rbTrad = New System.Windows.Forms.RadioButton()
        Me.gbMainOption = New System.Windows.Forms.GroupBox()
        Me.rbAccNom = New System.Windows.Forms.RadioButton()
        Me.rbNomAcc = New System.Windows.Forms.RadioButton()
        Me.rbNomOnly = New System.Windows.Forms.RadioButton()
        Me.rbNomsNoAcc = New System.Windows.Forms.RadioButton()
        Me.rbAllNoms = New System.Windows.Forms.RadioButton()
        Me.tpOpenAndPost = New System.Windows.Forms.TabPage()
        Me.gbPostingOptions = New System.Windows.Forms.GroupBox()
        Me.chkPostLists = New System.Windows.Forms.CheckBox()
        Me.chkPostDiscounts = New System.Windows.Forms.CheckBox()
        Me.chkPostCurrencies = New System.Windows.Forms.CheckBox()
        Me.chkPostXrefs = New System.Windows.Forms.CheckBox()
        Me.chkPostDatesAfterOldDays = New System.Windows.Forms.CheckBox()
        Me.chkPostDatesBeforePeriod = New System.Windows.Forms.CheckBox()
        Me.chkPostDatesAfterPeriod = New System.Windows.Forms.CheckBox()
        Me.chkPostDatesExINI = New System.Windows.Forms.CheckBox()
        Me.chkPostWarnings = New System.Windows.Forms.CheckBox()
        Me.chkPostClosedPeriods = New System.Windows.Forms.CheckBox()
        Me.chkPostAfterToday = New System.Windows.Forms.CheckBox()
        Me.gbPostingMethod = New System.Windows.Forms.GroupBox()
        Me.rbPostViaAdd = New System.Windows.Forms.RadioButton()
        Me.rbPostViaDelete = New System.Windows.Forms.RadioButton()
        Me.gbPostingNotes = New System.Windows.Forms.GroupBox()
        Me.lblTip1 = New System.Windows.Forms.Label()
        Me.gbDeleteOptions = New System.Windows.Forms.GroupBox()
        Me.chkDelWarnings = New System.Windows.Forms.CheckBox()
        Me.chkDelClosedPeriods = New System.Windows.Forms.CheckBox()
        Me.chkDelAfterToday = New System.Windows.Forms.CheckBox()
        Me.gbSpreadsheets = New System.Windows.Forms.GroupBox()
        Me.pbPosting = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.bltPost = New System.Windows.Forms.Button()
        Me.lblPost = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblOpen = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tpCreate.SuspendLayout()
        Me.gbGeneralOptions.SuspendLayout()
        Me.gbFilters.SuspendLayout()
        Me.gbContra.SuspendLayout()
        Me.gbCriteria.SuspendLayout()
        Me.gbNominalType.SuspendLayout()
        Me.gbMainOption.SuspendLayout()
        Me.tpOpenAndPost.SuspendLayout()
        Me.gbPostingOptions.SuspendLayout()
        Me.gbPostingMethod.SuspendLayout()
        Me.gbPostingNotes.SuspendLayout()
        Me.gbDeleteOptions.SuspendLayout()
        Me.gbSpreadsheets.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tpCreate)
        Me.tabMain.Controls.Add(Me.tpOpenAndPost)
        Me.tabMain.Location = New System.Drawing.Point(10, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(806, 491)
        Me.tabMain.TabIndex = 1
        '
        'tpCreate
        '
        Me.tpCreate.Controls.Add(Me.gbGeneralOptions)
        Me.tpCreate.Controls.Add(Me.gbFilters)
        Me.tpCreate.Controls.Add(Me.gbContra)
        Me.tpCreate.Controls.Add(Me.gbCriteria)
        Me.tpCreate.Controls.Add(Me.gbNominalType)
        Me.tpCreate.Controls.Add(Me.gbMainOption)
        Me.tpCreate.Location = New System.Drawing.Point(4, 22)
        Me.tpCreate.Name = "tpCreate"
        Me.tpCreate.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCreate.Size = New System.Drawing.Size(798, 465)
        Me.tpCreate.TabIndex = 0
        Me.tpCreate.Text = "Create Spreadsheet"
        Me.tpCreate.UseVisualStyleBackColor = True
        '
        'gbGeneralOptions
        '
        Me.gbGeneralOptions.Controls.Add(Me.chkExcZeros)
        Me.gbGeneralOptions.Controls.Add(Me.lblRound2)
        Me.gbGeneralOptions.Controls.Add(Me.lblRound1)
        Me.gbGeneralOptions.Controls.Add(Me.cboDP)
        Me.gbGeneralOptions.Controls.Add(Me.chkNonBudget)
        Me.gbGeneralOptions.Controls.Add(Me.chkRowWithNumbers)
        Me.gbGeneralOptions.Controls.Add(Me.chkExcDUMY)
        Me.gbGeneralOptions.Controls.Add(Me.chkIA)
        Me.gbGeneralOptions.Location = New System.Drawing.Point(531, 12)
        Me.gbGeneralOptions.Name = "gbGeneralOptions"
        Me.gbGeneralOptions.Size = New System.Drawing.Size(252, 246)
        Me.gbGeneralOptions.TabIndex = 5
        Me.gbGeneralOptions.TabStop = False
        Me.gbGeneralOptions.Text = "General Options"
        '
        'chkExcZeros
        '
        Me.chkExcZeros.AutoSize = True
        Me.chkExcZeros.Location = New System.Drawing.Point(22, 53)
        Me.chkExcZeros.Name = "chkExcZeros"
        Me.chkExcZeros.Size = New System.Drawing.Size(170, 17)
        Me.chkExcZeros.TabIndex = 1
        Me.chkExcZeros.Text = "Skip nominals with zero values"
        Me.chkExcZeros.UseVisualStyleBackColor = True
        '
        'lblRound2
        '
        Me.lblRound2.AutoSize = True
        Me.lblRound2.Location = New System.Drawing.Point(170, 123)
        Me.lblRound2.Name = "lblRound2"
        Me.lblRound2.Size = New System.Drawing.Size(77, 13)
        Me.lblRound2.TabIndex = 7
        Me.lblRound2.Text = "decimal places"
        '
        'lblRound1
        '
        Me.lblRound1.AutoSize = True
        Me.lblRound1.Location = New System.Drawing.Point(19, 123)
        Me.lblRound1.Name = "lblRound1"
        Me.lblRound1.Size = New System.Drawing.Size(91, 13)
        Me.lblRound1.TabIndex = 6
        Me.lblRound1.Text = "Round Budget to:"
        '
        'cboDP
        '
        Me.cboDP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDP.FormattingEnabled = True
        Me.cboDP.Location = New System.Drawing.Point(118, 118)
        Me.cboDP.Name = "cboDP"
        Me.cboDP.Size = New System.Drawing.Size(46, 21)
        Me.cboDP.TabIndex = 4
        '
        'chkNonBudget
        '
        Me.chkNonBudget.AutoSize = True
        Me.chkNonBudget.Location = New System.Drawing.Point(22, 143)
        Me.chkNonBudget.Name = "chkNonBudget"
        Me.chkNonBudget.Size = New System.Drawing.Size(192, 17)
        Me.chkNonBudget.TabIndex = 5
        Me.chkNonBudget.Text = "Download Actual (not Budget) data"
        Me.chkNonBudget.UseVisualStyleBackColor = True
        '
        'chkRowWithNumbers
        '
        Me.chkRowWithNumbers.AutoSize = True
        Me.chkRowWithNumbers.Location = New System.Drawing.Point(22, 99)
        Me.chkRowWithNumbers.Name = "chkRowWithNumbers"
        Me.chkRowWithNumbers.Size = New System.Drawing.Size(192, 17)
        Me.chkRowWithNumbers.TabIndex = 3
        Me.chkRowWithNumbers.Text = "Include a row with column numbers"
        Me.chkRowWithNumbers.UseVisualStyleBackColor = True
        '
        'chkExcDUMY
        '
        Me.chkExcDUMY.AutoSize = True
        Me.chkExcDUMY.Location = New System.Drawing.Point(22, 76)
        Me.chkExcDUMY.Name = "chkExcDUMY"
        Me.chkExcDUMY.Size = New System.Drawing.Size(193, 17)
        Me.chkExcDUMY.TabIndex = 2
        Me.chkExcDUMY.Text = "Exclude DUMY account from listing"
        Me.chkExcDUMY.UseVisualStyleBackColor = True
        '
        'chkIA
        '
        Me.chkIA.AutoSize = True
        Me.chkIA.Location = New System.Drawing.Point(22, 30)
        Me.chkIA.Name = "chkIA"
        Me.chkIA.Size = New System.Drawing.Size(145, 17)
        Me.chkIA.TabIndex = 0
        Me.chkIA.Text = "Where input allowed only"
        Me.chkIA.UseVisualStyleBackColor = True
        '
        'gbFilters
        '
        Me.gbFilters.Controls.Add(Me.txtAccount)
        Me.gbFilters.Controls.Add(Me.lblAccount)
        Me.gbFilters.Controls.Add(Me.txtAccStart)
        Me.gbFilters.Controls.Add(Me.lblAccStart)
        Me.gbFilters.Controls.Add(Me.txtLedger)
        Me.gbFilters.Controls.Add(Me.lblLedger)
        Me.gbFilters.Controls.Add(Me.txtNomEnd)
        Me.gbFilters.Controls.Add(Me.lblNomEnd)
        Me.gbFilters.Controls.Add(Me.txtNomStart)
        Me.gbFilters.Controls.Add(Me.lblNomStart)
        Me.gbFilters.Controls.Add(Me.rbExc)
        Me.gbFilters.Controls.Add(Me.rbInc)
        Me.gbFilters.Controls.Add(Me.lblFilters)
        Me.gbFilters.Location = New System.Drawing.Point(9, 268)
        Me.gbFilters.Name = "gbFilters"
        Me.gbFilters.Size = New System.Drawing.Size(463, 156)
        Me.gbFilters.TabIndex = 4
        Me.gbFilters.TabStop = False
        Me.gbFilters.Text = "Filters"
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(340, 124)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(112, 20)
        Me.txtAccount.TabIndex = 6
        '
        'lblAccount
        '
        Me.lblAccount.AutoSize = True
        Me.lblAccount.Location = New System.Drawing.Point(340, 108)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(72, 13)
        Me.lblAccount.TabIndex = 41
        Me.lblAccount.Text = "This account:"
        '
        'txtAccStart
        '
        Me.txtAccStart.Location = New System.Drawing.Point(340, 85)
        Me.txtAccStart.Name = "txtAccStart"
        Me.txtAccStart.Size = New System.Drawing.Size(112, 20)
        Me.txtAccStart.TabIndex = 5
        '
        'lblAccStart
        '
        Me.lblAccStart.AutoSize = True
        Me.lblAccStart.Location = New System.Drawing.Point(340, 69)
        Me.lblAccStart.Name = "lblAccStart"
        Me.lblAccStart.Size = New System.Drawing.Size(92, 13)
        Me.lblAccStart.TabIndex = 39
        Me.lblAccStart.Text = "Accounts starting:"
        '
        'txtLedger
        '
        Me.txtLedger.Location = New System.Drawing.Point(340, 44)
        Me.txtLedger.Name = "txtLedger"
        Me.txtLedger.Size = New System.Drawing.Size(112, 20)
        Me.txtLedger.TabIndex = 4
        '
        'lblLedger
        '
        Me.lblLedger.AutoSize = True
        Me.lblLedger.Location = New System.Drawing.Point(340, 28)
        Me.lblLedger.Name = "lblLedger"
        Me.lblLedger.Size = New System.Drawing.Size(62, 13)
        Me.lblLedger.TabIndex = 37
        Me.lblLedger.Text = "This ledger:"
        '
        'txtNomEnd
        '
        Me.txtNomEnd.Location = New System.Drawing.Point(213, 124)
        Me.txtNomEnd.Name = "txtNomEnd"
        Me.txtNomEnd.Size = New System.Drawing.Size(113, 20)
        Me.txtNomEnd.TabIndex = 3
        '
        'lblNomEnd
        '
        Me.lblNomEnd.AutoSize = True
        Me.lblNomEnd.Location = New System.Drawing.Point(213, 108)
        Me.lblNomEnd.Name = "lblNomEnd"
        Me.lblNomEnd.Size = New System.Drawing.Size(88, 13)
        Me.lblNomEnd.TabIndex = 35
        Me.lblNomEnd.Text = "Nominals ending:"
        '
        'txtNomStart
        '
        Me.txtNomStart.Location = New System.Drawing.Point(213, 85)
        Me.txtNomStart.Name = "txtNomStart"
        Me.txtNomStart.Size = New System.Drawing.Size(113, 20)
        Me.txtNomStart.TabIndex = 2
        '
        'lblNomStart
        '
        Me.lblNomStart.AutoSize = True
        Me.lblNomStart.Location = New System.Drawing.Point(213, 69)
        Me.lblNomStart.Name = "lblNomStart"
        Me.lblNomStart.Size = New System.Drawing.Size(90, 13)
        Me.lblNomStart.TabIndex = 33
        Me.lblNomStart.Text = "Nominals starting:"
        '
        'rbExc
        '
        Me.rbExc.AutoSize = True
        Me.rbExc.Location = New System.Drawing.Point(213, 42)
        Me.rbExc.Name = "rbExc"
        Me.rbExc.Size = New System.Drawing.Size(63, 17)
        Me.rbExc.TabIndex = 1
        Me.rbExc.TabStop = True
        Me.rbExc.Text = "Exclude"
        Me.rbExc.UseVisualStyleBackColor = True
        '
        'rbInc
        '
        Me.rbInc.AutoSize = True
        Me.rbInc.Location = New System.Drawing.Point(213, 19)
        Me.rbInc.Name = "rbInc"
        Me.rbInc.Size = New System.Drawing.Size(60, 17)
        Me.rbInc.TabIndex = 0
        Me.rbInc.TabStop = True
        Me.rbInc.Text = "Include"
        Me.rbInc.UseVisualStyleBackColor = True
        '
        'lblFilters
        '
        Me.lblFilters.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilters.Location = New System.Drawing.Point(13, 22)
        Me.lblFilters.Name = "lblFilters"
        Me.lblFilters.Size = New System.Drawing.Size(191, 122)
        Me.lblFilters.TabIndex = 30
        Me.lblFilters.Text = resources.GetString("lblFilters.Text")
        '
        'gbContra
        '
        Me.gbContra.Controls.Add(Me.cboBSNoms)
        Me.gbContra.Controls.Add(Me.rbBSNom)
        Me.gbContra.Controls.Add(Me.rbDUMY)
        Me.gbContra.Location = New System.Drawing.Point(6, 199)
        Me.gbContra.Name = "gbContra"
        Me.gbContra.Size = New System.Drawing.Size(519, 59)
        Me.gbContra.TabIndex = 3
        Me.gbContra.TabStop = False
        Me.gbContra.Text = "Contra Posting Option"
        '
        'cboBSNoms
        '
        Me.cboBSNoms.FormattingEnabled = True
        Me.cboBSNoms.Location = New System.Drawing.Point(261, 21)
        Me.cboBSNoms.Name = "cboBSNoms"
        Me.cboBSNoms.Size = New System.Drawing.Size(240, 21)
        Me.cboBSNoms.TabIndex = 1
        '
        'rbBSNom
        '
        Me.rbBSNom.AutoSize = True
        Me.rbBSNom.Location = New System.Drawing.Point(119, 22)
        Me.rbBSNom.Name = "rbBSNom"
        Me.rbBSNom.Size = New System.Drawing.Size(139, 17)
        Me.rbBSNom.TabIndex = 1
        Me.rbBSNom.TabStop = True
        Me.rbBSNom.Text = "Balance Sheet Nominal:"
        Me.rbBSNom.UseVisualStyleBackColor = True
        '
        'rbDUMY
        '
        Me.rbDUMY.AutoSize = True
        Me.rbDUMY.Location = New System.Drawing.Point(13, 22)
        Me.rbDUMY.Name = "rbDUMY"
        Me.rbDUMY.Size = New System.Drawing.Size(100, 17)
        Me.rbDUMY.TabIndex = 0
        Me.rbDUMY.TabStop = True
        Me.rbDUMY.Text = "DUMY Account"
        Me.rbDUMY.UseVisualStyleBackColor = True
        '
        'gbCriteria
        '
        Me.gbCriteria.Controls.Add(Me.lblYear)
        Me.gbCriteria.Controls.Add(Me.cboYear)
        Me.gbCriteria.Controls.Add(Me.lblBudget)
        Me.gbCriteria.Controls.Add(Me.cboBudget)
        Me.gbCriteria.Location = New System.Drawing.Point(150, 93)
        Me.gbCriteria.Name = "gbCriteria"
        Me.gbCriteria.Size = New System.Drawing.Size(375, 90)
        Me.gbCriteria.TabIndex = 2
        Me.gbCriteria.TabStop = False
        Me.gbCriteria.Text = "Criteria"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Location = New System.Drawing.Point(13, 57)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(29, 13)
        Me.lblYear.TabIndex = 3
        Me.lblYear.Text = "Year"
        '
        'cboYear
        '
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Location = New System.Drawing.Point(60, 54)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(297, 21)
        Me.cboYear.TabIndex = 1
        '
        'lblBudget
        '
        Me.lblBudget.AutoSize = True
        Me.lblBudget.Location = New System.Drawing.Point(13, 26)
        Me.lblBudget.Name = "lblBudget"
        Me.lblBudget.Size = New System.Drawing.Size(41, 13)
        Me.lblBudget.TabIndex = 1
        Me.lblBudget.Text = "Budget"
        '
        'cboBudget
        '
        Me.cboBudget.FormattingEnabled = True
        Me.cboBudget.Location = New System.Drawing.Point(60, 23)
        Me.cboBudget.Name = "cboBudget"
        Me.cboBudget.Size = New System.Drawing.Size(297, 21)
        Me.cboBudget.TabIndex = 0
        '
        'gbNominalType
        '
        Me.gbNominalType.Controls.Add(Me.rbBoth)
        Me.gbNominalType.Controls.Add(Me.rbBS)
        Me.gbNominalType.Controls.Add(Me.rbTrad)
        Me.gbNominalType.Location = New System.Drawing.Point(6, 90)
        Me.gbNominalType.Name = "gbNominalType"
        Me.gbNominalType.Size = New System.Drawing.Size(134, 95)
        Me.gbNominalType.TabIndex = 1
        Me.gbNominalType.TabStop = False
        Me.gbNominalType.Text = "Type of Nominal"
        '
        'rbBoth
        '
        Me.rbBoth.AutoSize = True
        Me.rbBoth.Location = New System.Drawing.Point(15, 65)
        Me.rbBoth.Name = "rbBoth"
        Me.rbBoth.Size = New System.Drawing.Size(47, 17)
        Me.rbBoth.TabIndex = 2
        Me.rbBoth.TabStop = True
        Me.rbBoth.Text = "Both"
        Me.rbBoth.UseVisualStyleBackColor = True
        '
        'rbBS
        '
        Me.rbBS.AutoSize = True
        Me.rbBS.Location = New System.Drawing.Point(15, 42)
        Me.rbBS.Name = "rbBS"
        Me.rbBS.Size = New System.Drawing.Size(95, 17)
        Me.rbBS.TabIndex = 1
        Me.rbBS.TabStop = True
        Me.rbBS.Text = "Balance Sheet"
        Me.rbBS.UseVisualStyleBackColor = True
        '
        'rbTrad
        '
        Me.rbTrad.AutoSize = True
        Me.rbTrad.Location = New System.Drawing.Point(15, 19)
        Me.rbTrad.Name = "rbTrad"
        Me.rbTrad.Size = New System.Drawing.Size(61, 17)
        Me.rbTrad.TabIndex = 0
        Me.rbTrad.TabStop = True
        Me.rbTrad.Text = "Trading"
        Me.rbTrad.UseVisualStyleBackColor = True
        '
        'gbMainOption
        '
        Me.gbMainOption.Controls.Add(Me.rbAccNom)
        Me.gbMainOption.Controls.Add(Me.rbNomAcc)
        Me.gbMainOption.Controls.Add(Me.rbNomOnly)
        Me.gbMainOption.Controls.Add(Me.rbNomsNoAcc)
        Me.gbMainOption.Controls.Add(Me.rbAllNoms)
        Me.gbMainOption.Location = New System.Drawing.Point(6, 12)
        Me.gbMainOption.Name = "gbMainOption"
        Me.gbMainOption.Size = New System.Drawing.Size(519, 70)
        Me.gbMainOption.TabIndex = 0
        Me.gbMainOption.TabStop = False
        Me.gbMainOption.Text = "Main Option (nominal listing)"
        '
        'rbAccNom
        '
        Me.rbAccNom.AutoSize = True
        Me.rbAccNom.Location = New System.Drawing.Point(257, 42)
        Me.rbAccNom.Name = "rbAccNom"
        Me.rbAccNom.Size = New System.Drawing.Size(244, 17)
        Me.rbAccNom.TabIndex = 4
        Me.rbAccNom.TabStop = True
        Me.rbAccNom.Text = "Nominals with ledgers (nominal within account)"
        Me.rbAccNom.UseVisualStyleBackColor = True
        '
        'rbNomAcc
        '
        Me.rbNomAcc.AutoSize = True
        Me.rbNomAcc.Location = New System.Drawing.Point(257, 19)
        Me.rbNomAcc.Name = "rbNomAcc"
        Me.rbNomAcc.Size = New System.Drawing.Size(244, 17)
        Me.rbNomAcc.TabIndex = 2
        Me.rbNomAcc.TabStop = True
        Me.rbNomAcc.Text = "Nominals with ledgers (account within nominal)"
        Me.rbNomAcc.UseVisualStyleBackColor = True
        '
        'rbNomOnly
        '
        Me.rbNomOnly.AutoSize = True
        Me.rbNomOnly.Location = New System.Drawing.Point(15, 42)
        Me.rbNomOnly.Name = "rbNomOnly"
        Me.rbNomOnly.Size = New System.Drawing.Size(227, 17)
        Me.rbNomOnly.TabIndex = 3
        Me.rbNomOnly.TabStop = True
        Me.rbNomOnly.Text = "Nominals with Ledgers (budget on nominal)"
        Me.rbNomOnly.UseVisualStyleBackColor = True
        '
        'rbNomsNoAcc
        '
        Me.rbNomsNoAcc.AutoSize = True
        Me.rbNomsNoAcc.Location = New System.Drawing.Point(105, 19)
        Me.rbNomsNoAcc.Name = "rbNomsNoAcc"
        Me.rbNomsNoAcc.Size = New System.Drawing.Size(142, 17)
        Me.rbNomsNoAcc.TabIndex = 1
        Me.rbNomsNoAcc.TabStop = True
        Me.rbNomsNoAcc.Text = "Nominals without ledgers"
        Me.rbNomsNoAcc.UseVisualStyleBackColor = True
        '
        'rbAllNoms
        '
        Me.rbAllNoms.AutoSize = True
        Me.rbAllNoms.Location = New System.Drawing.Point(15, 19)
        Me.rbAllNoms.Name = "rbAllNoms"
        Me.rbAllNoms.Size = New System.Drawing.Size(82, 17)
        Me.rbAllNoms.TabIndex = 0
        Me.rbAllNoms.TabStop = True
        Me.rbAllNoms.Text = "All Nominals"
        Me.rbAllNoms.UseVisualStyleBackColor = True
        '
        'tpOpenAndPost
        '
        Me.tpOpenAndPost.Controls.Add(Me.gbPostingOptions)
        Me.tpOpenAndPost.Controls.Add(Me.gbPostingMethod)
        Me.tpOpenAndPost.Controls.Add(Me.gbPostingNotes)
        Me.tpOpenAndPost.Controls.Add(Me.gbDeleteOptions)
        Me.tpOpenAndPost.Controls.Add(Me.gbSpreadsheets)
        Me.tpOpenAndPost.Location = New System.Drawing.Point(4, 22)
        Me.tpOpenAndPost.Name = "tpOpenAndPost"
        Me.tpOpenAndPost.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOpenAndPost.Size = New System.Drawing.Size(798, 465)
        Me.tpOpenAndPost.TabIndex = 1
        Me.tpOpenAndPost.Text = "Open and Post"
        Me.tpOpenAndPost.UseVisualStyleBackColor = True
        '
        'gbPostingOptions
        '
        Me.gbPostingOptions.Controls.Add(Me.chkPostLists)
        Me.gbPostingOptions.Controls.Add(Me.chkPostDiscounts)
        Me.gbPostingOptions.Controls.Add(Me.chkPostCurrencies)
        Me.gbPostingOptions.Controls.Add(Me.chkPostXrefs)
        Me.gbPostingOptions.Controls.Add(Me.chkPostDatesAfterOldDays)
        Me.gbPostingOptions.Controls.Add(Me.chkPostDatesBeforePeriod)
        Me.gbPostingOptions.Controls.Add(Me.chkPostDatesAfterPeriod)
        Me.gbPostingOptions.Controls.Add(Me.chkPostDatesExINI)
        Me.gbPostingOptions.Controls.Add(Me.chkPostWarnings)
        Me.gbPostingOptions.Controls.Add(Me.chkPostClosedPeriods)
        Me.gbPostingOptions.Controls.Add(Me.chkPostAfterToday)
        Me.gbPostingOptions.Enabled = False
        Me.gbPostingOptions.Location = New System.Drawing.Point(403, 188)
        Me.gbPostingOptions.Name = "gbPostingOptions"
        Me.gbPostingOptions.Size = New System.Drawing.Size(375, 271)
        Me.gbPostingOptions.TabIndex = 2
        Me.gbPostingOptions.TabStop = False
        Me.gbPostingOptions.Text = "Posting options"
        '
        'chkPostLists
        '
        Me.chkPostLists.AutoSize = True
        Me.chkPostLists.Location = New System.Drawing.Point(24, 249)
        Me.chkPostLists.Name = "chkPostLists"
        Me.chkPostLists.Size = New System.Drawing.Size(260, 17)
        Me.chkPostLists.TabIndex = 10
        Me.chkPostLists.Text = "Suppress Lists (probably a good idea after testing)"
        Me.chkPostLists.UseVisualStyleBackColor = True
        '
        'chkPostDiscounts
        '
        Me.chkPostDiscounts.AutoSize = True
        Me.chkPostDiscounts.Location = New System.Drawing.Point(24, 226)
        Me.chkPostDiscounts.Name = "chkPostDiscounts"
        Me.chkPostDiscounts.Size = New System.Drawing.Size(286, 17)
        Me.chkPostDiscounts.TabIndex = 9
        Me.chkPostDiscounts.Text = "Suppress Discounts (probably a good idea after testing)"
        Me.chkPostDiscounts.UseVisualStyleBackColor = True
        '
        'chkPostCurrencies
        '
        Me.chkPostCurrencies.AutoSize = True
        Me.chkPostCurrencies.Location = New System.Drawing.Point(24, 203)
        Me.chkPostCurrencies.Name = "chkPostCurrencies"
        Me.chkPostCurrencies.Size = New System.Drawing.Size(289, 17)
        Me.chkPostCurrencies.TabIndex = 8
        Me.chkPostCurrencies.Text = "Suppress Currencies (probably a good idea after testing)"
        Me.chkPostCurrencies.UseVisualStyleBackColor = True
        '
        'chkPostXrefs
        '
        Me.chkPostXrefs.AutoSize = True
        Me.chkPostXrefs.Location = New System.Drawing.Point(24, 157)
        Me.chkPostXrefs.Name = "chkPostXrefs"
        Me.chkPostXrefs.Size = New System.Drawing.Size(266, 17)
        Me.chkPostXrefs.TabIndex = 6
        Me.chkPostXrefs.Text = "Suppress X-refs (probably a good idea after testing)"
        Me.chkPostXrefs.UseVisualStyleBackColor = True
        '
        'chkPostDatesAfterOldDays
        '
        Me.chkPostDatesAfterOldDays.AutoSize = True
        Me.chkPostDatesAfterOldDays.Location = New System.Drawing.Point(24, 88)
        Me.chkPostDatesAfterOldDays.Name = "chkPostDatesAfterOldDays"
        Me.chkPostDatesAfterOldDays.Size = New System.Drawing.Size(208, 17)
        Me.chkPostDatesAfterOldDays.TabIndex = 3
        Me.chkPostDatesAfterOldDays.Text = "Allow posting to dates before 'old days'"
        Me.chkPostDatesAfterOldDays.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPostDatesAfterOldDays.UseVisualStyleBackColor = True
        '
        'chkPostDatesBeforePeriod
        '
        Me.chkPostDatesBeforePeriod.AutoSize = True
        Me.chkPostDatesBeforePeriod.Location = New System.Drawing.Point(24, 65)
        Me.chkPostDatesBeforePeriod.Name = "chkPostDatesBeforePeriod"
        Me.chkPostDatesBeforePeriod.Size = New System.Drawing.Size(217, 17)
        Me.chkPostDatesBeforePeriod.TabIndex = 2
        Me.chkPostDatesBeforePeriod.Text = "Allow posting to dates before period start"
        Me.chkPostDatesBeforePeriod.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPostDatesBeforePeriod.UseVisualStyleBackColor = True
        '
        'chkPostDatesAfterPeriod
        '
        Me.chkPostDatesAfterPeriod.AutoSize = True
        Me.chkPostDatesAfterPeriod.Location = New System.Drawing.Point(24, 42)
        Me.chkPostDatesAfterPeriod.Name = "chkPostDatesAfterPeriod"
        Me.chkPostDatesAfterPeriod.Size = New System.Drawing.Size(206, 17)
        Me.chkPostDatesAfterPeriod.TabIndex = 1
        Me.chkPostDatesAfterPeriod.Text = "Allow posting to dates after period end"
        Me.chkPostDatesAfterPeriod.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPostDatesAfterPeriod.UseVisualStyleBackColor = True
        '
        'chkPostDatesExINI
        '
        Me.chkPostDatesExINI.AutoSize = True
        Me.chkPostDatesExINI.Location = New System.Drawing.Point(24, 19)
        Me.chkPostDatesExINI.Name = "chkPostDatesExINI"
        Me.chkPostDatesExINI.Size = New System.Drawing.Size(182, 17)
        Me.chkPostDatesExINI.TabIndex = 0
        Me.chkPostDatesExINI.Text = "Dates format from Dream settings"
        Me.chkPostDatesExINI.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPostDatesExINI.UseVisualStyleBackColor = True
        '
        'chkPostWarnings
        '
        Me.chkPostWarnings.AutoSize = True
        Me.chkPostWarnings.Location = New System.Drawing.Point(24, 180)
        Me.chkPostWarnings.Name = "chkPostWarnings"
        Me.chkPostWarnings.Size = New System.Drawing.Size(284, 17)
        Me.chkPostWarnings.TabIndex = 7
        Me.chkPostWarnings.Text = "Suppress Warnings (probably a good idea after testing)"
        Me.chkPostWarnings.UseVisualStyleBackColor = True
        '
        'chkPostClosedPeriods
        '
        Me.chkPostClosedPeriods.AutoSize = True
        Me.chkPostClosedPeriods.Location = New System.Drawing.Point(24, 134)
        Me.chkPostClosedPeriods.Name = "chkPostClosedPeriods"
        Me.chkPostClosedPeriods.Size = New System.Drawing.Size(261, 17)
        Me.chkPostClosedPeriods.TabIndex = 5
        Me.chkPostClosedPeriods.Text = "Allow posting to closed periods (probably required)"
        Me.chkPostClosedPeriods.UseVisualStyleBackColor = True
        '
        'chkPostAfterToday
        '
        Me.chkPostAfterToday.AutoSize = True
        Me.chkPostAfterToday.Location = New System.Drawing.Point(24, 111)
        Me.chkPostAfterToday.Name = "chkPostAfterToday"
        Me.chkPostAfterToday.Size = New System.Drawing.Size(229, 17)
        Me.chkPostAfterToday.TabIndex = 4
        Me.chkPostAfterToday.Text = "Allow posting to dates after today (required)"
        Me.chkPostAfterToday.UseVisualStyleBackColor = True
        '
        'gbPostingMethod
        '
        Me.gbPostingMethod.Controls.Add(Me.rbPostViaAdd)
        Me.gbPostingMethod.Controls.Add(Me.rbPostViaDelete)
        Me.gbPostingMethod.Location = New System.Drawing.Point(403, 12)
        Me.gbPostingMethod.Name = "gbPostingMethod"
        Me.gbPostingMethod.Size = New System.Drawing.Size(375, 67)
        Me.gbPostingMethod.TabIndex = 5
        Me.gbPostingMethod.TabStop = False
        Me.gbPostingMethod.Text = "Posting method"
        '
        'rbPostViaAdd
        '
        Me.rbPostViaAdd.AutoSize = True
        Me.rbPostViaAdd.Enabled = False
        Me.rbPostViaAdd.Location = New System.Drawing.Point(24, 41)
        Me.rbPostViaAdd.Name = "rbPostViaAdd"
        Me.rbPostViaAdd.Size = New System.Drawing.Size(319, 17)
        Me.rbPostViaAdd.TabIndex = 1
        Me.rbPostViaAdd.TabStop = True
        Me.rbPostViaAdd.Text = "Post new budget as the difference (multiple document method)"
        Me.rbPostViaAdd.UseVisualStyleBackColor = True
        '
        'rbPostViaDelete
        '
        Me.rbPostViaDelete.AutoSize = True
        Me.rbPostViaDelete.Location = New System.Drawing.Point(24, 18)
        Me.rbPostViaDelete.Name = "rbPostViaDelete"
        Me.rbPostViaDelete.Size = New System.Drawing.Size(324, 17)
        Me.rbPostViaDelete.TabIndex = 0
        Me.rbPostViaDelete.TabStop = True
        Me.rbPostViaDelete.Text = "Delete existing budget before posting (single document method)"
        Me.rbPostViaDelete.UseVisualStyleBackColor = True
        '
        'gbPostingNotes
        '
        Me.gbPostingNotes.Controls.Add(Me.lblTip1)
        Me.gbPostingNotes.Location = New System.Drawing.Point(6, 188)
        Me.gbPostingNotes.Name = "gbPostingNotes"
        Me.gbPostingNotes.Size = New System.Drawing.Size(391, 271)
        Me.gbPostingNotes.TabIndex = 4
        Me.gbPostingNotes.TabStop = False
        Me.gbPostingNotes.Text = "Notes about posting"
        '
        'lblTip1
        '
        Me.lblTip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTip1.Location = New System.Drawing.Point(17, 25)
        Me.lblTip1.Name = "lblTip1"
        Me.lblTip1.Size = New System.Drawing.Size(358, 241)
        Me.lblTip1.TabIndex = 0
        '
        'gbDeleteOptions
        '
        Me.gbDeleteOptions.Controls.Add(Me.chkDelWarnings)
        Me.gbDeleteOptions.Controls.Add(Me.chkDelClosedPeriods)
        Me.gbDeleteOptions.Controls.Add(Me.chkDelAfterToday)
        Me.gbDeleteOptions.Enabled = False
        Me.gbDeleteOptions.Location = New System.Drawing.Point(403, 85)
        Me.gbDeleteOptions.Name = "gbDeleteOptions"
        Me.gbDeleteOptions.Size = New System.Drawing.Size(375, 97)
        Me.gbDeleteOptions.TabIndex = 1
        Me.gbDeleteOptions.TabStop = False
        Me.gbDeleteOptions.Text = "Posting options (deleting existing budget)"
        '
        'chkDelWarnings
        '
        Me.chkDelWarnings.AutoSize = True
        Me.chkDelWarnings.Location = New System.Drawing.Point(24, 68)
        Me.chkDelWarnings.Name = "chkDelWarnings"
        Me.chkDelWarnings.Size = New System.Drawing.Size(284, 17)
        Me.chkDelWarnings.TabIndex = 2
        Me.chkDelWarnings.Text = "Suppress Warnings (probably a good idea after testing)"
        Me.chkDelWarnings.UseVisualStyleBackColor = True
        '
        'chkDelClosedPeriods
        '
        Me.chkDelClosedPeriods.AutoSize = True
        Me.chkDelClosedPeriods.Location = New System.Drawing.Point(24, 45)
        Me.chkDelClosedPeriods.Name = "chkDelClosedPeriods"
        Me.chkDelClosedPeriods.Size = New System.Drawing.Size(261, 17)
        Me.chkDelClosedPeriods.TabIndex = 1
        Me.chkDelClosedPeriods.Text = "Allow posting to closed periods (probably required)"
        Me.chkDelClosedPeriods.UseVisualStyleBackColor = True
        '
        'chkDelAfterToday
        '
        Me.chkDelAfterToday.AutoSize = True
        Me.chkDelAfterToday.Location = New System.Drawing.Point(24, 22)
        Me.chkDelAfterToday.Name = "chkDelAfterToday"
        Me.chkDelAfterToday.Size = New System.Drawing.Size(229, 17)
        Me.chkDelAfterToday.TabIndex = 0
        Me.chkDelAfterToday.Text = "Allow posting to dates after today (required)"
        Me.chkDelAfterToday.UseVisualStyleBackColor = True
        '
        'gbSpreadsheets
        '
        Me.gbSpreadsheets.Controls.Add(Me.pbPosting)
        Me.gbSpreadsheets.Controls.Add(Me.lblProgress)
        Me.gbSpreadsheets.Controls.Add(Me.bltPost)
        Me.gbSpreadsheets.Controls.Add(Me.lblPost)
        Me.gbSpreadsheets.Controls.Add(Me.btnSelect)
        Me.gbSpreadsheets.Controls.Add(Me.lblSelect)
        Me.gbSpreadsheets.Controls.Add(Me.btnOpen)
        Me.gbSpreadsheets.Controls.Add(Me.lblOpen)
        Me.gbSpreadsheets.Location = New System.Drawing.Point(6, 12)
        Me.gbSpreadsheets.Name = "gbSpreadsheets"
        Me.gbSpreadsheets.Size = New System.Drawing.Size(391, 170)
        Me.gbSpreadsheets.TabIndex = 0
        Me.gbSpreadsheets.TabStop = False
        Me.gbSpreadsheets.Text = "Spreadsheets"
        '
        'pbPosting
        '
        Me.pbPosting.Location = New System.Drawing.Point(74, 135)
        Me.pbPosting.Name = "pbPosting"
        Me.pbPosting.Size = New System.Drawing.Size(213, 23)
        Me.pbPosting.TabIndex = 3
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProgress.Location = New System.Drawing.Point(17, 142)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(51, 13)
        Me.lblProgress.TabIndex = 7
        Me.lblProgress.Text = "Progress:"
        '
        'bltPost
        '
        Me.bltPost.Location = New System.Drawing.Point(231, 103)
        Me.bltPost.Name = "bltPost"
        Me.bltPost.Size = New System.Drawing.Size(56, 23)
        Me.bltPost.TabIndex = 2
        Me.bltPost.Text = "Post"
        Me.bltPost.UseVisualStyleBackColor = True
        '
        'lblPost
        '
        Me.lblPost.AutoSize = True
        Me.lblPost.Location = New System.Drawing.Point(17, 108)
        Me.lblPost.Name = "lblPost"
        Me.lblPost.Size = New System.Drawing.Size(206, 13)
        Me.lblPost.TabIndex = 6
        Me.lblPost.Text = "Post selected cells from open spreadsheet"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(231, 63)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(56, 23)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'lblSelect
        '
        Me.lblSelect.Location = New System.Drawing.Point(17, 60)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(197, 30)
        Me.lblSelect.TabIndex = 4
        Me.lblSelect.Text = "Select all data cells in open spreadsheet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and reset column widths"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(231, 24)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(56, 23)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblOpen
        '
        Me.lblOpen.AutoSize = True
        Me.lblOpen.Location = New System.Drawing.Point(17, 29)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(168, 13)
        Me.lblOpen.TabIndex = 2
        Me.lblOpen.Text = "Open existing budget spreadsheet"
        '
        'frmBudgetMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(832, 616)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MasterWorkFormSize = FenbeNix.Net.sseMasterWorkFormSize.ssWithActionButtonsAndTakeActionPanel
        Me.Name = "frmBudgetMaintenance"
        Me.Text = "Form"
        Me.WebHelpURL = ""
        Me.Controls.SetChildIndex(Me.tabMain, 0)
        Me.tabMain.ResumeLayout(False)
        Me.tpCreate.ResumeLayout(False)
        Me.gbGeneralOptions.ResumeLayout(False)
        Me.gbGeneralOptions.PerformLayout()
        Me.gbFilters.ResumeLayout(False)
        Me.gbFilters.PerformLayout()
        Me.gbContra.ResumeLayout(False)
        Me.gbContra.PerformLayout()
        Me.gbCriteria.ResumeLayout(False)
        Me.gbCriteria.PerformLayout()
        Me.gbNominalType.ResumeLayout(False)
        Me.gbNominalType.PerformLayout()
        Me.gbMainOption.ResumeLayout(False)
        Me.gbMainOption.PerformLayout()
        Me.tpOpenAndPost.ResumeLayout(False)
        Me.gbPostingOptions.ResumeLayout(False)
        Me.gbPostingOptions.PerformLayout()
        Me.gbPostingMethod.ResumeLayout(False)
        Me.gbPostingMethod.PerformLayout()
        Me.gbPostingNotes.ResumeLayout(False)
        Me.gbDeleteOptions.ResumeLayout(False)
        Me.gbDeleteOptions.PerformLayout()
        Me.gbSpreadsheets.ResumeLayout(False)
        Me.gbSpreadsheets.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpCreate As System.Windows.Forms.TabPage
    Friend WithEvents gbGeneralOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkExcZeros As System.Windows.Forms.CheckBox
    Friend WithEvents lblRound2 As System.Windows.Forms.Label
    Friend WithEvents lblRound1 As System.Windows.Forms.Label
    Friend WithEvents cboDP As System.Windows.Forms.ComboBox
    Friend WithEvents chkNonBudget As System.Windows.Forms.CheckBox
    Friend WithEvents chkRowWithNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcDUMY As System.Windows.Forms.CheckBox
    Friend WithEvents chkIA As System.Windows.Forms.CheckBox
    Friend WithEvents gbFilters As System.Windows.Forms.GroupBox
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents txtAccStart As System.Windows.Forms.TextBox
    Friend WithEvents lblAccStart As System.Windows.Forms.Label
    Friend WithEvents txtLedger As System.Windows.Forms.TextBox
    Friend WithEvents lblLedger As System.Windows.Forms.Label
    Friend WithEvents txtNomEnd As System.Windows.Forms.TextBox
    Friend WithEvents lblNomEnd As System.Windows.Forms.Label
    Friend WithEvents txtNomStart As System.Windows.Forms.TextBox
    Friend WithEvents lblNomStart As System.Windows.Forms.Label
    Friend WithEvents rbExc As System.Windows.Forms.RadioButton
    Friend WithEvents rbInc As System.Windows.Forms.RadioButton
    Friend WithEvents lblFilters As System.Windows.Forms.Label
    Friend WithEvents gbContra As System.Windows.Forms.GroupBox
    Friend WithEvents cboBSNoms As System.Windows.Forms.ComboBox
    Friend WithEvents rbBSNom As System.Windows.Forms.RadioButton
    Friend WithEvents rbDUMY As System.Windows.Forms.RadioButton
    Friend WithEvents gbCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblBudget As System.Windows.Forms.Label
    Friend WithEvents cboBudget As System.Windows.Forms.ComboBox
    Friend WithEvents gbNominalType As System.Windows.Forms.GroupBox
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rbBS As System.Windows.Forms.RadioButton
    Friend WithEvents rbTrad As System.Windows.Forms.RadioButton
    Friend WithEvents gbMainOption As System.Windows.Forms.GroupBox
    Friend WithEvents rbAccNom As System.Windows.Forms.RadioButton
    Friend WithEvents rbNomAcc As System.Windows.Forms.RadioButton
    Friend WithEvents rbNomOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbNomsNoAcc As System.Windows.Forms.RadioButton
    Friend WithEvents rbAllNoms As System.Windows.Forms.RadioButton
    Friend WithEvents tpOpenAndPost As System.Windows.Forms.TabPage
    Friend WithEvents gbSpreadsheets As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents gbDeleteOptions As System.Windows.Forms.GroupBox
    Friend WithEvents bltPost As System.Windows.Forms.Button
    Friend WithEvents lblPost As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents gbPostingNotes As System.Windows.Forms.GroupBox
    Friend WithEvents lblTip1 As System.Windows.Forms.Label
    Friend WithEvents chkDelWarnings As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelClosedPeriods As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelAfterToday As System.Windows.Forms.CheckBox
    Friend WithEvents gbPostingMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbPostViaDelete As System.Windows.Forms.RadioButton
    Friend WithEvents rbPostViaAdd As System.Windows.Forms.RadioButton
    Friend WithEvents gbPostingOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkPostDatesExINI As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostWarnings As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostClosedPeriods As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostAfterToday As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostLists As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostDiscounts As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostCurrencies As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostXrefs As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostDatesAfterOldDays As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostDatesBeforePeriod As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostDatesAfterPeriod As System.Windows.Forms.CheckBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pbPosting As System.Windows.Forms.ProgressBar
End Class
