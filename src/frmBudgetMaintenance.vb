' Creates budget workbooks in Excel from the accounts database and posts edited figures back
' through an external posting connection. TakeActionNow checks the filters and saves them to the
' registry. It then runs one query per period of the chosen year into a new session (cxln),
' writing the row keys once and one budget column per period into a protected sheet. For posting,
' GetSpreadsheet opens a workbook into cxlo, bltPost_Click checks that it is still the active
' workbook and sheet, and PostSelectedCellsToDream turns each selected cell into a balancing
' two-line document. Hidden rows 1 to 3 and columns A to D carry the keys both paths share.
' DatabaseLogon and MyRegistryKey must be set before the form loads.
Imports System.Data.SqlClient
Imports FenbeNix
Imports FenbeNix.Net
Imports FenbeNix.Common
Imports Microsoft.Office.Interop
Imports System.IO

Public Class frmBudgetMaintenance : Inherits Net.frmMasterWorkForm

#Region "External references"
    ' These are all needed to bring the Dream app back into the foreground.
    Private Declare Function BringWindowToTop Lib "user32" _
        (ByVal HWnd As IntPtr) As Boolean
    ''' <summary>
    ''' FindWindow is called with Nothing as the class name, so it looks up a top-level window by
    ''' its title alone and returns IntPtr.Zero when no window has that title; BringWindowToTop then
    ''' takes that handle.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" _
        (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
#End Region

#Region "Class variables"
    ''' <summary>
    ''' Base HKCU key for the form's settings. Load appends "\Forms\Budgets", and every later read
    ''' and write uses the extended key, so the MyRegistryKey setter must run before Load.
    ''' </summary>
    Private mstrMyRegistryKey As String
    ''' <summary>
    ''' Logon object that supplies the connection string, company, version numbers, captions and
    ''' credentials. Nearly every method dereferences it, so it must be assigned through
    ''' DatabaseLogon before the form loads.
    ''' </summary>
    Private mdl As clsDatabaseLogon
    ''' <summary>
    ''' When False, Load disables the open-and-post tab and never calls SetUpPostingTab, so the
    ''' posting controls keep their designer values.
    ''' </summary>
    Private mblnUserCanPost As Boolean
    Private mstrFileToOpen As String                                            ' Set by instancing program to file to open
    ''' <summary>
    ''' Chooses the first tab shown when posting is allowed. When False and FileToOpen is set, Load
    ''' opens that file at once.
    ''' </summary>
    Private mblnStartOnCreateTab As Boolean
    ''' <summary>
    ''' Folder used both as the open dialog's starting folder and as the prefix of new workbook
    ''' names. Load falls back to My Documents when it is empty.
    ''' </summary>
    Private mstrDataLocation As String
    Private mstrParentWindowCaption As String                                    ' Used to bring Dream back into the foreground.

    ''' <summary>
    ''' True for the two nominal-and-account budget types and False for the three nominal-only
    ''' types. Only EnableControls sets it; TakeActionNow reads it to pick the query that joins
    ''' accounts and to decide whether columns G and H stay visible.
    ''' </summary>
    Private mblnUsingAccounts As Boolean
    ''' <summary>
    ''' Set while the non-budget box is ticked. SetBudgetDetails then skips the budget-variable
    ''' lookup, so the tran type, document type and nominal stay cleared.
    ''' </summary>
    Private mblnActualData As Boolean
    ''' <summary>
    ''' Tran type of the selected budget, shared across methods. GetBudgetVariables and
    ''' SetBudgetDetails reset it, TakeActionNow overwrites it from the combo text before querying,
    ''' and PostSelectedCellsToDream passes it to every document and line.
    ''' </summary>
    Private mstrBudgetTranType As String
    ''' <summary>
    ''' Document type found by GetBudgetVariables; PostSelectedCellsToDream starts every document
    ''' with it.
    ''' </summary>
    Private mstrBudgetDocType As String
    ''' <summary>
    ''' Default contra nominal from the budget's settings. It is written into row 4 column 1 of a
    ''' new sheet and preselected in the contra combo. During posting it is replaced whenever the
    ''' sheet carries its own contra nominal.
    ''' </summary>
    Private mstrBudgetNom As String

    ''' <summary>
    ''' First sheet row holding budget data. Rows above it hold hidden keys (1 to 3), the title (4)
    ''' and the visible headings (5 to 7). TakeActionNow starts its period counter at this value and
    ''' uses the result as the last data column, which lines up only while this stays one less than
    ''' mshtDataCol.
    ''' </summary>
    Private mintDataRow As Integer = 8
    ''' <summary>
    ''' First budget column. Columns 1 to 4 hold the hidden row keys and 5 to 8 the visible nominal
    ''' and account captions; with 12 periods the data spans columns 9 to 20.
    ''' </summary>
    Private mshtDataCol As Int16 = 9

    ''' <summary>
    ''' cxln is the Excel session that builds a new sheet, and AddColumn writes into it. cxlo is the
    ''' session holding the workbook opened for posting, and Select and Post do nothing while it is
    ''' Nothing.
    ''' </summary>
    Private cxln, cxlo As clsExcelApp

    ''' <summary>
    ''' Names recorded when the workbook was opened. btnSelect_Click and bltPost_Click refuse to act
    ''' when Excel's active workbook or sheet no longer match them.
    ''' </summary>
    Private strOpenedWorkbook As String = ""
    Private strOpenedWorksheet As String = ""

    ''' <summary>
    ''' Stamped into row 2 column 1 of every new sheet and compared with 102, both here and in
    ''' bltPost_Click, to choose where the contra and nominal-only info cells live.
    ''' </summary>
    Private mintAppFullVersion As Integer
    ''' <summary>
    ''' Version read from the sheet by bltPost_Click, with 101 used when the cell is blank or
    ''' non-numeric. PostSelectedCellsToDream uses it to locate the contra cells, so a Post click
    ''' must set it before posting.
    ''' </summary>
    Private mintSheetVersion As Integer

    ''' <summary>
    ''' Handle returned by FindWindow; it is IntPtr.Zero when no window has the caption.
    ''' </summary>
    Private ipParentApp As IntPtr
#End Region

#Region "Form events"
    ''' <summary>
    ''' Order matters here. The tab pages are rebuilt first, then the version number and registry
    ''' key are prepared, then the create tab is filled from saved settings. Only after that is the
    ''' posting tab set up and any file passed in by the caller opened.
    ''' </summary>
    Private Sub frmBudgetMaintenance_Load(ByVal sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Set up the tabs
        tabMain.TabPages.Clear()
        tabMain.TabPages.Add(tpCreate)
        tabMain.TabPages.Add(tpOpenAndPost)

        ' Find proactis program version
        mdl.DreamVersion = mdl.DreamVersion
        mdl.ProactisVersion = mdl.ProactisVersion

        ' Initialise various vars
        mintAppFullVersion = Convert.ToInt16(Replace(mdl.AppVersion(3), ".", "", 1, -1, CompareMethod.Binary))
        ' An empty location is replaced by My Documents, so the open dialog and the save path
        ' always have a folder.
        If mstrDataLocation = "" Then mstrDataLocation = ssOpSysServices.ssFolderMyDocuments(False)
        ' The caller's key must already be set here; otherwise the settings key is just
        ' "\Forms\Budgets".
        mstrMyRegistryKey &= "\Forms\Budgets"
        ' The key is created before SetUpCreateTab reads from it and before TakeActionNow writes
        ' to it.
        ssRegistryServices.ssCreateKeyInHKCU(mstrMyRegistryKey)

        SetUpCreateTab()

        ' Set up the other tab:
        If mblnUserCanPost Then
            SetUpPostingTab()
            If mblnStartOnCreateTab Then
                tabMain.SelectedTab = tpCreate
            Else
                tabMain.SelectedTab = tpOpenAndPost
                ' A file named by the caller is opened into cxlo straight away. The window titled
                ' ParentWindowCaption is then brought back in front of the Excel window that has
                ' just become visible.
                If mstrFileToOpen <> "" Then
                    GetSpreadsheet(mstrFileToOpen)
                    ipParentApp = FindWindow(Nothing, mstrParentWindowCaption)
                    BringWindowToTop(ipParentApp)
                End If
            End If
        Else
            tabMain.SelectedTab = tpCreate
            ' Without posting rights the post tab stays listed but disabled, and SetUpPostingTab
            ' is never called.
            tpOpenAndPost.Enabled = False
        End If

        ' Sets the comment, help link and action-button visibility for whichever tab ended up
        ' selected.
        SetTabHeadings()

        ResizeForm()

        ' end of frmBudgetMaintenance_Load routine
    End Sub

    Private Sub frmBudgetMaintenance_Resize(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Resize

        ResizeForm()

        ' end of frmBudgetMaintenance_Resize routine
    End Sub

    ''' <summary>
    ''' Pins the form to the top-left corner of the screen; it is called on load and again on every
    ''' resize.
    ''' </summary>
    Private Sub ResizeForm()

        Top = 0
        Left = 0

        ' end of ResizeForm routine
    End Sub

    Private Sub frmBudgetMaintenance_FormClosing(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Fills the create-tab combos from the database and restores each control from the saved
    ''' registry settings. The third argument of each read is the value used on first use.
    ''' TakeActionNow writes the same value names back, so the names here and there must stay in
    ''' step.
    ''' </summary>
    Private Sub SetUpCreateTab()
        ' Offers 0 to 2 decimal places; TakeActionNow maps "0", "1" and "2" to the number formats
        ' of the period columns.
        ssControls.PopulateNumberCombo(cboDP, 0, 2)
        Dim strSetting As String = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "DPs", "2", False)
        ssControls.SetComboText(cboDP, strSetting, False, False, False, False, "")

        clsProactisPopulate.PopulateNominalCombo(mdl, cboBSNoms, True, "B", "", False, "", "")

        clsDreamPopulate.PopulateBudgetCombo(mdl, cboBudget, True)
        strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Code", "XXXX", False)
        ' Selects the budget whose code, held in column 1 of the combo's data, matches the saved
        ' code. If this changes the selection, cboBudget_SelectedIndexChanged runs and loads that
        ' budget's contra settings.
        ssControls.SetComboValueFromColumn(cboBudget, 1, strSetting, False)

        clsDreamPopulate.PopulateDreamYearCombo(mdl, cboYear, False, False, False, False, True)
        strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Year Code", "<Select Year>", False)
        ssControls.SetComboText(cboYear, strSetting, False, False, False, False, "")

        ' The non-budget (actual data) option can only be used in test mode.
        chkNonBudget.Enabled = mdl.TestMode

        strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Type", "2", False)
        ' Codes 1 to 5 match the first set of intNomType values that TakeActionNow saves. Checking
        ' a radio raises its CheckedChanged handler and so runs EnableControls. An unknown code
        ' leaves every radio unchecked.
        Select Case strSetting
            Case "1" : rbAllNoms.Checked = True
            Case "2" : rbNomsNoAcc.Checked = True
            Case "3" : rbNomOnly.Checked = True
            Case "4" : rbNomAcc.Checked = True
            Case "5" : rbAccNom.Checked = True
        End Select
        strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Nominal Type", "1", False)
        ' Codes 1 to 3 match the second set of intNomType values saved in TakeActionNow. Both (3)
        ' adds no type condition to the queries.
        Select Case strSetting
            Case "1" : rbTrad.Checked = True 'Trading
            Case "2" : rbBS.Checked = True 'Balance Sheet
            Case "3" : rbBoth.Checked = True
        End Select
        chkIA.Checked = ssRegistryServices.ssReadKeyInHKCU( _
            mstrMyRegistryKey, "Budget IA only", True, False)

        ' Include is always the starting filter mode, because the include/exclude choice is never
        ' saved.
        rbInc.Checked = True
        ' The start filter is a nominal prefix and the end filter a nominal suffix; both are
        ' applied with LIKE, or with NOT LIKE when Exclude is chosen.
        txtNomStart.Text = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Nom Filter", "", False)
        txtNomEnd.Text = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Nom End Filter", "", False)
    End Sub

    ''' <summary>
    ''' Fixes the posting method to delete-then-post with the add route disabled. It ticks every
    ''' delete and post option box, locks the delete options group, and builds the help text shown
    ''' beside the Open, Select and Post buttons.
    ''' </summary>
    Private Sub SetUpPostingTab()
        ' Initialise the values in the posting tab:

        ' Choose posting method
        rbPostViaDelete.Checked = True
        rbPostViaAdd.Enabled = False

        ' Deleting budget option
        chkDelAfterToday.Checked = True
        chkDelClosedPeriods.Checked = True
        chkDelWarnings.Checked = True
        ' disable relevant group box if required
        gbDeleteOptions.Enabled = False

        ' Posting options
        chkPostAfterToday.Checked = True
        chkPostClosedPeriods.Checked = True
        chkPostCurrencies.Checked = True
        chkPostDatesAfterOldDays.Checked = True
        chkPostDatesAfterPeriod.Checked = True
        chkPostDatesBeforePeriod.Checked = True
        chkPostDatesExINI.Checked = True
        chkPostDiscounts.Checked = True
        chkPostLists.Checked = True
        chkPostWarnings.Checked = True
        chkPostXrefs.Checked = True

        Dim strTip As String
        strTip = "For this program to know which worksheet you wish to " _
            & "upload data from,"
        strTip &= " you must open the workbook using the " _
            & "‘Open’" _
            & " button above."
        strTip &= " We are planning something cleverer than this,"
        strTip &= " but this is how this edition of the program works."

        strTip &= vbCrLf & vbCrLf

        strTip &= "You can manipulate the data in the spreadsheet in any way you " _
            & "like before uploading it."
        strTip &= " You can link the cells to other spreadsheets and use formulae. " _
            & "It is only the text in the cells"
        strTip &= " (i.e. what you see) which is uploaded."

        strTip &= vbCrLf & vbCrLf

        strTip &= "You can upload the whole budget or just part of it."
        strTip &= " Simply select the cells whose contents you wish to post"
        strTip &= " to Dream and then press the " _
            & "‘Post’" _
            & " button above."
        strTip &= " You can select the entire data area of the spreadsheet by pressing " _
            & "‘Select’" & " above."
        ' Matches PostSelectedCellsToDream, which posts blank, "#N/A" and any other non-numeric
        ' cell text as 0.
        strTip &= " Any cells showing '#N/A' after a VLOOKUP will be treated as zeros."
        strTip &= vbCrLf & vbCrLf
        strTip &= "NOTE: Keep the worksheet containing your budget as the active " _
            & "sheet before uploading."

        lblTip1.Text = strTip
    End Sub

    ''' <summary>
    ''' Runs after each tab change so that the comment, help link and action button follow the
    ''' visible tab.
    ''' </summary>
    Private Sub tabMain_Selected(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMain.Selected

        SetTabHeadings()

    End Sub

    ''' <summary>
    ''' Sets a general help link from the logon program name, then a tab-specific comment and link.
    ''' The action button that runs TakeActionNow is hidden on the posting tab. Any exception, for
    ''' example when no tab is selected, is swallowed, so setting headings can never stop the form.
    ''' </summary>
    Private Sub SetTabHeadings()

        Select Case mdl.LogonProgram
            Case "Dream User Group Utilities"
                WebHelpURL = "http://usergroup-help.example/Help/BudgetMaintenance/UsingTheProgram.htm"
            Case Else
                WebHelpURL = "http://product-help.example/Help/DUG/BudgetMaintenance/Home.htm"
        End Select
        ActionButtonVisible = True
        HelpButtonVisible = True

        Try
            Select Case tabMain.SelectedTab.Name
                Case tpCreate.Name
                    FormComment = "Use this screen to create a budget " _
                        & "spreadsheet based on a previous budget, a new " _
                        & "empty budget or past actuals."
                    FormComment &= " Save and close the budget when you " _
                        & "have finsihed. This screen will not work if you " _
                        & "don’t have Dream 3.1 or later " _
                        & "installed on your computer."
                    Select Case mdl.LogonProgram
                        Case "Dream User Group Utilities"
                            WebHelpURL = "http://usergroup-help.example/Help/BudgetMaintenance/CreateSpreadsheet.htm"
                        Case Else
                            WebHelpURL = "http://product-help.example/Help/DUG/BudgetMaintenance/Home.htm"
                    End Select
                Case tpOpenAndPost.Name
                    FormComment = "Use this screen to open a budget " _
                        & "spreadsheet you have previously created and " _
                        & "post the budget to Dream."
                    FormComment &= " This screen will not work if you " _
                        & "don’t have the Dream DLL installed on " _
                        & "your computer."
                    Select Case mdl.LogonProgram
                        Case "Dream User Group Utilities"
                            WebHelpURL = "http://usergroup-help.example/Help/BudgetMaintenance/UploadSpreadsheet.htm"
                        Case Else
                            WebHelpURL = "http://product-help.example/Help/DUG/BudgetMaintenance/Home.htm"
                    End Select
                    ActionButtonVisible = False
            End Select
            RefreshFormComment()
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "Get data"
    ''' <summary>
    ''' Each budget-type radio reruns EnableControls. A switch raises CheckedChanged on both the
    ''' radio being cleared and the one being set, so it runs twice per switch; the final state is
    ''' the same either way.
    ''' </summary>
    Private Sub rbAllNoms_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rbAllNoms.CheckedChanged

        EnableControls()

    End Sub

    Private Sub rbNomsNoAcc_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rbNomsNoAcc.CheckedChanged

        EnableControls()

    End Sub

    Private Sub rbNomAcc_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rbNomAcc.CheckedChanged

        EnableControls()

    End Sub

    Private Sub rbNomOnly_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rbNomOnly.CheckedChanged

        EnableControls()

    End Sub

    Private Sub rbAccNom_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rbAccNom.CheckedChanged

        EnableControls()

    End Sub

    ''' <summary>
    ''' Index -1 or 0 is treated as no budget chosen: OK is disabled and the contra combo and budget
    ''' variables are cleared. Any other choice loads the budget's tran type, document type and
    ''' contra nominal, then preselects the contra combo, either from the budget's nominal or from
    ''' the last saved contra.
    ''' </summary>
    Private Sub cboBudget_SelectedIndexChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboBudget.SelectedIndexChanged

        Dim strSetting As String
        Select Case cboBudget.SelectedIndex
            Case -1, 0
                DisableOKButton()
                cboBSNoms.SelectedValue = "XXXX"
                SetBudgetDetails(True)
            Case Else
                SetBudgetDetails(False)
                ' An empty tran type here means SetBudgetDetails either failed or skipped the
                ' lookup for actual data, so the saved contra nominal is used instead.
                If mstrBudgetTranType = "" Then
                    strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Contra Nom", "XXXX", False)
                    ssControls.SetComboValueFromColumn(cboBSNoms, 1, strSetting, False)
                Else
                    ssControls.SetComboValueFromColumn(cboBSNoms, 1, mstrBudgetNom, False)
                End If
                EnableOKButton()
        End Select

    End Sub

    ''' <summary>
    ''' Swaps the budget combo between budget codes and non-budget tran types. mblnActualData tells
    ''' SetBudgetDetails to skip the budget lookup while non-budget types are listed.
    ''' </summary>
    Private Sub chkNonBudget_CheckedChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkNonBudget.CheckedChanged

        mblnActualData = False
        If chkNonBudget.Checked Then
            mblnActualData = True
            clsDreamPopulate.PopulateNonBudgetTranTypeCombo(mdl, cboBudget, True)
        Else
            clsDreamPopulate.PopulateBudgetCombo(mdl, cboBudget, True)
            cboBudget.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick an .xlsx or .xls workbook from the data folder and opens it for posting.
    ''' Cancel leaves strFullFile empty, so nothing is opened and the current cxlo stays.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnOpen.Click

        Dim dlgOpen As OpenFileDialog = New OpenFileDialog
        Dim strFullFile As String = ""

        dlgOpen.InitialDirectory = mstrDataLocation
        dlgOpen.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls"
        dlgOpen.FilterIndex = 1
        dlgOpen.RestoreDirectory = True
        If dlgOpen.ShowDialog() = DialogResult.OK Then
            ' CheckPathExists and CheckFileExists are dialog settings that default to True, so
            ' with the defaults the dialog has already refused missing paths and files before
            ' these tests run.
            If dlgOpen.CheckPathExists Then
                If dlgOpen.CheckFileExists Then
                    strFullFile = dlgOpen.FileName()
                End If
            End If
        End If
        If strFullFile <> "" Then GetSpreadsheet(strFullFile)

    End Sub

    ''' <summary>
    ''' Selects the budget data block of the posting workbook once it has confirmed that the opened
    ''' workbook and the sheet that was on top are still active. It does nothing when no workbook
    ''' was opened.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnSelect.Click

        Dim cx As clsExcelApp
        If cxlo Is Nothing Then Exit Sub
        cx = cxlo

        With cx
            If .WorkbookCount = 0 Then
                MessageBox.Show("There are no open workbooks!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If .WorkBookName <> strOpenedWorkbook Then
                    MessageBox.Show("This isn't the workbook you opened!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If .WorksheetName <> strOpenedWorksheet Then
                        MessageBox.Show("This isn't the worksheet which was on top when you opened the workbook!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' Reset widths of contents:
                        .AutofitCellsfromRC(mintDataRow - 1, mshtDataCol, True)   ' whole worksheet now selected
                        .SelectCellsFromRC(mintDataRow, mshtDataCol, True)        ' only actual data cells are selected
                    End If
                End If
            End If
        End With

        ' end of btnSelect_Click
    End Sub

    ''' <summary>
    ''' Confirms that the active sheet is a budget sheet of this program and has a compatible
    ''' version, then asks before calling PostSelectedCellsToDream for the current selection. The
    ''' info area is unhidden and unlocked only long enough to read the version and program cells.
    ''' Every path re-hides it, relocks it and restores the user's selection before showing any
    ''' message.
    ''' </summary>
    Private Sub bltPost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bltPost.Click

        Dim cx As clsExcelApp
        Dim strSelection, strVersion As String

        If Me.cxlo Is Nothing Then Exit Sub
        cx = cxlo
        ' In case an older version, need to stretch contents of column 1 and contents of column 5.
        ' The latter has already been highlighted, but not the former.
        With cx
            ' RememberSelection and ResetSelection bracket the unhiding, so the user's own
            ' selection survives the hide and unhide and is the range that gets posted.
            .RememberSelection()
            .UnLockWorksheet()
            .UnHideRows(1, 3)
            .UnHideColumns("A", "D")
            .AutofitColumnToCell(2, 1)

            ' The version cell is read as a value and, if that throws, as its displayed text.
            Try
                strVersion = .GetValue(2, 1)
            Catch ex As Exception
                strVersion = .GetText(2, 1)
            End Try

            ' A blank or non-numeric version is treated as 101. For example, "102" gives 102,
            ' while "" or "v2" gives 101.
            If strVersion = "" Then
                mintSheetVersion = 101
            Else
                If IsNumeric(strVersion) Then
                    mintSheetVersion = Convert.ToInt16(strVersion)
                Else
                    mintSheetVersion = 101
                End If
            End If
            ' The program-name check on row 1 column 1 applies only when both this application and
            ' the sheet are at 102 or later; older sheets skip it.
            If mintAppFullVersion >= 102 Then
                If mintSheetVersion >= 102 Then
                    If .GetText(1, 1) <> mdl.LogonProgram Then
                        MessageBox.Show("This isn't a valid " _
                            & mdl.LogonProgram _
                            & " budget upload file!", mdl.AppAndVersion(2), _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .HideRows(1, 3)
                        .HideColumns("A", "D")
                        .ResetSelection()
                        .LockWorksheet()
                        Exit Sub
                    End If
                End If
            End If
            .HideRows(1, 3)
            .HideColumns("A", "D")
            .ResetSelection()
            .LockWorksheet()

            ' These checks come after the re-hide, so any failure leaves the sheet hidden and
            ' locked as the user had it.
            If .WorkbookCount = 0 Then
                MessageBox.Show("There are no open workbooks!", _
                    mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If .WorkBookName <> strOpenedWorkbook Then
                    MessageBox.Show("This isn't the workbook you opened!", _
                        mdl.AppAndVersion(2), _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If .WorksheetName <> strOpenedWorksheet Then
                        MessageBox.Show( _
                            "This isn't the worksheet which was on top when you opened the workbook!", _
                            mdl.AppAndVersion(2), _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The selection's text appears in the confirmation, so the user sees which
                        ' range is about to be posted.
                        strSelection = .GetSelectedCellsAsText()
                        cx = Nothing
                        If MessageBox.Show("This will upload the budget from " _
                            & strSelection, mdl.AppAndVersion(2), _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                            Windows.Forms.DialogResult.Yes Then
                            PostSelectedCellsToDream()
                        End If
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Runs when the base form's action button is pressed on the create tab. It validates the year
    ''' and account filters, builds a sheet name from the filters, saves every selection to the
    ''' registry and asks for a file name. It then creates a workbook in a new Excel session with
    ''' one budget column per period of the year and saves it.
    ''' </summary>
    Private Sub frmBudgetMaintenance_TakeActionNow() Handles MyBase.TakeActionNow
        Dim lngRow As Long
        Dim intNomType As Integer
        Dim strNom, strNomEnd, strLedger, strAccStart, strAccount, strSQL As String
        Dim cnJalrano As New SqlConnection
        Dim strYearCode As String
        Dim shtCol, intSQLRecCount, intRow As Integer
        Dim strSpreadSheetName, strFinRep As String
        ' Index 0 holds the pattern operator (LIKE or NOT LIKE) used by the prefix and suffix
        ' filters; index 1 holds the equality operator (= or <>) used by the exact ledger and
        ' account filters.
        Dim arrFilter(1) As String
        Dim blnError As Boolean = False
        ' Starts at mintDataRow (8) and gains 1 per period, so after 12 periods it is 20, the last
        ' period column when data begins at column 9.
        Dim intTopRow As Int16 = mintDataRow
        Dim strFile As String

        ' Either the placeholder or an empty year stops the run before anything is saved or
        ' opened.
        If cboYear.Text = "<Select Year>" Or cboYear.Text = "" Then
            MessageBox.Show("You must select a year to process.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboYear.Focus()
            Exit Sub
        End If
        ' An exact account and an account prefix cannot be used together.
        If txtAccount.Text <> "" And txtAccStart.Text <> "" Then
            MessageBox.Show("You can't specify an account and 'accounts starting with'.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Example: start filter "40" with Include becomes N.NOMINAL LIKE '40%', and with Exclude
        ' becomes NOT LIKE '40%'. The same pair of operators serves every filter in the queries
        ' below.
        If rbInc.Checked = True Then
            strFinRep = "only"
            arrFilter(0) = "LIKE"
            arrFilter(1) = "="
        Else
            strFinRep = "excl"
            arrFilter(0) = "NOT LIKE"
            arrFilter(1) = "<>"
        End If

        'WHICH BUDGET NOMINAL OPTION IS SELECTED?
        If rbAllNoms.Checked = True Then
            If txtNomStart.Text = "" And txtNomEnd.Text = "" Then
                strSpreadSheetName = "All Noms"
            Else
                If txtNomStart.Text <> "" Then
                    strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)"
                Else
                    strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")"
                End If
            End If
        ElseIf rbNomsNoAcc.Checked = True Then
            If txtNomStart.Text = "" And txtNomEnd.Text = "" Then
                strSpreadSheetName = "All NL Noms"
            Else
                If txtNomStart.Text <> "" Then
                    strSpreadSheetName = "NL Noms(" & strFinRep & " " & txtNomStart.Text & "..)"
                Else
                    strSpreadSheetName = "NL Noms(" & strFinRep & " .." & txtNomEnd.Text & ")"
                End If
            End If
        ElseIf rbNomOnly.Checked = True Then
            If txtNomStart.Text = "" And txtNomEnd.Text = "" Then
                strSpreadSheetName = "All L Noms"
            Else
                If txtNomStart.Text <> "" Then
                    strSpreadSheetName = "L Noms(" & strFinRep & " " & txtNomStart.Text & "..)"
                Else
                    strSpreadSheetName = "L Noms(" & strFinRep & " .." & txtNomEnd.Text & ")"
                End If
            End If
        Else
            'BUDGET ON NOMINALS & ACCOUNTS
            If mdl.DreamVersion >= 301 And rbDUMY.Checked = False And rbBSNom.Checked = False Then
                MessageBox.Show("You must select the DUMY option or a balance sheet nominal.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboBSNoms.Focus()
                Exit Sub
            End If
            If mdl.DreamVersion >= 301 And rbBSNom.Checked = True Then
                If cboBSNoms.Text = "" Or cboBSNoms.Text = "<Select Nominal>" Then
                    MessageBox.Show("You must select a balance sheet nominal to post contra entries to.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cboBSNoms.Focus()
                    Exit Sub
                End If
            End If
            ' With no nominal filter, ledger "SL" plus account prefix "A" gives "All Noms+SL",
            ' because the prefix is dropped once a ledger is named. With start filter "40", the
            ' same inputs give "Noms(only 40..)+SL+A..Accs". An exact account always replaces the
            ' prefix in the name.
            If txtNomStart.Text = "" And txtNomEnd.Text = "" Then
                If txtLedger.Text = "" Then
                    If txtAccount.Text = "" Then
                        If txtAccStart.Text = "" Then
                            strSpreadSheetName = "All Noms+Accs"
                        Else
                            strSpreadSheetName = "All Noms+" & txtAccStart.Text & "..Accs"
                        End If
                    Else
                        strSpreadSheetName = "All Noms+" & txtAccount.Text
                    End If
                Else
                    If txtAccount.Text = "" Then
                        strSpreadSheetName = "All Noms+" & txtLedger.Text
                    Else
                        strSpreadSheetName = "All Noms+" & txtLedger.Text & "+" & txtAccount.Text
                    End If
                End If
            Else
                If txtNomStart.Text <> "" Then
                    If txtLedger.Text = "" Then
                        If txtAccount.Text = "" Then
                            If txtAccStart.Text = "" Then
                                strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+Accs"
                            Else
                                strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+" & txtAccStart.Text & "..Accs"
                            End If
                        Else
                            strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+" & txtAccount.Text
                        End If
                    Else
                        If txtAccount.Text = "" Then
                            If txtAccStart.Text = "" Then
                                strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+" & txtLedger.Text
                            Else
                                strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+" & txtLedger.Text & "+" & txtAccStart.Text & "..Accs"
                            End If
                        Else
                            strSpreadSheetName = "Noms(" & strFinRep & " " & txtNomStart.Text & "..)+" & txtLedger.Text & "+" & txtAccount.Text
                        End If
                    End If
                Else
                    If txtLedger.Text = "" Then
                        If txtAccount.Text = "" Then
                            If txtAccStart.Text = "" Then
                                strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+Accs"
                            Else
                                strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+" & txtAccStart.Text & "..Accs"
                            End If
                        Else
                            strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+" & txtAccount.Text
                        End If
                    Else
                        If txtAccount.Text = "" Then
                            If txtAccStart.Text = "" Then
                                strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+" & txtLedger.Text
                            Else
                                strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+" & txtLedger.Text & "+" & txtAccStart.Text & "..Accs"
                            End If
                        Else
                            strSpreadSheetName = "Noms(" & strFinRep & " .." & txtNomEnd.Text & ")+" & txtLedger.Text & "+" & txtAccount.Text
                        End If
                    End If
                End If
            End If
        End If

        ' Excel limits sheet names to 31 characters. "Noms(only 4000..)+SL+ABC..Accs" is 30
        ' characters and passes; one more character would be refused here.
        If Len(strSpreadSheetName) > 31 Then
            MessageBox.Show("Your selections have resulted in a sheet name which is too long for Excel." & ControlChars.NewLine & "Please select fewer filters!", _
                mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Remember the selections
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "DPs", cboDP.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Code", CStr(cboBudget.SelectedValue))
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Year Code", cboYear.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Contra Nom", CStr(cboBSNoms.SelectedValue))
        ' intNomType is reused several times: 1 to 5 for the budget type, then 1 to 3 for the
        ' nominal type, then 1 or 2 for the contra type, and later as the period loop index.
        If rbAllNoms.Checked Then intNomType = 1
        If rbNomsNoAcc.Checked Then intNomType = 2
        If rbNomOnly.Checked Then intNomType = 3
        If rbNomAcc.Checked Then intNomType = 4
        If rbAccNom.Checked Then intNomType = 5
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Type", CStr(intNomType))
        If rbTrad.Checked Then intNomType = 1
        If rbBS.Checked Then intNomType = 2
        If rbBoth.Checked Then intNomType = 3
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Nominal Type", CStr(intNomType))
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Nom Filter", txtNomStart.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Nom End Filter", txtNomEnd.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Led Filter", txtLedger.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Acc Start Filter", txtAccStart.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Acc Filter", txtAccount.Text)
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget IA only", CStr(chkIA.Checked))
        ' The contra type and nominal are saved only for the nominal-and-account types.
        ' EnableControls restores the type from "Budget Contra Type" when such a type is chosen
        ' again.
        If rbAccNom.Checked Or rbNomAcc.Checked Then
            If rbDUMY.Checked Then intNomType = 1
            If rbBSNom.Checked Then intNomType = 2
            ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Contra Type", CStr(intNomType))
            If intNomType = 2 Then
                ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Budget Contra Nominal", CStr(cboBSNoms.SelectedValue))
            End If
        End If
        ssRegistryServices.ssWriteKeyInHKCU(mstrMyRegistryKey, "Row With Numbers", CStr(chkRowWithNumbers.Checked))

        strNom = txtNomStart.Text
        strNomEnd = txtNomEnd.Text
        strLedger = txtLedger.Text
        strAccount = txtAccount.Text
        strAccStart = txtAccStart.Text
        ' The year code is the combo text up to the first colon, e.g. "Y1: First year" gives "Y1";
        ' the tran type below is cut the same way.
        strYearCode = FenbeNix.Net.ssStrings.ssLeftOfChar(cboYear.Text, ":")

        'Store variable before opening the Spreadsheet
        mstrBudgetTranType = FenbeNix.Net.ssStrings.ssLeftOfChar(cboBudget.Text, ":")

        ' InputBox returns an empty string on Cancel as well as on a blank entry, and both get the
        ' default name carrying today's date in yyyy-MM-dd form.
        strFile = InputBox("Please supply a file name for this spreadsheet (or leave blank for a default date-related name...", mdl.LogonProgram)
        If strFile = "" Then
            strFile = "Budget Upload " & Format(DateTime.Today, "yyyy-MM-dd")
        End If
        ' No separator is inserted between folder and name, so the data folder value must end with
        ' one for the file to land inside it.
        strFile = mstrDataLocation & strFile

        cnJalrano.ConnectionString = mdl.ConnectString
        cnJalrano.Open()

        ' A fresh session is created for each run. AddColumn writes its column definitions into
        ' cxln, so AddColumn must not be called before this line.
        cxln = New clsExcelApp
        With cxln

            .HostAppAndVersion = mdl.AppAndVersion(2)
            ' If Excel cannot be started, the connection opened above is closed and nothing is
            ' written.
            If Not .StartSession(False, False) Then
                cnJalrano.Close()
                Exit Sub
            End If
            .ScreenUpdating = False
            .ShowStatusBarText("Selecting nominals/accounts and downloading existing budget...")

            ' Results 1 and 2 both let creation continue; any other result stops with an error and
            ' closes the connection.
            Select Case .CreateWorksheet(mdl, strSpreadSheetName, True, False, False, "", "", Nothing, False)
                Case 1
                Case 2
                Case Else
                    MessageBox.Show("Failed to create Excel worksheet.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cnJalrano.Close()
                    Exit Sub
            End Select

            ' Add column 1 (info database)
            AddColumn(1, "", "L", "@", True)
            ' Add column 2 (info database)
            AddColumn(2, "", "L", "@", True)
            ' Add column 3 (info database)
            AddColumn(3, "", "L", "@", True)
            ' Add column 4 (info database)
            AddColumn(4, "", "L", "@", True)
            ' Add column 5
            AddColumn(5, "Nominal", "L", "@", True)
            ' Add column 6
            AddColumn(6, "Title", "L", "@", True)
            ' Add column 7
            AddColumn(7, "Account", "L", "@", True)
            ' Add column 8
            AddColumn(8, "Title", "L", "@", True)

            ' Set 'heading row' so that cursor ends up in the right place
            .HeadingRow = 5

            ' Hidden info cells that bltPost_Click and PostSelectedCellsToDream read back: row 1
            ' holds the program name, row 2 the app version, row 3 the decimal places (the
            ' apostrophe keeps Excel from turning it into a number) and row 4 the budget's default
            ' contra nominal.
            .WriteText(1, 1, mdl.LogonProgram, False, -1, False, "", False, False, "", False)
            .WriteText(2, 1, CStr(mintAppFullVersion), False, -1, False, "", False, False, "", False)
            .WriteText(3, 1, "'" & cboDP.Text, False, -1, False, "", False, False, "", False)
            .WriteText(4, 1, mstrBudgetNom, False, -1, False, "", False, False, "", False)
            ' Info 4 to say budgeting on nominal, if appropriate
            If mintAppFullVersion >= 102 Then
                If mdl.DreamVersion >= 301 And rbBSNom.Checked = True Then
                    ' Currently only contra nominal version holds this data
                    .WriteText(1, 2, cboBSNoms.Text, False, -1, False, "", False, False, "", False)
                End If
                If rbAllNoms.Checked = True Or rbNomOnly.Checked = True Then
                    ' Account details list is appropriate
                    .WriteText(2, 2, "BudgetOnNomsOnly", False, -1, False, "", False, False, "", False)
                End If
            Else
                If mdl.DreamVersion >= 301 And rbBSNom.Checked = True Then
                    ' Currently only contra nominal version holds this data
                    .WriteText(1, 3, cboBSNoms.Text, False, -1, False, "", False, False, "", False)
                End If
                If rbAllNoms.Checked = True Or rbNomOnly.Checked = True Then
                    ' Account details list is appropriate
                    .WriteText(1, 4, "BudgetOnNomsOnly", False, -1, False, "", False, False, "", False)
                End If
            End If

            .WriteText(4, 5, mdl.AppAndVersion(2) & " : Budget Maintenance Sheet for year: " & strYearCode, False, -1, False, "", False, False, "", False)

            ' Get periods
            If mdl.DreamVersion = 0 Then
                strSQL = "SELECT YEARCODE, PERIOD, PERIODEND" & ControlChars.NewLine
                strSQL &= " FROM DSDBA.PERIOD" & ControlChars.NewLine
                strSQL &= " WHERE YEARCODE = @YearCode" & ControlChars.NewLine
                strSQL &= " AND PERIOD IS NOT NULL" & ControlChars.NewLine
                strSQL &= " AND PERIOD NOT IN ('R','00','13','14','15','98','99')" & ControlChars.NewLine
                strSQL &= " AND COMPANY = @CompanyCode" & ControlChars.NewLine
                strSQL &= " ORDER BY PERIODEND"
            Else
                strSQL = "SELECT YEARCODE, PERIOD, PERIODEND" & ControlChars.NewLine
                strSQL &= " FROM SQSDBA.M_PERIOD" & ControlChars.NewLine
                strSQL &= " WHERE YEARCODE = @YearCode" & ControlChars.NewLine
                strSQL &= " AND PERIOD IS NOT NULL" & ControlChars.NewLine
                strSQL &= " AND PERIOD NOT IN ('R','00','13','14','15','98','99')" & ControlChars.NewLine
                strSQL &= " AND LEN(PERIOD) = 2" & ControlChars.NewLine
                strSQL &= " AND COMPANYCODE = @CompanyCode" & ControlChars.NewLine
                strSQL &= " ORDER BY PERIODEND"
            End If

            Dim cmdJalrano As SqlCommand = _
                New SqlCommand(strSQL, cnJalrano)
            ' If() turns a Nothing year or company into an empty string, because a Nothing value
            ' leaves an AddWithValue parameter unsupplied and the command then fails.
            cmdJalrano.Parameters.AddWithValue("@YearCode", If(strYearCode, ""))
            cmdJalrano.Parameters.AddWithValue("@CompanyCode", If(mdl.CompanyCode, ""))
            Dim adpJalrano As SqlDataAdapter = New SqlDataAdapter
            Dim dsJalrano As DataSet = New DataSet("dsPeriods")
            Dim drJalrano As DataRow

            adpJalrano.SelectCommand = cmdJalrano
            adpJalrano.Fill(dsJalrano, "Periods")
            ' With no periods only a message is shown; no columns are added and no file is saved.
            If dsJalrano.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("There are no periods in the selected financial year!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Each period gets its own column, starting at column 9 and advancing by one per
                ' period.
                shtCol = mshtDataCol

                ' Loop through each getting budgets
                For intNomType = 0 To dsJalrano.Tables(0).Rows.Count - 1
                    drJalrano = dsJalrano.Tables(0).Rows(intNomType)
                    intTopRow += 1

                    ' Define 'All period' column (info database)
                    Select Case cboDP.Text
                        Case "0"
                            AddColumn(shtCol, "", "R", "0", True)
                        Case "1"
                            AddColumn(shtCol, "", "R", "0.0", True)
                        Case "2"
                            AddColumn(shtCol, "", "R", "0.00", True)
                    End Select

                    ' Write headings (info database)
                    .WriteText(1, shtCol, "'" & drJalrano(0), False, -1, False, "", False, False, "", False)
                    .WriteText(2, shtCol, "'" & drJalrano(1), False, -1, False, "", False, False, "", False)
                    .WriteText(3, shtCol, drJalrano(2), False, -1, False, "", False, False, "", False)

                    ' Write headings 
                    .WriteText(5, shtCol, "'" & drJalrano(0), False, -1, False, "", False, False, "", False)
                    .WriteText(6, shtCol, "'" & drJalrano(1), False, -1, False, "", False, False, "", False)
                    .WriteText(7, shtCol, drJalrano(2), False, -1, False, "", False, False, "", False)

                    ' Every query returns seven columns in a fixed order: nominal, nominal title,
                    ' ledger, account, account title, L3LEDGER and balance. The writer below reads
                    ' them by index, so any new query must keep this order.
                    If mdl.DreamVersion = 0 Then
                        If mblnUsingAccounts Then
                            strSQL = "SELECT N.NOMINAL,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.TITLE,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.LEDGER,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " A.ACCOUNT,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " A.TITLE,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.L3LEDGER,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " ISNULL(B.BALANCE,0)"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " FROM DSDBA.NOMINALS N"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " INNER JOIN DSDBA.ACCOUNTS A"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " ON N.LEDGER = A.LEDGER"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " LEFT JOIN DSDBA.BUDGETS_ACCOUNTS B"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " ON N.NOMINAL = B.NOMINAL"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND N.COMPANY = B.COMPANY"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND A.LEDGER = B.LEDGER"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND A.ACCOUNT = B.ACCOUNT"
                            strSQL &= ControlChars.NewLine
                            ' ISNULL(x,@YearCode) = @YearCode accepts rows whose year is either
                            ' null or the chosen year. The later queries use the same form for
                            ' period and tran type.
                            strSQL &= " AND ISNULL(B.YEARCODE,@YearCode) = @YearCode"
                            strSQL &= ControlChars.NewLine
                            If drJalrano(1) = "ALL YEAR" Then
                                ' This is for posting to years:
                                strSQL &= " AND B.PERIOD IS NULL"
                            Else
                                ' These if for posting to periods:
                                strSQL &= " AND B.PERIOD = @Period"
                            End If
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND B.BUDGETCODE = @TranType"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " WHERE N.COMPANY = @CompanyCode"
                            strSQL &= ControlChars.NewLine
                            ' Filter values travel as parameters; only the operator text taken
                            ' from arrFilter is concatenated into the SQL.
                            If strNom <> "" Then
                                strSQL &= " AND N.NOMINAL " & arrFilter(0) & " @NomStart + '%'"
                                strSQL &= ControlChars.NewLine
                            End If
                            If strNomEnd <> "" Then
                                strSQL &= " AND N.NOMINAL " & arrFilter(0) & " '%' + @NomEnd"
                                strSQL &= ControlChars.NewLine
                            End If
                            If strLedger <> "" Then
                                strSQL &= " AND N.LEDGER " & arrFilter(1) & " @Ledger"
                                strSQL &= ControlChars.NewLine
                            End If
                            If strAccStart <> "" Then
                                strSQL &= " AND A.ACCOUNT " & arrFilter(0) & " @AccStart + '%'"
                                strSQL &= ControlChars.NewLine
                            End If
                            If strAccount <> "" Then
                                strSQL &= " AND A.ACCOUNT " & arrFilter(1) & " @Account"
                                strSQL &= ControlChars.NewLine
                            End If
                            ' Trading adds type T, Balance sheet adds type B, and Both adds no
                            ' type condition.
                            If rbTrad.Checked Then
                                strSQL &= " AND N.NOMINAL_TYPE = 'T'"
                                strSQL &= ControlChars.NewLine
                            Else
                                If rbBS.Checked Then
                                    strSQL &= " AND N.NOMINAL_TYPE = 'B'"
                                    strSQL &= ControlChars.NewLine
                                End If
                            End If
                            ' The input-allowed filter applies only when mdl.ProactisVersion is
                            ' 291 or later and the box is ticked.
                            If mdl.ProactisVersion >= 291 Then
                                If chkIA.Checked Then
                                    strSQL &= " AND N.INPUTALLOWED = 'Y'"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND A.INPUTALLOWED = 'Y'"
                                    strSQL &= ControlChars.NewLine
                                End If
                            End If
                            ' Account-then-nominal order is used for the account-first budget
                            ' type, and nominal-then-account order otherwise.
                            If rbAccNom.Checked Then
                                strSQL &= " ORDER BY A.ACCOUNT, N.NOMINAL"
                            Else
                                strSQL &= " ORDER BY N.NOMINAL, A.ACCOUNT"
                            End If
                        Else
                            ' Without accounts, the account and account title come back as NULL
                            ' and only nominals with no ledger are listed.
                            strSQL = "SELECT N.NOMINAL,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.TITLE,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.LEDGER,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " NULL,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " NULL,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " N.L3LEDGER,"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " ISNULL(B.BALANCE,0)"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " FROM DSDBA.NOMINALS N"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " LEFT JOIN DSDBA.BUDGETS_NOMINALS B"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " ON N.NOMINAL = B.NOMINAL"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND N.COMPANY = B.COMPANY"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND B.YEARCODE = @YearCode"
                            strSQL &= ControlChars.NewLine
                            If drJalrano(1) = "ALL YEAR" Then
                                ' This is for posting to years:
                                strSQL &= " AND B.PERIOD IS NULL"
                            Else
                                ' These if for posting to periods:
                                strSQL &= " AND B.PERIOD = @Period"
                            End If
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND B.BUDGETCODE = @TranType"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " WHERE N.COMPANY = @CompanyCode"
                            strSQL &= ControlChars.NewLine
                            strSQL &= " AND N.LEDGER IS NULL"
                            strSQL &= ControlChars.NewLine
                            If strNom <> "" Then
                                strSQL &= " AND N.NOMINAL " & arrFilter(0) & " @NomStart + '%'"
                                strSQL &= ControlChars.NewLine
                            End If
                            If strNomEnd <> "" Then
                                strSQL &= " AND N.NOMINAL " & arrFilter(0) & " '%' + @NomEnd"
                                strSQL &= ControlChars.NewLine
                            End If
                            If rbTrad.Checked Then
                                strSQL &= " AND N.NOMINAL_TYPE = 'T'"
                                strSQL &= ControlChars.NewLine
                            Else
                                If rbBS.Checked Then
                                    strSQL &= " AND N.NOMINAL_TYPE = 'B'"
                                    strSQL &= ControlChars.NewLine
                                End If
                            End If
                            If mdl.ProactisVersion >= 291 Then
                                If chkIA.Checked Then
                                    strSQL &= " AND N.INPUTALLOWED = 'Y'"
                                    strSQL &= ControlChars.NewLine
                                End If
                            End If
                            strSQL &= " ORDER BY N.NOMINAL"
                        End If
                    Else
                        ' For 301 and later the balance comes from a correlated subquery wrapped
                        ' in ISNULL, so each nominal or nominal-account pair yields one row, with
                        ' 0 when no balance row matches.
                        If mdl.DreamVersion >= 301 Then

                            ' Changed to Cala table for speed in 37
                            If mblnUsingAccounts Then
                                strSQL = "SELECT N.NOMINAL,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " N.TITLE,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " N.LEDGER,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " A.ACCOUNT,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " A.TITLE,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " N.L3LEDGER,"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " (SELECT ISNULL((SELECT BALANCE"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " FROM SQSDBA.M_APBAL"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " WHERE NOMINAL = N.NOMINAL"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND COMPANYCODE = N.COMPANYCODE"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND LEDGER = A.LEDGER"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND ACCOUNT = A.ACCOUNT"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND ISNULL(YEARCODE,@YearCode) = @YearCode"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND ISNULL(PERIOD,@Period) = @Period"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND ISNULL(TRANTYPE,@TranType) = @TranType),0))"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " FROM SQSDBA.M_NOMINAL N"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " INNER JOIN SQSDBA.M_ACCOUNT A"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " ON N.LEDGER = A.LEDGER"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " WHERE N.COMPANYCODE = @CompanyCode"
                                strSQL &= ControlChars.NewLine
                                strSQL &= " AND N.LEDGER IS NOT NULL"
                                strSQL &= ControlChars.NewLine
                                If strNom <> "" Then
                                    strSQL &= " AND N.NOMINAL " & arrFilter(0) & " @NomStart + '%'"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If strNomEnd <> "" Then
                                    strSQL &= " AND N.NOMINAL " & arrFilter(0) & " '%' + @NomEnd"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If strLedger <> "" Then
                                    strSQL &= " AND N.LEDGER " & arrFilter(1) & " @Ledger"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If strAccStart <> "" Then
                                    strSQL &= " AND A.ACCOUNT " & arrFilter(0) & " @AccStart + '%'"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If strAccount <> "" Then
                                    strSQL &= " AND A.ACCOUNT " & arrFilter(1) & " @Account"
                                    strSQL &= ControlChars.NewLine
                                End If
                                ' Exclude DUMY drops the rows for the default DUMY account.
                                If chkExcDUMY.Checked Then
                                    strSQL &= " AND A.ACCOUNT <> 'DUMY'"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If rbTrad.Checked Then
                                    strSQL &= " AND N.TYPE = 'T'"
                                    strSQL &= ControlChars.NewLine
                                Else
                                    If rbBS.Checked Then
                                        strSQL &= " AND N.TYPE = 'B'"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                End If
                                If chkIA.Checked Then
                                    strSQL &= " AND N.INPUTALLOWED = 'Y'"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND A.INPUTALLOWED = 'Y'"
                                    strSQL &= ControlChars.NewLine
                                End If
                                If rbAccNom.Checked Then
                                    strSQL &= " ORDER BY A.ACCOUNT, N.NOMINAL"
                                Else
                                    strSQL &= " ORDER BY N.NOMINAL, A.ACCOUNT"
                                End If
                            Else
                                ' AH OK THERE'S NO ACCOUNT ENTRY HERE, SO IT LOOKS BACK TO THE MASTER DEFAULT ACCOUNT Dummy Account',
                                ' Which will exist for all ledgered nominal accounts and is the default budget account.
                                If rbNomOnly.Checked Then
                                    ' If budgeting at nominal level need DUMY account and ledger for nominal.
                                    strSQL = "SELECT N.NOMINAL,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " N.TITLE,"
                                    strSQL &= ControlChars.NewLine
                                    ' Ledgered nominals get the DUMY account and its caption, so
                                    ' that posting can address the nominal's default account. The
                                    ' balance is read from the DUMY row of M_APBAL.
                                    strSQL &= " ISNULL(N.LEDGER,''),"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " CASE ISNULL(N.LEDGER,'') WHEN '' THEN '' ELSE 'DUMY' END,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " CASE ISNULL(N.LEDGER,'') WHEN '' THEN '' ELSE 'Dummy Account' END,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " N.L3LEDGER,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " (SELECT ISNULL((SELECT BALANCE"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " FROM SQSDBA.M_APBAL"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " WHERE NOMINAL = N.NOMINAL"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND COMPANYCODE = N.COMPANYCODE"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ACCOUNT = 'DUMY'"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(YEARCODE,@YearCode) = @YearCode"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(PERIOD,@Period) = @Period"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(TRANTYPE,@TranType) = @TranType),0))"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " FROM SQSDBA.M_NOMINAL N"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " WHERE N.COMPANYCODE = @CompanyCode"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND N.LEDGER IS NOT NULL"
                                    strSQL &= ControlChars.NewLine
                                    If strNom <> "" Then
                                        strSQL &= " AND N.NOMINAL " & arrFilter(0) & " @NomStart + '%'"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    If strNomEnd <> "" Then
                                        strSQL &= " AND N.NOMINAL " & arrFilter(0) & " '%' + @NomEnd"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    If rbTrad.Checked Then
                                        strSQL &= " AND N.TYPE = 'T'"
                                        strSQL &= ControlChars.NewLine
                                    Else
                                        If rbBS.Checked Then
                                            strSQL &= " AND N.TYPE = 'B'"
                                            strSQL &= ControlChars.NewLine
                                        End If
                                    End If
                                    If chkIA.Checked Then
                                        strSQL &= " AND N.INPUTALLOWED = 'Y'"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    strSQL &= " ORDER BY N.NOMINAL"
                                Else
                                    ' The remaining nominal-only types read nominal-level balances
                                    ' from M_NPBAL. The Nominals-without-accounts type also limits
                                    ' the list to nominals that have no ledger.
                                    strSQL = "SELECT N.NOMINAL,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " N.TITLE,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " N.LEDGER,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " NULL,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " NULL,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " N.L3LEDGER,"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " (SELECT ISNULL((SELECT BALANCE"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " FROM SQSDBA.M_NPBAL"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " WHERE NOMINAL = N.NOMINAL"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND COMPANYCODE = N.COMPANYCODE"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(YEARCODE,@YearCode) = @YearCode"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(PERIOD,@Period) = @Period"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " AND ISNULL(TRANTYPE,@TranType) = @TranType),0))"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " FROM SQSDBA.M_NOMINAL N"
                                    strSQL &= ControlChars.NewLine
                                    strSQL &= " WHERE N.COMPANYCODE = @CompanyCode"
                                    strSQL &= ControlChars.NewLine
                                    If rbNomsNoAcc.Checked Then
                                        ' This is for posting budget on Nominals w/o accounts only:
                                        strSQL &= " AND N.LEDGER IS NULL"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    If strNom <> "" Then
                                        strSQL &= " AND N.NOMINAL " & arrFilter(0) & " @NomStart + '%'"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    If strNomEnd <> "" Then
                                        strSQL &= " AND N.NOMINAL " & arrFilter(0) & " '%' + @NomEnd"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    If rbTrad.Checked Then
                                        strSQL &= " AND N.TYPE = 'T'"
                                        strSQL &= ControlChars.NewLine
                                    Else
                                        If rbBS.Checked Then
                                            strSQL &= " AND N.TYPE = 'B'"
                                            strSQL &= ControlChars.NewLine
                                        End If
                                    End If
                                    If chkIA.Checked Then
                                        strSQL &= " AND N.INPUTALLOWED = 'Y'"
                                        strSQL &= ControlChars.NewLine
                                    End If
                                    strSQL &= " ORDER BY N.NOMINAL"
                                End If
                            End If
                        Else
                            ' theres more than one posting option for budgets... lets ignore them rather than trying to figure out how to deal with them?
                        End If
                    End If

                    ' "Skip nominals with zero values" leaves out a nominal (an account, on the account
                    ' sheets) with no non-zero figure in the year and budget type.
                    If chkExcZeros.Checked And mdl.DreamVersion >= 301 Then
                        ' The EXISTS test is inserted just before the last ORDER BY. It has no
                        ' period condition, so the row set is the same for every period, which
                        ' keeps the rows aligned with the key columns written only for the first
                        ' period. Account types test M_APBAL by ledger and account, nominal-only
                        ' tests the DUMY row, and the rest test M_NPBAL.
                        strSQL = strSQL.Insert(strSQL.LastIndexOf(" ORDER BY"), " AND EXISTS (SELECT 1 FROM SQSDBA." & If(mblnUsingAccounts Or rbNomOnly.Checked, "M_APBAL", "M_NPBAL") &
                            " Z WHERE Z.NOMINAL = N.NOMINAL AND Z.COMPANYCODE = N.COMPANYCODE" & If(mblnUsingAccounts, " AND Z.LEDGER = A.LEDGER AND Z.ACCOUNT = A.ACCOUNT", If(rbNomOnly.Checked, " AND Z.ACCOUNT = 'DUMY'", "")) &
                            " AND ISNULL(Z.YEARCODE,@YearCode) = @YearCode AND ISNULL(Z.TRANTYPE,@TranType) = @TranType AND Z.BALANCE <> 0)" & ControlChars.NewLine)
                    End If

                    'Get budgets for each period
                    Dim cmdJalrano2 As SqlCommand = _
                    New SqlCommand(strSQL, cnJalrano)
                    ' Every parameter is supplied on every query, even when the SQL text does not
                    ' use it.
                    cmdJalrano2.Parameters.AddWithValue("@CompanyCode", If(mdl.CompanyCode, ""))
                    cmdJalrano2.Parameters.AddWithValue("@YearCode", If(strYearCode, ""))
                    cmdJalrano2.Parameters.AddWithValue("@Period", drJalrano(1))
                    cmdJalrano2.Parameters.AddWithValue("@TranType", If(mstrBudgetTranType, ""))
                    cmdJalrano2.Parameters.AddWithValue("@NomStart", strNom)
                    cmdJalrano2.Parameters.AddWithValue("@NomEnd", strNomEnd)
                    cmdJalrano2.Parameters.AddWithValue("@Ledger", strLedger)
                    cmdJalrano2.Parameters.AddWithValue("@AccStart", strAccStart)
                    cmdJalrano2.Parameters.AddWithValue("@Account", strAccount)
                    Dim adpJalrano2 As SqlDataAdapter = New SqlDataAdapter
                    Dim dsJalrano2 As DataSet = New DataSet("dsData")
                    Dim drJalrano2 As DataRow

                    adpJalrano2.SelectCommand = cmdJalrano2
                    adpJalrano2.Fill(dsJalrano2, "Data")
                    intSQLRecCount = dsJalrano2.Tables(0).Rows.Count
                    ' Set SpreadSheet (columns budget value)
                    If intSQLRecCount > 60000 Then
                        MessageBox.Show("There are too many results to display in Excel. Please restrict your selections.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        adpJalrano2 = Nothing
                        dsJalrano2 = Nothing
                        adpJalrano = Nothing
                        dsJalrano = Nothing
                        Me.Hide()

                        blnError = True

                        ' format the report. 
                        .FormatReport(False, "A1", False, False, "", "", "", 0, 0, 0, 0, False, False, False, False, False, 0, False, False, False, 0.0F, "")
                        cnJalrano.Close()
                        Exit Sub

                    End If

                    ' A period with no rows leaves its column blank, and lngRow keeps the value
                    ' from the last period that had rows.
                    If intSQLRecCount > 0 Then
                        lngRow = mintDataRow
                        ' The optional numbers row takes the first data row and pushes the data
                        ' down by one. Its number is the column's position among the periods, e.g.
                        ' column 9 gives 1 and column 10 gives 2. Its empty column 1 makes posting
                        ' skip it.
                        If chkRowWithNumbers.Checked Then
                            .WriteText(lngRow, shtCol, Convert.ToString(shtCol - (mshtDataCol - 1)), False, -1, False, "", False, False, "", False)
                            lngRow += 1
                        End If

                        For intRow = 0 To intSQLRecCount - 1
                            drJalrano2 = dsJalrano2.Tables(0).Rows(intRow)
                            ' Write info database columns
                            If shtCol = mshtDataCol Then ' only do this once for the first data column
                                .WriteText(lngRow, 1, "'" & drJalrano2(0), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 2, "'" & drJalrano2(2), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 3, "'" & drJalrano2(3), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 4, "'" & drJalrano2(5), False, -1, False, "", False, False, "", False)

                                .WriteText(lngRow, 5, "'" & drJalrano2(0), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 6, "'" & drJalrano2(1), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 7, "'" & drJalrano2(3), False, -1, False, "", False, False, "", False)
                                .WriteText(lngRow, 8, "'" & drJalrano2(4), False, -1, False, "", False, False, "", False)
                            End If
                            ' Write budgets to sheets
                            .WriteText(lngRow, shtCol, drJalrano2(6), False, -1, False, "", False, False, "", False)
                            lngRow += 1
                        Next
                    End If
                    shtCol += 1

                Next intNomType
                If .SetUpColumns(False, False, False) Then
                    .FormatReport(False, "E4", False, True, "", "", "", 0, 0, 2, 5, False, False, False, False, False, 0, False, False, False, 0.0F, "")
                End If
                'Format date row
                .FormatRangeStartColumn = mshtDataCol
                ' intTopRow serves as the last period column; for example, 12 periods give columns
                ' 9 to 20.
                .FormatRangeEndColumn = intTopRow
                .FormatRangeStartRow = 3    ' Start of date row
                .FormatRangeEndRow = 3
                .FormatRange(.RangeToFormat, "dd/MM/yy")

                .FormatRangeStartRow = 7  ' Start of date row
                .FormatRangeEndRow = 7
                .FormatRange(.RangeToFormat, "dd/MM/yy")

                ' Data cells are unlocked so they stay editable once the sheet is protected; the
                ' info area is locked.
                If lngRow > 0 Then
                    ' Unlock budget value columns
                    .FormatRangeStartColumn = mshtDataCol
                    .FormatRangeEndColumn = intTopRow
                    .FormatRangeStartRow = mintDataRow
                    .FormatRangeEndRow = lngRow - 1
                    .LockCells(.RangeToFormat, False)
                End If

                ' Lock information cells
                .FormatRangeStartColumn = 1
                .FormatRangeEndColumn = mshtDataCol - 1
                .FormatRangeStartRow = 1
                .FormatRangeEndRow = mintDataRow - 1
                .LockCells(.RangeToFormat, True)


                ' The info rows and columns are hidden. G and H, which hold the account and
                ' account title, are hidden as well when the budget has no accounts.
                .HideRows(1, 3)
                .HideColumns("A", "D")
                If Not mblnUsingAccounts Then
                    .HideColumns("G", "H")
                End If


                .CleanUpReport("E8", False, "E8")
                .LockWorksheet()
                .ScreenUpdating = True
                .SetFileProps("Dream Budget Maintenance Sheet", _
                    "Dream User (" & mdl.UserTitle & ")", _
                    "Workbook created using " & mdl.AppAndVersion(4), _
                    "Formerly Dream User Group")

                .SaveReport(strFile, 0, True)
            End If

        End With
        ' Closed on the normal path; each early exit above closes the connection itself.
        cnJalrano.Close()

    End Sub
#End Region

    ''' <summary>
    ''' Opens the file in a new Excel session held by cxlo, replacing any earlier one, and records
    ''' the workbook and the sheet on top. Exceptions are reported; both callers ignore the result.
    ''' </summary>
    Private Function GetSpreadsheet(ByVal strFile As String) As Boolean
        GetSpreadsheet = False
        strOpenedWorkbook = ""
        strOpenedWorksheet = ""
        Try
            cxlo = New clsExcelApp
            With cxlo
                .HostAppAndVersion = mdl.AppAndVersion(2)
                If Not .StartSession(False, False) Then
                    Return False
                End If
                If .OpenWorkbook(strFile, False, False, False) Then
                    .Visible = True
                    strOpenedWorkbook = .WorkBookName
                    strOpenedWorksheet = .WorksheetName      ' The worksheet that was on top when the workbook was opened
                    GetSpreadsheet = True
                End If
            End With
        Catch e As Exception
            ' After any exception the form forgets the session and names, so Select and Post do
            ' nothing until a file opens successfully.
            cxlo = Nothing
            strOpenedWorkbook = ""
            strOpenedWorksheet = ""
            MessageBox.Show(e.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Resets the contra and account controls and clears the account filters. It then re-enables
    ''' them for the nominal-and-account types, reloading the saved ledger and account filters and
    ''' contra type. For the nominal-only types the balance-sheet nominal option is checked while
    ''' its controls stay disabled.
    ''' </summary>
    Private Sub EnableControls()

        cboBSNoms.SelectedValue = "XXXX"
        rbDUMY.Enabled = False
        rbBSNom.Enabled = False
        cboBSNoms.Enabled = False
        gbContra.Enabled = False
        chkExcDUMY.Checked = False
        chkExcDUMY.Enabled = False
        txtAccount.Text = ""
        txtAccStart.Text = ""
        txtLedger.Text = ""
        txtAccount.Enabled = False
        txtAccStart.Enabled = False
        txtLedger.Enabled = False

        'WHICH BUDGET NOMINAL OPTION IS SELECTED?
        If rbAllNoms.Checked = True Or rbNomOnly.Checked = True Or rbNomsNoAcc.Checked = True Then
            ' mblnUsingAccounts is set only here, so TakeActionNow relies on a budget-type radio
            ' having been checked since load.
            mblnUsingAccounts = False
        Else
            'BUDGET ON NOMINALS & ACCOUNTS
            mblnUsingAccounts = True
        End If

        If mblnUsingAccounts Then
            txtAccount.Enabled = True
            txtAccStart.Enabled = True
            txtLedger.Enabled = True
            txtLedger.Text = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Led Filter", "", False)
            txtAccStart.Text = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Acc Start Filter", "", False)
            txtAccount.Text = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Acc Filter", "", False)
        End If

        Dim strSetting As String
        Dim intContraType As Integer

        ' Contra nominal comes from the budget settings if known, otherwise from the last selection.
        If mstrBudgetTranType = "" Then
            strSetting = ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Contra Nom", "XXXX", False)
            ssControls.SetComboValueFromColumn(cboBSNoms, 1, strSetting, False)
        Else
            ssControls.SetComboValueFromColumn(cboBSNoms, 1, mstrBudgetNom, False)
        End If

        'WHERE AM I Inserting the budget contra?
        If rbAccNom.Checked = True Or rbNomAcc.Checked = True Then
            rbDUMY.Enabled = True
            rbBSNom.Enabled = True
            cboBSNoms.Enabled = True
            gbContra.Enabled = True
            'Code changed to make sure to get the Contra type when
            'changing from a budget option with no contra to a budget 
            'option with contra. So we can restore previous settings
            'after changing options.
            intContraType = Convert.ToInt32(ssRegistryServices.ssReadKeyInHKCU(mstrMyRegistryKey, "Budget Contra Type", "1", False))

            If intContraType = 1 Then
                rbDUMY.Checked = True
            End If
            If intContraType = 2 Then
                rbBSNom.Checked = True
            End If

            ' Exclude DUMY is offered, and ticked by default, only for account budgets.
            chkExcDUMY.Enabled = True
            chkExcDUMY.Checked = True
        Else
            rbBSNom.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the three budget variables and, unless asked only to clear or working with actual
    ''' data, reloads them through GetBudgetVariables for the selected budget code. It returns True
    ''' only when that lookup succeeds; an index of 0 or less returns False without a message.
    ''' </summary>
    Private Function SetBudgetDetails(ByVal blnClear As Boolean) As Boolean

        Dim strCoName As String
        Dim blnSuccess As Boolean = False

        ' The company name in the error message comes from the assembly's company attribute.
        strCoName = My.Application.Info.CompanyName

        mstrBudgetTranType = ""
        mstrBudgetDocType = ""
        mstrBudgetNom = ""
        If blnClear = False Then
            If mblnActualData = False Then
                If cboBudget.SelectedIndex > 0 Then
                    If GetBudgetVariables(False, "", CStr(cboBudget.SelectedValue)) _
                        Then
                        blnSuccess = True
                    Else
                        MessageBox.Show("Can't set posting variables. Please contact " & strCoName & ".", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

        SetBudgetDetails = blnSuccess

    End Function

    ''' <summary>
    ''' Finds the document type and contra nominal for a tran type and stores them, with the tran
    ''' type, in the form's budget fields. From 303 they come from the BUDGET_NOM process template's
    ''' XML, using the first row when no tran type is given; before that they come from the
    ''' M_TRANTYPE row. Returns True only when tran type, document type and nominal are all
    ''' non-empty.
    ''' </summary>
    Public Function GetBudgetVariables(ByVal blnFromsheet As Boolean, _
        Optional ByVal strTTfromSheet As String = "", _
        Optional ByVal strTT As String = "") As Boolean

        Dim blnSuccess As Boolean = False
        Dim strSQL As String
        Dim cnJalrano As New SqlConnection
        Dim strXml As String = ""
        Dim lens(3) As Integer

        mstrBudgetTranType = ""
        mstrBudgetDocType = ""
        mstrBudgetNom = ""

        If blnFromsheet Then
            mstrBudgetTranType = strTTfromSheet
        Else
            'BUDGET CODE IS THE TRANTYPE
            mstrBudgetTranType = strTT
        End If

        cnJalrano.ConnectionString = mdl.ConnectString
        cnJalrano.Open()
        If mdl.DreamVersion >= 303 Then
            ' In dream 37 trantypes now in a table...
            strSQL = "SELECT CONFIGXML" & ControlChars.NewLine
            strSQL &= " FROM SQSDBA.M_PROCESSTEMPLATE" & ControlChars.NewLine
            strSQL &= " WHERE PROCESS = 'BUDGET_NOM'" & ControlChars.NewLine
            If mstrBudgetTranType <> "" Then
                ' Within an XML structure:
                strSQL &= " AND TRANTYPE = @TranType"
            End If

            Dim cmdJalrano9 As SqlCommand = New SqlCommand(strSQL, cnJalrano)
            cmdJalrano9.Parameters.AddWithValue("@TranType", If(mstrBudgetTranType, ""))
            Dim adpLookup As SqlDataAdapter = New SqlDataAdapter
            Dim dsLookup As DataSet = New DataSet("dsLookup")
            Dim drJalrano As DataRow

            adpLookup.SelectCommand = cmdJalrano9
            adpLookup.Fill(dsLookup, "Lookup")
            ' With no matching row, False is returned and only the tran type field is left set.
            If dsLookup.Tables(0).Rows.Count = 0 Then
                cnJalrano.Close()
                Return blnSuccess
            End If

            drJalrano = dsLookup.Tables(0).Rows(0)
            strXml = drJalrano(0).ToString

            ' The text between the tags is cut by position. InStr is 1-based, and 9 is the length
            ' of both "<DOCTYPE>" and "<NOMINAL>". For "<DOCTYPE>BUD</DOCTYPE>" the start is
            ' 1+9=10 and the end 13, so Mid takes 3 characters, "BUD".
            lens(0) = InStr(1, strXml, "<DOCTYPE>") + 9
            lens(1) = InStr(1, strXml, "</DOCTYPE>")
            lens(2) = InStr(1, strXml, "<NOMINAL>") + 9
            lens(3) = InStr(1, strXml, "</NOMINAL>")

            mstrBudgetDocType = Mid(strXml, lens(0), lens(1) - lens(0))
            mstrBudgetNom = Mid(strXml, lens(2), lens(3) - lens(2))

            adpLookup = Nothing
            dsLookup = Nothing
        Else
            'BUDGET CODE IS THE TRANTYPE
            strSQL = "SELECT DOCTYPE," & ControlChars.NewLine
            strSQL &= " NOMINAL" & ControlChars.NewLine
            strSQL &= " FROM SQSDBA.M_TRANTYPE" & ControlChars.NewLine
            strSQL &= " WHERE TRANTYPE = @TranType"

            Dim cmdJalrano9 As SqlCommand = New SqlCommand(strSQL, cnJalrano)
            cmdJalrano9.Parameters.AddWithValue("@TranType", If(mstrBudgetTranType, ""))
            Dim adpLookup As SqlDataAdapter = New SqlDataAdapter
            Dim dsLookup As DataSet = New DataSet("dsLookup")
            Dim drJalrano As DataRow

            adpLookup.SelectCommand = cmdJalrano9
            adpLookup.Fill(dsLookup, "Lookup")
            If dsLookup.Tables(0).Rows.Count = 0 Then
                cnJalrano.Close()
                Return blnSuccess
            End If

            drJalrano = dsLookup.Tables(0).Rows(0)
            mstrBudgetDocType = drJalrano(0).ToString
            mstrBudgetNom = drJalrano(1).ToString

            adpLookup = Nothing
            dsLookup = Nothing
        End If

        cnJalrano.Close()
        If mstrBudgetDocType = "" Or mstrBudgetNom = "" Then
            Return blnSuccess
        End If

        If mstrBudgetTranType = "" Then
            Return blnSuccess
        End If

        blnSuccess = True
        Return blnSuccess

    End Function

    ''' <summary>
    ''' Posts each selected cell as its own document. It reloads the budget settings, reads the
    ''' contra nominal and nominal-only flag from the info cells, and connects the external posting
    ''' object from the program folder. For each cell it deletes existing documents for the same
    ''' year, period, nominal (plus ledger and account) and tran type, then builds, validates and
    ''' posts a two-line document. The first failure stops the run; documents already posted stay
    ''' posted.
    ''' </summary>
    Private Sub PostSelectedCellsToDream()

        Dim strSQL As String
        Dim cnJalrano As SqlConnection
        Dim cmdJalrano As SqlCommand
        Dim adpJalrano As SqlDataAdapter
        Dim dsJalrano As DataSet
        Dim drJalrano As DataRow
        Dim inX As Int16
        Dim strDocType As String
        Dim lngDocNum As Integer
        Dim front As clsDreamExternalConnection = New clsDreamExternalConnection
        Dim strLatestInstruction As String
        Dim dblAmount As Double
        Dim strPeriod, strYear As String
        Dim dtPosting As Date
        Dim strNomCode, strLedgerCode, strAccCode As String
        Dim blnLeaveLedgers, blnLeaveAccounts As Boolean
        Dim strContraNom, strContraLedg, strContraAcc As String
        Dim blnLeave As Boolean
        Dim strError, strResult As String
        Dim dblExchangeRate As Double = 0
        Dim blnContraNom As Boolean

        ' The budget variables are reloaded from the create-tab budget combo, so a budget must be
        ' selected there before posting.
        If Not SetBudgetDetails(False) Then
            MessageBox.Show("Sorry, could not ascertain budget posting settings!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Remember selection in worksheet
        cxlo.RememberSelection()

        With cxlo
            .UnLockWorksheet()
            .UnHideRows(1, 3)
            .UnHideColumns("A", "D")

            ' The version read by the last Post click decides which cells hold the contra details,
            ' and these must match what TakeActionNow wrote. A contra such as "N100: Sales" is cut
            ' to "N100".
            If mintSheetVersion >= 102 Then
                strContraNom = .GetText(1, 2)
                If InStr(strContraNom, ":") > 0 Then
                    strContraNom = FenbeNix.Net.ssStrings.ssLeftOfChar(strContraNom, ":")
                End If
                blnContraNom = (.GetText(2, 2) = "BudgetOnNomsOnly")
            Else
                strContraNom = .GetText(1, 3)
                If InStr(strContraNom, ":") > 0 Then
                    strContraNom = FenbeNix.Net.ssStrings.ssLeftOfChar(strContraNom, ":")
                End If
                blnContraNom = (.GetText(1, 4) = "BudgetOnNomsOnly")
            End If
            .HideRows(1, 3)
            .HideColumns("A", "D")
            .ResetSelection()
            .LockWorksheet()
        End With

        Dim strCurrentFolder As String
        Dim strDreamFolder As String

        ' The current folder is switched to the program folder for the external connection, and
        ' every exit after this point restores it.
        strCurrentFolder = FenbeNix.Net.ssFileServices.ssGetCurrentFolder
        If ssTesting.AllowTestMode() Then
            strDreamFolder = FenbeNix.Common.clsDreamExtDLLPosting.GetDreamPath(False)
        Else
            strDreamFolder = FenbeNix.Common.clsDreamExtDLLPosting.GetDreamPath(False)
        End If
        If Not FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strDreamFolder) Then
            MessageBox.Show("Sorry, could not find Dream program folder!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        With front
            .DreamCompany = mdl.CompanyCode
            .DreamUserName = mdl.UserName
            .DreamPassword = mdl.Password
            .DreamDatabaseName = mdl.Database
            .DreamServerName = mdl.Server
            .DreamVersion = mdl.DreamVersion
            ' A ConnectExternal result of 0 is a failure; the password is retried once in upper
            ' case before giving up.
            If .ConnectExternal() = 0 Then
                .DreamPassword = UCase(mdl.Password)
                If .ConnectExternal() = 0 Then
                    MessageBox.Show("Sorry, could not connect to Dream!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .DisconnectExternal()
                    front = Nothing
                    FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)
                    Exit Sub
                End If
            End If
            .StartInput()
            .SetOptions(True, "", Nothing)
        End With

        With cxlo

            ' Start posting to Dream now

            pbPosting.Minimum = 0
            ' One progress step per selected cell, skipped cells included.
            pbPosting.Maximum = .SelectedCellCount

            ' Handle the heading row when adjusting columns:
            ' Remember selection in worksheet
            .RememberSelection()
            .UnLockWorksheet()
            ' Resets column widths but this seems to be necessary in some circumstances:
            .AutofitColumns()               ' whole worksheet now selected
            .HideColumns("A", "D")      ' Restore
            ' BUT write autofit some of the columns
            .AutofitColumnToCell(5, mshtDataCol)
            .LockWorksheet()
            .ResetSelection()

            ' Reset widths of contents:
            .RememberSelection()
            Try
            ' The loop walks the cells chosen in Excel, read after ResetSelection has restored the
            ' user's range.
            For Each objCell As Object In cxlo.SelectedCells

                'Update the progress bar before each call to the external
                pbPosting.Increment(1)

                'Set the active cell.
                cxlo.SelectedCell = objCell
                'Retrieve information from that cell.
                ' Need to deal with those funny cells which show #N/A instead of a data item after a VLOOKUP 
                strResult = cxlo.SelectedCell.Text
                ' Blank, "#N/A" and any other non-numeric text post as 0. The cell's displayed
                ' text is what posts, so a value of 1234.567 shown with 2 places posts as 1234.57.
                If strResult = "" Then strResult = "0"
                If strResult = "#N/A" Then strResult = "0"
                If Not IsNumeric(strResult) Then strResult = 0
                dblAmount = Convert.ToDouble(strResult)
                ' The values read through the class's default member with 1, 2 and 3 line up with
                ' hidden rows 1 to 3, where TakeActionNow stores year, period and period end.
                ' ActiveCellRowHeading(1) to (4) line up with the hidden nominal, ledger, account
                ' and L3LEDGER columns.
                strYear = cxlo(1)
                strPeriod = cxlo(2)
                dtPosting = Convert.ToDateTime(cxlo(3))
                strNomCode = cxlo.ActiveCellRowHeading(1)
                ' A cell with no nominal, such as the row with column numbers, is not posted.
                If strNomCode = "" Then Continue For
                strLedgerCode = cxlo.ActiveCellRowHeading(2)
                strAccCode = cxlo.ActiveCellRowHeading(3)
                strContraLedg = cxlo.ActiveCellRowHeading(4)
                ' No ledger means a nominal-only line: ledger and account become the text "NULL"
                ' and the delete query ignores them. With a ledger present, a blank account falls
                ' back to DUMY.
                If strLedgerCode = "" Then
                    blnLeaveLedgers = False
                    strLedgerCode = "NULL"
                    strAccCode = "NULL"
                Else
                    blnLeaveLedgers = True
                    If strAccCode = "" Then strAccCode = "DUMY"
                End If
                If strContraLedg = "" Then
                    blnLeaveAccounts = False
                    strContraLedg = "NULL"
                    strContraAcc = "NULL"
                Else
                    blnLeaveAccounts = True
                    strContraAcc = "DUMY"
                End If

                ' If entry exists for nominal, ledger and account, delete existing entry
                cnJalrano = New SqlConnection
                cnJalrano.ConnectionString = mdl.ConnectString
                cnJalrano.Open()
                strSQL = "SELECT DOCTYPE," & ControlChars.NewLine
                strSQL &= " DOCNUM" & ControlChars.NewLine
                strSQL &= " FROM SQSDBA.D_DETAILS" & ControlChars.NewLine
                strSQL &= " WHERE COMPANYCODE = @CompanyCode" & ControlChars.NewLine
                strSQL &= " AND YEARCODE = @YearCode" & ControlChars.NewLine
                strSQL &= " AND PERIOD = @Period" & ControlChars.NewLine
                strSQL &= " AND NOMINAL = @Nominal" & ControlChars.NewLine
                ' Ledger and account narrow the match only when the row has a ledger. Otherwise
                ' every document for the nominal, period and tran type matches, so posting a
                ' nominal-only row removes all earlier documents of that tran type on the nominal
                ' for the period.
                If blnLeaveLedgers Then
                    strSQL &= " AND LEDGER = @Ledger" & ControlChars.NewLine
                    strSQL &= " AND ACCOUNT = @Account" & ControlChars.NewLine
                End If
                strSQL &= " AND TRANTYPE = @TranType"
                cmdJalrano = New SqlCommand(strSQL, cnJalrano)
                cmdJalrano.Parameters.AddWithValue("@CompanyCode", If(mdl.CompanyCode, ""))
                cmdJalrano.Parameters.AddWithValue("@YearCode", If(strYear, ""))
                cmdJalrano.Parameters.AddWithValue("@Period", If(strPeriod, ""))
                cmdJalrano.Parameters.AddWithValue("@Nominal", If(strNomCode, ""))
                cmdJalrano.Parameters.AddWithValue("@Ledger", If(strLedgerCode, ""))
                cmdJalrano.Parameters.AddWithValue("@Account", If(strAccCode, ""))
                cmdJalrano.Parameters.AddWithValue("@TranType", If(mstrBudgetTranType, ""))
                adpJalrano = New SqlDataAdapter
                dsJalrano = New DataSet("dsLookup")
                adpJalrano.SelectCommand = cmdJalrano
                adpJalrano.Fill(dsJalrano, "Lookup")
                ' Each matching document is deleted through the external connection before the new
                ' one is started.
                For inX = 0 To dsJalrano.Tables(0).Rows.Count - 1
                    drJalrano = dsJalrano.Tables(0).Rows(inX)
                    strDocType = drJalrano("DOCTYPE")
                    lngDocNum = drJalrano("DOCNUM")
                    front.DeleteDocument(strDocType, lngDocNum)
                Next
                adpJalrano = Nothing
                dsJalrano = Nothing
                cnJalrano.Close()

                ' Each cell becomes one document, dated with its column's period end and tagged
                ' with its year and period.
                If Not front.StartDocument(mstrBudgetDocType, mstrBudgetTranType, dtPosting, 0, strYear, strPeriod) Then
                    MessageBox.Show("Sorry, could not start posting!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    front.StopInput()
                    front.DisconnectExternal()
                    front = Nothing
                    FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)
                    Exit Sub
                End If

                ' we no longer add account now so it isn't needed here. 
                If blnLeaveLedgers Then
                    If blnLeaveAccounts Then
                        front.AddLine(1, "Budget Posting", dblAmount, 2, dblExchangeRate, strNomCode, strAccCode, strContraAcc, 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)
                    Else
                        front.AddLine(1, "Budget Posting", dblAmount, 2, dblExchangeRate, strNomCode, strAccCode, "", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)
                    End If
                Else
                    front.AddLine(1, "Budget Posting", dblAmount, 2, dblExchangeRate, strNomCode, "", "", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)

                End If

                ' A contra nominal stored in the sheet replaces the budget's default for this cell
                ' and every later one.
                If strContraNom <> "" Then
                    mstrBudgetNom = strContraNom
                End If
                If blnLeaveLedgers Then
                    If blnContraNom Then
                        front.AddLine(2, "Budget Contra Posting", -dblAmount, 2, dblExchangeRate, mstrBudgetNom, "", "", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)
                    Else
                        If strContraNom <> "" Then
                            front.AddLine(2, "Budget Contra Posting", -dblAmount, 2, dblExchangeRate, mstrBudgetNom, "", "", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)
                        Else
                            front.AddLine(2, "Budget Contra Posting", -dblAmount, 2, dblExchangeRate, mstrBudgetNom, "DUMY", "DUMY", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)
                        End If
                    End If
                Else
                    front.AddLine(2, "Budget Contra Posting", -dblAmount, 2, dblExchangeRate, mstrBudgetNom, "DUMY", "", 0, mdl.LogonProgram & " import", "", "", Nothing, mstrBudgetTranType)

                End If

                ' An empty string from Validate means the document passed; any other text is shown
                ' and stops the run.
                strError = front.Validate()
                If strError <> "" Then
                    MessageBox.Show("Posting failed with validation error:" & ControlChars.NewLine _
                        & strError & ".", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    front.StopInput()
                    front.DisconnectExternal()
                    front = Nothing
                    FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)
                    Exit Sub
                End If

                ' An empty result from Post is treated as a failed posting and stops the run.
                strLatestInstruction = front.Post()
                If strLatestInstruction = "" Then
                    MessageBox.Show("Sorry a document failed to post.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    front.StopInput()
                    front.DisconnectExternal()
                    front = Nothing
                    FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)
                    Exit Sub
                End If

            Next objCell
            Catch ex As Exception
                If cnJalrano IsNot Nothing Then cnJalrano.Close()
                MessageBox.Show("Posting failed:" & ControlChars.NewLine & ex.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                front.StopInput()
                front.DisconnectExternal()
                front = Nothing
                FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)
                Exit Sub
            End Try
            ' After every cell has posted, the selection is restored and the workbook saved; then
            ' the connection is closed and the working folder restored.
            .ResetSelection()
            .SaveFile()
        End With
        front.StopInput()
        front.DisconnectExternal()
        front = Nothing

        FenbeNix.Net.ssFileServices.ssSetCurrentFolder(strCurrentFolder)

        MessageBox.Show("Posting Complete", mdl.AppAndVersion(2), _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
        pbPosting.Value = 0

    End Sub

    ''' <summary>
    ''' Wraps the column settings in a clsExcelColumn and registers it with cxln, the creation
    ''' session, so it works only after TakeActionNow has created that session.
    ''' </summary>
    Private Sub AddColumn(ByVal shtIndex As Int16, _
        ByVal strHeadText As String, _
        ByVal strHorAlign As String, _
        ByVal strNumFormat As String, _
        ByVal blnAutoWide As Boolean, _
        Optional ByVal shtWide As Int16 = 0)

        Dim clmNew As clsExcelColumn

        clmNew = New clsExcelColumn
        clmNew.Index = shtIndex
        clmNew.HeadingText = strHeadText
        clmNew.HorizontalAlignment = strHorAlign
        clmNew.NumberFormat = strNumFormat
        clmNew.AutoWidth = blnAutoWide
        clmNew.Width = shtWide
        cxln.AddColumn(clmNew, True, False)

    End Sub

#Region "Class properties (changes here must be mirrored elsewhere)"
    ''' <summary>
    ''' Must be set before the form loads; Load and every query read it.
    ''' </summary>
    Public Property [DatabaseLogon]() As clsDatabaseLogon
        Get
            Return mdl
        End Get
        Set(ByVal Value As clsDatabaseLogon)
            mdl = Value
        End Set
    End Property
    ''' <summary>
    ''' Read in Load to decide whether the posting tab is set up or disabled.
    ''' </summary>
    Public Property [UserCanPost]() As Boolean
        Get
            Return mblnUserCanPost
        End Get
        Set(ByVal Value As Boolean)
            mblnUserCanPost = Value
        End Set
    End Property
    ''' <summary>
    ''' File opened straight into the posting tab at load, when posting is allowed and the create
    ''' tab is not preferred.
    ''' </summary>
    Public Property [FileToOpen]() As String
        Get
            Return mstrFileToOpen
        End Get
        Set(ByVal Value As String)
            mstrFileToOpen = Value
        End Set
    End Property
    Public Property [StartOnCreateTab]() As Boolean
        Get
            Return mblnStartOnCreateTab
        End Get
        Set(ByVal Value As Boolean)
            mblnStartOnCreateTab = Value
        End Set
    End Property
    ''' <summary>
    ''' Folder used to open and save workbooks; an empty value is replaced by My Documents at load.
    ''' </summary>
    Public Property [DataLocation]() As String
        Get
            Return mstrDataLocation
        End Get
        Set(ByVal Value As String)
            mstrDataLocation = Value
        End Set
    End Property
    ''' <summary>
    ''' The base of the HKCU key under which the form keeps its settings.
    ''' </summary>
    Public WriteOnly Property [MyRegistryKey]() As String
        Set(ByVal Value As String)
            ' Load appends the form's own subkey to this value, so it must be set before the form
            ' is shown.
            mstrMyRegistryKey = Value
        End Set
    End Property
    ''' <summary>
    ''' Title of the window brought back to the front after FileToOpen has been opened.
    ''' </summary>
    Public Property [ParentWindowCaption]() As String
        Get
            Return mstrParentWindowCaption
        End Get
        Set(ByVal Value As String)
            mstrParentWindowCaption = Value
        End Set
    End Property
#End Region

End Class
