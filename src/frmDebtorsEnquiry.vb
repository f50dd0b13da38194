' Declares the controls and events of an account enquiry form and the two handlers that prepare it
' for use. Me_Load sets the loading flag, may shrink and lock the window size, and rebuilds the
' tab pages in a fixed order. frmDebtorsEnquiry_Activated then reads the saved settings from the
' registry, clears the loading and account-loaded flags, fills the ledgers and reference fields,
' picks the sales or purchase mode, and shows or hides the statement and allocation controls.
' Because Activated runs on every activation, each activation resets the form from the stored
' settings.
Option Explicit On
Option Strict On

Imports FenbeNix.Common
Imports FenbeNix.Common.clsFenbeNixCommonGlobals
Imports FenbeNix.Net.ssDataManipulation
Imports FenbeNix.Net.ssDatesAndTimes
Imports FenbeNix.Net.ssDateTimeFunctions
Imports FenbeNix.Net.ssListViewFunctions
Imports FenbeNix.Net.ssMessagingLayer
Imports FenbeNix.Net.ssRegistryServices
Imports FenbeNix.Net.ssTreeViewFunctions
Imports FenbeNix.Net.ssUtils
Imports FenbeNix.Net.ssWinForms

Partial Public Class frmDebtorsEnquiry
  Inherits FenbeNix.Net.frmMasterWorkForm

  Friend WithEvents rbDocDate As RadioButton
  Friend WithEvents colDreamCurrency As ColumnHeader
  Friend WithEvents colDreamPerfDate As ColumnHeader
  Friend WithEvents colDreamDueDate As ColumnHeader
  Friend WithEvents colDocsCurrencyValue As ColumnHeader
  Friend WithEvents cmsDocuments As ContextMenuStrip
  Friend WithEvents cmsDocumentsNewComment As ToolStripMenuItem
  Friend WithEvents cmsDocumentsViewComments As ToolStripMenuItem
  Friend WithEvents cmsDocumentsViewDocument As ToolStripMenuItem
  Friend WithEvents gbAgedDebtOption As GroupBox
  Friend WithEvents rbList As RadioButton
  Friend WithEvents rbTreeView As RadioButton
  Friend WithEvents tpTurnover As TabPage
  Friend WithEvents gbTurnover As GroupBox
  Friend WithEvents lvwTurnover As ListView
  Friend WithEvents colTurnoverYear As ColumnHeader
  Friend WithEvents colTurnoverHomeValue As ColumnHeader
  Friend WithEvents colTurnoverCurrencyValue As ColumnHeader
  Friend WithEvents cmsDocumentsChangeDueDate As ToolStripMenuItem
  Friend WithEvents sepChangeDueDate As ToolStripSeparator
  Friend WithEvents lblDreamDC As Label
  Friend WithEvents cmsAgedDebtTree As ContextMenuStrip
  Friend WithEvents cmsAgedDebtTreeViewProactisDocument As ToolStripMenuItem
  Friend WithEvents cmsAgedDebtTreeViewDreamDocument As ToolStripMenuItem
  Friend WithEvents chkDebtorsSummary As CheckBox
  Friend WithEvents colDreamAccount As ColumnHeader
  Friend WithEvents rbAccount As RadioButton
  Friend WithEvents btnAllocate As Button
  Friend WithEvents cmsDocumentsMessaging As ToolStripMenuItem
  Friend WithEvents cmsDocumentsReprint As ToolStripMenuItem
  Friend WithEvents btnStatement As Button
  Friend WithEvents dtpStatement As DateTimePicker
  Friend WithEvents lblStatementAsAt As Label
  Friend WithEvents gbStatement As GroupBox
  Friend WithEvents rbViewer As RadioButton
  Friend WithEvents rbPDF As RadioButton
  Friend WithEvents chkHomeCurrency As CheckBox
  Friend WithEvents chkSortDesc As CheckBox
  Friend WithEvents cboFilterNom As ComboBox
  Friend WithEvents lblFilterNom As Label

  ''' <summary>
  ''' Raised so the hosting code can print or view a document; this form does not handle them
  ''' itself.
  ''' </summary>
  Public Event SendDocumentToPrint As SendDocumentToPrintEventHandler
  Public Event SendDocumentToViewer As SendDocumentToViewerEventHandler
  Public Event SendDocumentToDreamViewer As SendDocumentToDreamViewerEventHandler


  ''' <summary>
  ''' Runs before Activated and leaves mblnLoading True, which Activated later clears.
  ''' </summary>
  Private Sub Me_Load(sender As Object, e As EventArgs)
    Dim varMinMaxSize As Size
    Dim intTabIndex As Integer = 20

    Dim strLastAccount As String = mstrAccount

    mblnLoading = True

    ' With the top section hidden, the form is locked to 40 pixels less than its designed height.
    ' For example, an 800 by 600 form is fixed at 800 by 560.
    If Not TopBitsVisible Then
      varMinMaxSize.Width = Width
      varMinMaxSize.Height = Height - 40
      MinimumSize = varMinMaxSize
      MaximumSize = varMinMaxSize

      Height -= 40
    End If

    ' Clearing first and re-adding gives a known tab order. The turnover and aged debt pages
    ' appear only when DreamVersion is above zero.
    tabMain.TabPages.Clear()

    tabMain.TabPages.Add(tpSummary)
    If mdl.DreamVersion > 0 Then
      tabMain.TabPages.Add(tpTurnover)
      tabMain.TabPages.Add(tpAgedDebt)
    End If
    tabMain.TabPages.Add(tpDocuments)
    tabMain.TabPages.Add(tpDiary)
    tabMain.TabPages.Add(tpItems)
    tabMain.TabPages.Add(tpComments)

  End Sub

  ''' <summary>
  ''' This fires on each activation, not just the first, so the saved settings are read again and
  ''' any loaded account is marked as not loaded.
  ''' </summary>
  Private Sub frmDebtorsEnquiry_Activated(sender As Object, e As EventArgs)

    chkDebtorsSummary.Visible = False

    ' The default is 30 days when nothing is saved. Convert.ToInt16 throws if the stored text is
    ' not a whole number within Short range.
    mintDocDays = Convert.ToInt16(ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", "Docs Days", "30"))
    txtDocsDays.Text = CStr(mintDocDays)

    txtAccountSearch.Focus()
    mblnLoading = False
    mblnAccountLoaded = False

    PopulateLedgers()

    SetUpRefFields()

    ' Debtors mode is switched off and the document types are filled before the saved mode is
    ' applied. The call after the radio buttons are set then enables the mode that was chosen.
    AllowDebtorsMode(False)
    PopulateDocumentTypes(False)

    ' The mode the enquiry was closed in; sales when none was saved.
    If CStr(ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", "Module", "SA")) = "PU" Then rbPurchase.Checked = True Else rbSales.Checked = True

    AllowDebtorsMode(rbSales.Checked)

    ' A width of 0 hides the performance date column but keeps its position, so other columns keep
    ' their indexes.
    If gcPXWF.UseCorporatePackageInvoices = "Y" Then
      rbPerfDate.Visible = True
      colDreamPerfDate.Width = 90
      mblnIncPerf = True
    Else
      rbPerfDate.Visible = False
      colDreamPerfDate.Width = 0
      mblnIncPerf = False
    End If

    Dim intDreamSortBy As Short

    intDreamSortBy = Convert.ToInt16(ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", "Dream Sort By", "1"))

    ' A stored 1 selects document date, 2 selects due date and 3 selects performance date. Any
    ' other value leaves the previous selection unchanged.
    If intDreamSortBy = 1 Then rbDocDate.Checked = True
    If intDreamSortBy = 2 Then rbDueDate.Checked = True
    If intDreamSortBy = 3 Then rbPerfDate.Checked = True

    rbList.Enabled = False
    ' The same variable is reused for the aged debt view setting. A stored 2 selects the list
    ' view, even though rbList is disabled, and any other value selects the tree.
    intDreamSortBy = Convert.ToInt16(ssGetSetting(mdl.AppAndVersion(2), "Account Enquiry", "Aged Debt View", "1"))
    If intDreamSortBy = 2 Then rbList.Checked = True Else rbTreeView.Checked = True

    ' For PSF, the statement controls are always shown. Otherwise they are shown when DreamVersion
    ' is above zero, or else when Dream posting is possible. In every branch the buttons and date
    ' picker start disabled.
    If gcSS.DreamIsPSF Then
      btnAllocate.Visible = True
      btnAllocate.Enabled = False
      btnStatement.Visible = True
      btnStatement.Enabled = False
      lblStatementAsAt.Visible = True
      dtpStatement.Visible = True
      dtpStatement.Enabled = False
      dtpStatement.Checked = False
      rbPDF.Visible = True
      rbViewer.Visible = True
    Else
      btnAllocate.Visible = mblnDreamPostingPossible
      btnAllocate.Enabled = False
      If mdl.DreamVersion > 0 Then
        btnStatement.Visible = True
        btnStatement.Enabled = False
        lblStatementAsAt.Visible = True
        dtpStatement.Visible = True
        dtpStatement.Enabled = False
        dtpStatement.Checked = False
        rbPDF.Visible = True
        rbViewer.Visible = True
      Else
        btnStatement.Visible = mblnDreamPostingPossible
        btnStatement.Enabled = False
        lblStatementAsAt.Visible = mblnDreamPostingPossible
        dtpStatement.Visible = mblnDreamPostingPossible
        dtpStatement.Enabled = False
        dtpStatement.Checked = False
        rbPDF.Visible = mblnDreamPostingPossible
        rbViewer.Visible = mblnDreamPostingPossible
      End If
    End If

    ' The statement date defaults to the last day of the previous month, and output goes to the
    ' viewer by default.
    dtpStatement.Value = ssEndOfLastMonth(Date.Today)
    rbViewer.Checked = True
  End Sub

End Class
