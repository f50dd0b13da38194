' Shows a report template in a viewer form, fills it with data chosen by a print mode string, and
' decides which export, print and action buttons the user gets. A caller sets the properties (or a
' UDOOptions object, which wins for the fields it carries) and the DatabaseLogon before the form
' loads, because Load reads them once. Load picks one clsProViewerControl method per mode and
' closes the form if that fails. The action handler renders the same document to a PDF in the
' user's temp folder. Window bounds are read from settings in Load and written back on closing,
' but only after Load has restored them.
Imports FenbeNix.Net
Imports FenbeNix.Common

Public Class frmReportViewer

#Region "Form Sub / Function: Load"

    Private Sub frmReportViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bOK As Boolean
        Dim clsPVC As clsProViewerControl

        ' ensure a registry key exists to save the settings
        ssRegistryServices.ssCreateKeyInHKCU(mstrMyRegistryKey)

        ' copy the options from the passed object to the local variables
        If mcUDOOptions IsNot Nothing Then
            ' When an options object was passed, these six values replace any set through the
            ' properties. The statement, remittance and electronic document values are only ever
            ' set through their own properties.
            mstrPrintMode = mcUDOOptions.PrintMode
            mstrTemplate = mcUDOOptions.Template
            mstrDocumentNo = mcUDOOptions.DocumentNo
            mintRevisionNo = mcUDOOptions.RevisionNo
            mstrDocumentType = mcUDOOptions.DocumentType
            mstrDocumentStatus = mcUDOOptions.DocumentStatus
        End If

        ' passed the report to load
        rvLocal.LocalReport.ReportPath = mstrTemplate

        ' Starts as failure so that an unknown mode or a failed data load falls through to the
        ' Close below.
        bOK = False
        ' create a new instance of the pro-viewer control code
        clsPVC = New clsProViewerControl(mdl)

        Select Case mstrPrintMode
            Case "SimpleUDO"
                ' A mode string matches only on exact, case-sensitive text, so "udo" falls to Case
                ' Else.
                bOK = clsPVC.AddSimpleUDODataSetToReportViewer(rvLocal, mstrDocumentNo, mstrDocumentType)

            Case "Statements"
                ' Statements need the statement date, as-at date, ledger and posting nominal,
                ' which no other mode reads.
                bOK = clsPVC.AddStatementDataSetToReportViewer(rvLocal,
                                                               mdtStatementDate,
                                                               mstrLedger, mstrAccount, mstrTranType,
                                                               mstrHomeCurrency, mstrCurrency,
                                                               mstrExcludeStatus,
                                                               mdtAsAtDate, mstrPostingNominal)

            Case "Quote"
                ' The whole options object is passed here, so it is Nothing when the caller only
                ' set the separate properties.
                bOK = clsPVC.AddQuotationUDODataSetsToReportViewer(rvLocal, mcUDOOptions)

            Case "UDO"
                bOK = clsPVC.AddUDODataSetsToReportViewer(rvLocal, mstrDocumentNo)

            Case "Remittances"
                ' The result of this call is not checked, and the mode is treated as loaded.
                clsPVC.AddRemittanceDataSetToReportViewer(rvLocal, mdtStatementDate, mstrPaylist, mstrAccount, mstrTranType, mstrHomeCurrency, mstrCurrency, mstrExcludeStatus)
                bOK = True

            Case Else
                ' bad printmode so exit
                Me.Close()

        End Select

        If Not bOK Then
            Me.Close()
        Else

            ' A document type of "SQ" hides export, print and the action button whatever the
            ' electronic or status flags say.
            If mstrDocumentType = "SQ" Then
                rvLocal.ShowExportButton = False
                rvLocal.ShowPrintButton = False
                Me.ActionButtonVisible = False
            Else
                ' Either flag alone removes downloading, e.g. ElectronicDocument "N" with status
                ' "ZZ" still gives False, and only "Y" exactly (not "y") counts as electronic.
                Dim bDownloadPermission As Boolean = True
                If mstrElectronicDocument = "Y" Then bDownloadPermission = False
                If mstrDocumentStatus = "ZZ" Then bDownloadPermission = False
                rvLocal.ShowExportButton = bDownloadPermission

                rvLocal.ShowPrintButton = bDownloadPermission

                ' On the listed computer names the action button is shown even when export and
                ' print are hidden.
                Select Case My.Computer.Name
                    Case "DEVPC01", "DEVPC02", "DEVLAPTOP01"
                        Me.ActionButtonVisible = True
                    Case Else
                        Me.ActionButtonVisible = bDownloadPermission
                End Select
            End If

            ' get the value for the option (Optional code to remember and load window size from the register)
            If ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Forms", "ReportViewer Max", System.Convert.ToString(False)) = "True" Then
                ' A missing setting defaults to "False", so a first run opens in the normal state
                ' with the bounds below.
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Stored text goes through Single before Integer, so "120.6" becomes 121, while
                ' CInt rounds "120.5" to the even 120. Missing Top and Left default to 0, and
                ' missing Height and Width default to the form's minimum size.
                Me.Top = CInt(CSng(ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Forms", "ReportViewer Top", "0")))
                Me.Left = CInt(CSng(ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Forms", "ReportViewer Left", "0")))
                Me.Height = CInt(CSng(ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Forms", "ReportViewer Height", System.Convert.ToString(Me.MinimumSize.Height))))
                Me.Width = CInt(CSng(ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Forms", "ReportViewer Width", System.Convert.ToString(Me.MinimumSize.Width))))
                Me.WindowState = FormWindowState.Normal
            End If
            ' This is reached only on the success path, so a form closed for a bad mode or failed
            ' load leaves the saved bounds as they were.
            mblnBoundsRestored = True
        End If

    End Sub

#End Region

#Region "Form Sub / Function: FormClosing"

    ' set once Load has restored the saved window bounds
    Private mblnBoundsRestored As Boolean

    Private Sub frmReportViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' the saved settings are kept when the form closes before Load has restored them
        If Not mblnBoundsRestored Then Exit Sub
        ' save the current size or if maximised save the setting (Optional code to remember and load window size from the register)
        ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Forms", "ReportViewer Max", System.Convert.ToString(Me.WindowState = FormWindowState.Maximized))

        ' Bounds are written only in the normal state, so closing while maximised keeps the last
        ' normal size for the next restore. A minimised form writes Max as False and keeps the old
        ' bounds.
        If Me.WindowState = FormWindowState.Normal Then
            ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Forms", "ReportViewer Top", System.Convert.ToString(Me.Top))
            ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Forms", "ReportViewer Left", System.Convert.ToString(Me.Left))
            ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Forms", "ReportViewer Height", System.Convert.ToString(Me.Height))
            ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Forms", "ReportViewer Width", System.Convert.ToString(Me.Width))
        End If

    End Sub

#End Region

#Region "Form Sub / Function: TakeActionNow"

    ''' <summary>
    ''' This runs when the base form's action is taken. It renders the current document to a PDF
    ''' named after the document number (a statement or remittance after its mode, date and
    ''' account) in the user's temp folder.
    ''' </summary>
    Private Sub frmReportViewer_TakeActionNow() Handles MyBase.TakeActionNow
        Dim strFolderName As String
        Dim strFileName As String
        Dim clsPVC As clsProViewerControl

        strFolderName = ssOpSysServices.ssFolderUserTemp()
        ' With no document number the name is built from mode, date and account, e.g. Statements,
        ' a yyyy-MM-dd date and account "AB/12" give "Statements yyyy-MM-dd AB-12.pdf". The slash
        ' is replaced because it would be read as a folder separator. The name is appended
        ' directly to the temp folder path.
        strFileName = strFolderName & If(mstrDocumentNo = "", mstrPrintMode & " " & Format(mdtStatementDate, "yyyy-MM-dd") & " " & Replace(mstrAccount, "/", "-"), mstrDocumentNo) & ".pdf"

        If ssFileServices.ssFileExists(strFileName) Then
            If Not ssFileServices.ssDeleteFile(strFileName) Then
                ' If an older file of that name cannot be deleted, the name from ssAddFreeSuffix
                ' is used instead of overwriting it.
                strFileName = ssFileServices.ssAddFreeSuffix(strFileName, True, False, False)
            End If
        End If

        clsPVC = New clsProViewerControl(mdl)
        ' Renders from the same viewer control and template that Load filled, so the action is
        ' meaningful only after a successful load.
        clsPVC.PrintDocument(mstrDocumentType, mstrTemplate, mstrDocumentNo, strFileName, True, rvLocal)
        clsPVC = Nothing

    End Sub

#End Region

#Region "PROPERTIES"

#Region "PROPERTIES: declaration of FenbeNix.Common.clsDatabaseLogon variable used within the class"

    ' used to store the active database information
    Private mdl As clsDatabaseLogon
    ''' <summary>
    ''' Load, the action handler and FormClosing all read this logon. The settings for the form
    ''' bounds are stored under its LogonProgram.
    ''' </summary>
    Public Property DatabaseLogon() As clsDatabaseLogon
        Get
            Return mdl
        End Get
        Set(ByVal value As clsDatabaseLogon)
            mdl = value
        End Set
    End Property

#End Region

#Region "PROPERTIES: variables used to store the registry information for the class"

    ' variables used to store the registry information for the class
    Private mstrMyRegistryKey As String
    ''' <summary>
    ''' Load creates this key under HKCU before anything else, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Public WriteOnly Property MyRegistryKey() As String
        Set(ByVal value As String)
            mstrMyRegistryKey = value
        End Set
    End Property

#End Region

#Region "PROPERTIES: variables used to store the report options"

    ' variables used to store the report options
    Private mcUDOOptions As clsUDOOptions
    ''' <summary>
    ''' Write-only; when set, Load copies its mode, template, document number, revision, type and
    ''' status over the matching properties.
    ''' </summary>
    Public WriteOnly Property UDOOptions() As clsUDOOptions
        Set(ByVal value As clsUDOOptions)
            mcUDOOptions = value
        End Set
    End Property

    Private mstrPrintMode As String
    ''' <summary>
    ''' Load recognises "SimpleUDO", "Statements", "Quote", "UDO" and "Remittances"; any other value
    ''' closes the form.
    ''' </summary>
    Public Property PrintMode() As String
        Get
            Return mstrPrintMode
        End Get
        Set(ByVal value As String)
            mstrPrintMode = value
        End Set
    End Property

    Private mstrTemplate As String
    ''' <summary>
    ''' Assigned as the viewer's report path in Load and passed again when printing to PDF.
    ''' </summary>
    Public Property Template() As String
        Get
            Return mstrTemplate
        End Get
        Set(ByVal value As String)
            mstrTemplate = value
        End Set
    End Property

    Private mstrDocumentNo As String
    ''' <summary>
    ''' Empty text makes the PDF name come from the print mode, statement date and account instead.
    ''' </summary>
    Public Property DocumentNo() As String
        Get
            Return mstrDocumentNo
        End Get
        Set(ByVal value As String)
            mstrDocumentNo = value
        End Set
    End Property

    Private mintRevisionNo As Integer
    Public Property RevisionNo() As Integer
        Get
            Return mintRevisionNo
        End Get
        Set(ByVal value As Integer)
            mintRevisionNo = value
        End Set
    End Property

    Private mdtStatementDate As Date
    ''' <summary>
    ''' Used by both statements and remittances, and formatted into the PDF name when there is no
    ''' document number.
    ''' </summary>
    Public Property StatementDate() As Date
        Get
            Return mdtStatementDate
        End Get
        Set(ByVal value As Date)
            mdtStatementDate = value
        End Set
    End Property
    Private mstrLedger As String
    Public Property Ledger() As String
        Get
            Return mstrLedger
        End Get
        Set(ByVal value As String)
            mstrLedger = value
        End Set
    End Property
    Private mstrAccount As String
    ''' <summary>
    ''' Passed to statements and remittances, and any "/" in it becomes "-" in the PDF name.
    ''' </summary>
    Public Property Account() As String
        Get
            Return mstrAccount
        End Get
        Set(ByVal value As String)
            mstrAccount = value
        End Set
    End Property
    Private mstrTranType As String
    Public Property TranType() As String
        Get
            Return mstrTranType
        End Get
        Set(ByVal value As String)
            mstrTranType = value
        End Set
    End Property
    Private mstrHomeCurrency As String
    Public Property HomeCurrency() As String
        Get
            Return mstrHomeCurrency
        End Get
        Set(ByVal value As String)
            mstrHomeCurrency = value
        End Set
    End Property
    Private mstrCurrency As String
    Public Property Currency() As String
        Get
            Return mstrCurrency
        End Get
        Set(ByVal value As String)
            mstrCurrency = value
        End Set
    End Property
    Private mstrExcludeStatus As String
    Public Property ExcludeStatus() As String
        Get
            Return mstrExcludeStatus
        End Get
        Set(ByVal value As String)
            mstrExcludeStatus = value
        End Set
    End Property
    Private mdtAsAtDate As Date
    Public Property AsAtDate() As Date
        Get
            Return mdtAsAtDate
        End Get
        Set(ByVal value As Date)
            mdtAsAtDate = value
        End Set
    End Property
    Private mstrPaylist As String
    ''' <summary>
    ''' Read only by the remittances mode.
    ''' </summary>
    Public Property Paylist() As String
        Get
            Return mstrPaylist
        End Get
        Set(ByVal value As String)
            mstrPaylist = value
        End Set
    End Property
    Private mstrPostingNominal As String
    ''' <summary>
    ''' Read only by the statements mode.
    ''' </summary>
    Public Property PostingNominal() As String
        Get
            Return mstrPostingNominal
        End Get
        Set(ByVal value As String)
            mstrPostingNominal = value
        End Set
    End Property

    ' DocumentType - used to store the UDO Type
    ' (DE = Delivery, OR = Order, RE = Receipt, SQ = Sales Quotation, VCN, RCN, etc....)
    Private mstrDocumentType As String
    ''' <summary>
    ''' Also passed to PrintDocument, and "SQ" hides all output buttons in Load.
    ''' </summary>
    Public Property DocumentType() As String
        Get
            Return mstrDocumentType
        End Get
        Set(ByVal value As String)
            mstrDocumentType = value
        End Set
    End Property
    ' electronic Document - used to store the electronic document status (Y/N)
    Private mstrElectronicDocument As String
    ''' <summary>
    ''' Only the exact value "Y" turns off export, print and, on most computers, the action button.
    ''' </summary>
    Public Property ElectronicDocument() As String
        Get
            Return mstrElectronicDocument
        End Get
        Set(ByVal value As String)
            mstrElectronicDocument = value
        End Set
    End Property
    ' documentstatus - used to store the document status
    Private mstrDocumentStatus As String
    ''' <summary>
    ''' The value "ZZ" turns off downloading in the same way as an electronic document.
    ''' </summary>
    Public Property DocumentStatus() As String
        Get
            Return mstrDocumentStatus
        End Get
        Set(ByVal value As String)
            mstrDocumentStatus = value
        End Set
    End Property

#End Region

#End Region

End Class
