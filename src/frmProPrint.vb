' A print dialog for one document. The caller sets the logon, document number, quotation details,
' settings objects and sender address through the properties before showing it. On load these
' values go into the embedded print-options control, which decides which print types exist. The
' form then decides whether email is possible and which recipient sources to offer: the
' financial-system account, the application's own record, or a manual entry. When the print type
' or the preview/print choice changes on the control, SetEmailFields and SetPrintability run
' again, so the recipient buttons and the OK button follow the choice. Closing with OK runs
' GeneratePrint, which validates the input, has the control produce the output, may email it
' through SendPrintByEmail and saves the chosen recipient source in the registry; if it fails, the
' close is cancelled.
Imports FenbeNix.Net
Imports FenbeNix.Common

''' <summary>
''' The dialog only does work when it is closed with DialogResult OK; any other way of closing
''' produces nothing.
''' </summary>
Public Class frmProPrint
    ''' <summary>
    ''' Supplies the caption text, connection details, registry program key, Dream version and
    ''' test-mode flag, so it must be set before the form loads.
    ''' </summary>
    Private mdl As clsDatabaseLogon
    Private mstrDocumentNo As String
    Private mintQuotationRevNo As Integer
    Private mblnRequirementMode As Boolean
    Private mblnQuotationMode As Boolean
    Private mintQuotationID As Integer
    Private mdtQuotationDate As Date

    ''' <summary>
    ''' Write-only settings objects handed to the print-options control on load; mcPXSS also
    ''' supplies the SMTP server outside the test modes, and mcPXNL supplies the debug log used when
    ''' mailing.
    ''' </summary>
    Private mcPXSS As clsPXSystemSettings
    Private mcPXNL As clsPXNetworkLocations
    Private mcPXWF As clsPXWorkflowSettings

    Private mstrMyEmailAddress As String
    Private mstrSendOutlookMailVia As String
    ''' <summary>
    ''' An empty value means there is no mail server. Without Outlook this turns email off; with
    ''' Outlook it forces the Outlook route.
    ''' </summary>
    Private mstrSMTPServer As String

    ''' <summary>
    ''' Master switch for the email group, set in Me_Load; SetEmailFields returns with everything
    ''' disabled while it is False.
    ''' </summary>
    Private mblnEmailEnabled As Boolean
    ''' <summary>
    ''' Each flag is True only when its lookup returned something other than empty or "[blank]";
    ''' each one gates its own radio button.
    ''' </summary>
    Private mblnFinSysHasMailAddress As Boolean
    Private mblnTaltavelHasMailAddress As Boolean

    ''' <summary>
    ''' Set only when the print type changes (True for Text and OtherUDO), so a preview cannot be
    ''' mailed until a mailable type is picked.
    ''' </summary>
    Private mblnCanMailPreview As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Recomputed on every SetEmailFields call; GeneratePrint reads it to decide whether to
    ''' validate addresses and send mail.
    ''' </summary>
    Private mblnCanEmail As Boolean
    Private mblnCanUseOutlook As Boolean
    ''' <summary>
    ''' Passed through to the account lookups and to CreatePrint.
    ''' </summary>
    Private mstrSeafoodCurrency As String

    ''' <summary>
    ''' The control is fully configured and SetUpPrintOptions is called before PrintIsPossible is
    ''' read, because that result depends on the values assigned here.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UcPrintOptions1.DatabaseLogon = mdl
        UcPrintOptions1.PXSS = mcPXSS
        UcPrintOptions1.PXNL = mcPXNL
        UcPrintOptions1.PXWF = mcPXWF

        UcPrintOptions1.MyEmailAddress = mstrMyEmailAddress
        UcPrintOptions1.SendOutlookMailVia = mstrSendOutlookMailVia

        UcPrintOptions1.ShowOptionToPreview = True
        UcPrintOptions1.IsSecondControl = False
        UcPrintOptions1.DocumentNo = mstrDocumentNo
        UcPrintOptions1.RequirementMode = mblnRequirementMode
        UcPrintOptions1.QuotationMode = mblnQuotationMode
        UcPrintOptions1.QuotationRevNo = mintQuotationRevNo
        UcPrintOptions1.QuotationDate = mdtQuotationDate
        UcPrintOptions1.BulkMode = False
        UcPrintOptions1.SetUpPrintOptions()

        mblnCanPrint = UcPrintOptions1.PrintIsPossible

        mblnEmailEnabled = mblnCanPrint
        SetPrintability()

        ' Both test modes use a fixed server name instead of the system setting.
        If ssTesting.AllowTestMode() Then
            mstrSMTPServer = "mail.company.example"
        ElseIf ssTesting.AllowPseudoTestMode() Then
            mstrSMTPServer = "mail.company.example"
        Else
            mstrSMTPServer = mcPXSS.SmtpServer
        End If

        ' Without Outlook, the Outlook and hold boxes are cleared and locked, and email depends
        ' only on having an SMTP server. With Outlook, email is always enabled.
        If clsFenbeNixCommonGlobals.gblnCompanyDoesNotUseOutlook Then
            Me.chkUseOutlook.Checked = False
            Me.chkHold.Checked = False
            If mstrSMTPServer = "" Then
                'Exchange server is not set up - email will not be possible
                mblnEmailEnabled = False
            Else
                'We can use the SMTP server
                mblnEmailEnabled = True
            End If

            Me.chkUseOutlook.Enabled = False
            Me.chkHold.Enabled = False
        Else
            mblnEmailEnabled = True
            mblnCanUseOutlook = True
        End If

        Me.gbEmailOptions.Enabled = mblnEmailEnabled

        ' Each recipient address is placed in its radio button's text after a colon.
        ' SetEmailFields and GeneratePrint recover it with ssRightOfChar on ":", so these labels
        ' must keep that layout.
        If mblnEmailEnabled = True Then
            mblnFinSysHasMailAddress = False
            mblnTaltavelHasMailAddress = False
            Dim strResult As String

            'Check financial system (Dream or PSF) for mail address - only bother if we have a Dream version 
            If mdl.DreamVersion > 0 Then
                'check here for mail address
                strResult = clsTaltavelLookups.GetAccountDataFromDocument(mdl, mstrDocumentNo, "EMAILADDRESS", True, False, mstrSeafoodCurrency)
                ' "[blank]" from the lookup is treated the same as no address.
                If strResult <> "" AndAlso strResult <> "[blank]" Then
                    mblnFinSysHasMailAddress = True
                End If

                ' The label without an address names the financial system in use; when an address
                ' was found, the label below replaces it.
                If clsFenbeNixCommonGlobals.gcSS.DreamIsPSF Then
                    rbEmailFinSys.Text = "Email from PSF:"
                Else
                    rbEmailFinSys.Text = "Email from Dream:"
                End If
                If mblnFinSysHasMailAddress Then
                    rbEmailFinSys.Text = "Email from account master: " & strResult
                End If
            End If

            'always check for the mail address
            strResult = clsTaltavelLookups.GetAccountDataFromDocument(mdl, mstrDocumentNo, "EMAIL", False, True, mstrSeafoodCurrency)
            ' The application's own address lookup runs even when there is no Dream version.
            If strResult <> "" AndAlso strResult <> "[blank]" Then
                mblnTaltavelHasMailAddress = True
            End If
            rbEmailTaltavel.Text = "Email from " & clsFenbeNixCommonGlobals.gstrShortTitle & ":"
            If mblnTaltavelHasMailAddress Then
                rbEmailTaltavel.Text = "Email from " & clsFenbeNixCommonGlobals.gstrShortTitle & ": " & strResult
            End If

            ' Enables the radio buttons allowed by the flags just set and restores the last saved
            ' recipient choice.
            SetEmailFields()

        Else
            ' Clears every recipient choice so nothing can be read back as a target, and sets
            ' mblnCanEmail False so GeneratePrint skips all email steps.
            Me.gbEmailOptions.Enabled = False
            Me.rbEmailNone.Checked = False
            Me.rbEmailFinSys.Checked = False
            Me.rbEmailTaltavel.Checked = False
            Me.rbEmailManual.Checked = False
            Me.txtEmailManual.Enabled = Me.rbEmailManual.Checked
            mblnCanEmail = False
        End If
        Me.gbEmailOptions.Enabled = mblnEmailEnabled

    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' A False result from GeneratePrint cancels the close, leaving the dialog open so the user
        ' can correct the warned-about input.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If Not GeneratePrint() Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub rbEmailNone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEmailNone.CheckedChanged
    End Sub

    Private Sub rbEmailFinSys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEmailFinSys.CheckedChanged
    End Sub

    Private Sub rbEmailTaltavel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEmailTaltavel.CheckedChanged
    End Sub

    Private Sub rbEmailManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEmailManual.CheckedChanged
    End Sub

    Private Sub txtEmailManual_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailManual.TextChanged

        ' Typing a manual address selects the manual option automatically; clearing the box (as
        ' SetEmailFields does) changes nothing.
        If Me.txtEmailManual.Text <> "" Then
            If Not Me.rbEmailManual.Checked Then
                Me.rbEmailManual.Checked = True
            End If
        End If
    End Sub

    Private Sub UcPrintOptions1_PreviewStatusChanged() Handles UcPrintOptions1.PreviewStatusChanged
        ' Switching between preview and print changes which email controls are allowed.
        SetEmailFields()
    End Sub

    Private Sub UcPrintOptions1_PrintTypeChanged() Handles UcPrintOptions1.PrintTypeChanged
        'set blnCanMailPreview according to print type chosen
        Select Case UcPrintOptions1.PrintViaMethod
            Case "Excel"
                mblnCanMailPreview = False
            Case "Report"
                mblnCanMailPreview = False
            Case "Text"
                mblnCanMailPreview = True
            Case "RTF"
                mblnCanMailPreview = False
            Case "OtherUDO"
                mblnCanMailPreview = True
        End Select

        ' SetEmailFields runs first so the new preview-mail flag applies, then the OK button is
        ' re-evaluated.
        SetEmailFields()
        SetPrintability()
    End Sub

    ''' <summary>
    ''' Runs checks in order and returns False at the first failure after showing a warning. Output
    ''' is created only after every check passes, and email only after the output exists, because
    ''' the mail attaches the control's OutputFile.
    ''' </summary>
    Private Function GeneratePrint() As Boolean
        'false if the function is interrupted or an error occurs
        'true if everything completed that should have

        Dim blnSuccess As Boolean = False
        Dim strEmailFrom As String = ""
        Dim strFrom As String = ""
        Dim strMultiple() As String = Nothing   'if there's multiple email addresses then we extract the array in here
        Dim intMultCount As Int16

        'ensure we've chosen a print type  
        If UcPrintOptions1.cboPrintType.SelectedIndex = -1 Then
            MessageBox.Show("You haven't selected a print type.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False

        End If

        'ensure we have a valid email address under all circumstances except if they choose not to email
        If Not UcPrintOptions1.rbPreview.Checked Then
            'only check if it's blank - check should always return something anyway
            If Me.rbEmailManual.Checked Then
                ' A blank manual address is caught here only when printing; in preview mode a
                ' blank entry reaches the address validation below instead.
                If Me.txtEmailManual.Text = "" Then
                    MessageBox.Show("You haven't entered an email address.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.txtEmailManual.Focus()
                    Return False
                End If
            End If
        End If

        ' The recipient is taken from whichever option is checked; for the lookup options it is
        ' the text after the colon in the label, and "none" leaves it empty.
        If mblnCanEmail Then
            If Me.rbEmailNone.Checked Then
                strEmailFrom = ""
            End If
            If Me.rbEmailFinSys.Checked Then
                strEmailFrom = ssRightOfChar(Me.rbEmailFinSys.Text, ":")
            End If
            If Me.rbEmailTaltavel.Checked Then
                strEmailFrom = ssRightOfChar(Me.rbEmailTaltavel.Text, ":")
            End If
            If Me.rbEmailManual.Checked Then
                strEmailFrom = Me.txtEmailManual.Text
            End If

            'check for multiple recipients and validate each address
            If InStr(strEmailFrom, ";") > 0 Then
                strMultiple = ssCreateArrayOnChar(strEmailFrom, ";", True)
                For intMultCount = 0 To strMultiple.GetUpperBound(0)
                    If Not ssRegexTestEmailAddress(strMultiple(intMultCount), 1, False) Then
                        MessageBox.Show("The email address entered (" & strMultiple(intMultCount) & ") is invalid!", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.txtEmailManual.Focus()
                        Return False
                    End If
                Next
            Else
                ' A single address is validated only when entered manually; addresses from the two
                ' lookups are not re-checked.
                If Me.rbEmailManual.Checked Then
                    If Not ssRegexTestEmailAddress(strEmailFrom, 1, False) Then
                        MessageBox.Show("The email address entered/selected (" & strEmailFrom & ") is invalid!", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ssControls.SelectTextBoxContents(Me.txtEmailManual, "")
                        Me.txtEmailManual.Focus()
                        Return False
                    End If
                End If
            End If

            ' The sender address from user options is required and must be valid whenever email is
            ' possible, even when "none" is selected as the recipient.
            strFrom = mstrMyEmailAddress
            If strFrom = "" Then
                MessageBox.Show("The FROM email address from your User Options (" & strFrom & ") cannot be blank!", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ssControls.SelectTextBoxContents(Me.txtEmailManual, "")
                Me.txtEmailManual.Focus()
                Return False
            End If

            If Not ssRegexTestEmailAddress(strFrom, 1, False) Then
                MessageBox.Show("The FROM email address from your User Options (" & strFrom & ") is invalid!", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ssControls.SelectTextBoxContents(Me.txtEmailManual, "")
                Me.txtEmailManual.Focus()
                Return False
            End If

        End If
        If UcPrintOptions1.GetPrintTypeData() = False Then
            MessageBox.Show("Did not successfully retrieve print type data.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        ' Email recipients are not passed here; the control creates the output, and
        ' SendPrintByEmail sends it afterwards.
        If UcPrintOptions1.CreatePrint(False, False, mblnQuotationMode, "", "", mstrSeafoodCurrency, "") = False Then
            MessageBox.Show("Printing was not successfully completed.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        'if printing was successful and we printed (not previewed and not emailed with no printout) then create a message for them

        If UcPrintOptions1.rbReport.Checked Or UcPrintOptions1.rbText.Checked Or UcPrintOptions1.rbOtherUDO.Checked Then
            ' A confirmation is shown only for Report, Text or OtherUDO output that was actually
            ' printed with no email to follow, since mail and preview give their own feedback.
            If UcPrintOptions1.rbPrint.Checked Then
                If Me.rbEmailNone.Checked Then
                    MessageBox.Show("File " & UcPrintOptions1.OutputFile & " successfully created/printed.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

        If mblnCanEmail Then
            ' "None" yields an empty recipient, so no mail is sent.
            If strEmailFrom <> "" Then
                ' After a successful send, the recipient source is saved as 1 (none), 2 (financial
                ' system), 3 (application record) or 4 (manual); SetEmailFields reads this code
                ' back next time.
                If SendPrintByEmail(strFrom, strEmailFrom, strMultiple) Then
                    If Me.rbEmailNone.Checked Then
                        intMultCount = 1
                    End If
                    If Me.rbEmailFinSys.Checked Then
                        intMultCount = 2
                    End If
                    If Me.rbEmailTaltavel.Checked Then
                        intMultCount = 3
                    End If
                    If Me.rbEmailManual.Checked Then
                        intMultCount = 4
                    End If
                    ssRegistryServices.ssSaveSetting(mdl.LogonProgram, "Output", "Print Dialog Email", intMultCount.ToString)
                End If
            End If
        End If

        ' A failed email does not fail the method; the output already exists, so the dialog still
        ' closes.
        blnSuccess = True
        Return blnSuccess

    End Function

    ''' <summary>
    ''' Resets every email control to disabled, clears the manual text and sets mblnCanEmail False,
    ''' then re-enables only what the current mode allows. An early Return leaves everything
    ''' disabled.
    ''' </summary>
    Private Sub SetEmailFields()
        Dim strEmailFrom As String = ""
        Dim intMultCount As Int16

        Me.rbEmailNone.Enabled = False
        Me.rbEmailFinSys.Enabled = False
        Me.rbEmailTaltavel.Enabled = False
        Me.rbEmailManual.Enabled = False
        ' Anything typed in the manual box is lost whenever the print type or the preview status
        ' changes.
        Me.txtEmailManual.Text = ""
        Me.txtEmailManual.Enabled = False
        Me.chkUseOutlook.Enabled = False
        Me.chkHold.Enabled = False
        mblnCanEmail = False

        If mblnEmailEnabled Then

            'are we doing email previews only?
            If UcPrintOptions1.rbPreview.Checked Then
                'only enabled if we can preview, etc!
                If mblnCanMailPreview Then
                    ' Mailing a preview offers the recipient options but never the Outlook or hold
                    ' boxes.
                    Me.rbEmailNone.Enabled = True
                    Me.rbEmailFinSys.Enabled = mblnFinSysHasMailAddress
                    Me.rbEmailTaltavel.Enabled = mblnTaltavelHasMailAddress
                    Me.rbEmailManual.Enabled = True
                    Me.txtEmailManual.Enabled = True
                    mblnCanEmail = True
                Else
                    'still a preview but nothing will show
                    Return
                End If
            Else
                'we're printing something
                Me.rbEmailNone.Enabled = True
                Me.rbEmailFinSys.Enabled = mblnFinSysHasMailAddress
                Me.rbEmailTaltavel.Enabled = mblnTaltavelHasMailAddress
                Me.rbEmailManual.Enabled = True
                Me.txtEmailManual.Enabled = True
                ' The Outlook and hold boxes are available only when actually printing, and only
                ' if the company uses Outlook.
                Me.chkUseOutlook.Enabled = mblnCanUseOutlook
                Me.chkHold.Enabled = mblnCanUseOutlook
                mblnCanEmail = True
            End If

            ' If Outlook is allowed but there is no SMTP server, Outlook is forced on and locked,
            ' because the server route cannot work.
            If mblnCanUseOutlook Then
                If mstrSMTPServer = "" Then
                    'Exchange server is not set up - email will not be possible
                    Me.chkUseOutlook.Checked = True
                    Me.chkUseOutlook.Enabled = False
                Else
                    'We can use the SMTP server
                End If
            End If

        Else
            Return
        End If

        ' Reads the current selection so the saved choice is restored only when that selection
        ' yields an address.
        If mblnCanEmail Then
            If Me.rbEmailNone.Checked Then
                strEmailFrom = ""
            End If
            If Me.rbEmailFinSys.Checked Then
                strEmailFrom = ssRightOfChar(Me.rbEmailFinSys.Text, ":")
            End If
            If Me.rbEmailTaltavel.Checked Then
                strEmailFrom = ssRightOfChar(Me.rbEmailTaltavel.Text, ":")
            End If
            If Me.rbEmailManual.Checked Then
                strEmailFrom = Me.txtEmailManual.Text
            End If
        End If

        'set previous option and previous email
        If mblnCanEmail Then
            ' Example: a saved value of "2" with no financial-system address falls back to None. A
            ' manual selection gives empty text here, because the box was cleared above, so it
            ' goes to the Else branch.
            If strEmailFrom <> "" Then
                ' The default "1" (None) applies when nothing has been saved; a non-numeric stored
                ' value makes Convert.ToInt32 throw.
                intMultCount = CShort(Convert.ToInt32(ssRegistryServices.ssGetSetting(mdl.LogonProgram, "Output", "Print Dialog Email", "1")))
                If intMultCount = 1 Then
                    Me.rbEmailNone.Checked = True
                End If
                If intMultCount = 2 Then
                    If mblnFinSysHasMailAddress Then
                        Me.rbEmailFinSys.Checked = True
                    Else
                        Me.rbEmailNone.Checked = True
                    End If
                End If
                If intMultCount = 3 Then
                    If mblnTaltavelHasMailAddress Then
                        Me.rbEmailTaltavel.Checked = True
                    Else
                        Me.rbEmailNone.Checked = True
                    End If
                End If
                If intMultCount = 4 Then
                    Me.rbEmailManual.Checked = True
                    Me.txtEmailManual.Enabled = True
                End If
            Else
                Me.rbEmailNone.Checked = True
            End If
        Else
            Me.rbEmailNone.Checked = True
        End If


        ' In test mode the manual box gets a fixed address if it is enabled, and None is forced,
        ' so nothing goes out unless the user chooses it.
        If mdl.TestMode Then
            If Me.txtEmailManual.Enabled Then
                Me.txtEmailManual.Text = "helpdesk@vendor.example"
            End If
            Me.rbEmailNone.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Sends the control's output file through SendAndLogMessage and reports the outcome. Returns
    ''' True only when the result is "OK"; "Old" and any other text are shown as warnings.
    ''' </summary>
    Private Function SendPrintByEmail(ByVal strFrom As String, ByVal strTo As String, Optional ByVal strMultiple() As String = Nothing) As Boolean

        Dim blnReturn As Boolean = False

        Dim strReturn As String
        Dim strEnquiryDesc As String = ""

        ' "S" is the server route. The Outlook box swaps in the caller's SendOutlookMailVia value,
        ' and the success message below compares against "S" to choose its wording.
        Dim strMailVia As String = "S"

        Dim strAttachments() As String = Nothing

        Dim strDocNo As String = ""

        ' When outgoing mail is blocked for this database, the single recipient is replaced by a
        ' fixed address.
        If ssTesting.BlockOutgoingEmails(mdl.Database) Then
            strTo = "helpdesk@vendor.example"
        End If

        strEnquiryDesc = "Please find attached document reference '" + mstrDocumentNo + "'"

        If Me.chkUseOutlook.Checked Then
            strMailVia = mstrSendOutlookMailVia
        End If

        ' The output file produced by CreatePrint is passed in the document slot of the call
        ' below.
        strDocNo = UcPrintOptions1.OutputFile

        ' Arguments are positional. The second-to-last array has one slot per entry in strMultiple
        ' (upper bound plus one) and is Nothing when there is a single recipient.
        strReturn = clsAllAppsMessaging.SendAndLogMessage( _
            True, _
            True, _
            mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), _
            mstrSMTPServer, _
            mdl.ConnectString, _
            mdl.LogonProgram, _
            0, _
            strMailVia, _
            "Please see attached document", _
            strEnquiryDesc, _
            mdl.UserName, _
            Date.Now, _
            strFrom, _
            strTo, _
            "", _
            "", _
            strDocNo, _
            "", _
            "", _
            strAttachments, _
            False, _
            Me.chkHold.Checked, _
            mcPXNL.DebugLog, _
            False, _
            strMultiple, _
            False, _
            "", _
            If(strMultiple Is Nothing, Nothing, New String(strMultiple.GetUpperBound(0)) {}), _
            "", _
            False)

        Select Case strReturn
            Case "OK"
                If strMailVia = "S" Then
                    MessageBox.Show("Message sent successfully via your organisation's mail server." + ChrW(13) + ChrW(10) + "Please see the message log for details.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Message sent successfully using Outlook on your PC." + ChrW(13) + ChrW(10) + "Please look in your Sent Items folder or see the message log for details.", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                blnReturn = True
            Case "Old"
                MessageBox.Show("Could not send via Outlook because your version of Outlook is too old!", mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(strReturn, mdl.AppAndVersion(FenbeNix.Common.clsDatabaseLogon.AppVersionIndex.APP_CAPTION_TEXT), MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Select

        Return blnReturn

    End Function

    ''' <summary>
    ''' OK stays hidden unless printing is possible and the control found at least one print type.
    ''' </summary>
    Private Sub SetPrintability()
        'set the OK button enabled property based on whether we can print or not

        If mblnCanPrint Then
            OKButtonVisible = (UcPrintOptions1.PrintTypesFound > 0)
        Else
            OKButtonVisible = False
        End If

    End Sub

    ''' <summary>
    ''' Must be assigned before the form loads, because Me_Load uses it immediately.
    ''' </summary>
    Public Property DatabaseLogon() As FenbeNix.Common.clsDatabaseLogon
        Get
            Return mdl
        End Get
        Set(ByVal Value As FenbeNix.Common.clsDatabaseLogon)
            mdl = Value
        End Set
    End Property

    ''' <summary>
    ''' Used for both the account address lookups and the body text of the email.
    ''' </summary>
    Public Property DocumentNo() As String
        Get
            Return mstrDocumentNo
        End Get
        Set(ByVal Value As String)
            mstrDocumentNo = Value
        End Set
    End Property

    Public Property QuotationRevNo() As Integer
        Get
            Return mintQuotationRevNo
        End Get
        Set(ByVal Value As Integer)
            mintQuotationRevNo = Value
        End Set
    End Property

    Public Property RequirementMode() As Boolean
        Get
            Return mblnRequirementMode
        End Get
        Set(ByVal Value As Boolean)
            mblnRequirementMode = Value
        End Set
    End Property

    Public Property QuotationMode() As Boolean
        Get
            Return mblnQuotationMode
        End Get
        Set(ByVal Value As Boolean)
            mblnQuotationMode = Value
        End Set
    End Property

    Public Property QuotationID() As Integer
        Get
            Return mintQuotationID
        End Get
        Set(ByVal Value As Integer)
            mintQuotationID = Value
        End Set
    End Property

    Public Property QuotationDate() As Date
        Get
            Return mdtQuotationDate
        End Get
        Set(ByVal Value As Date)
            mdtQuotationDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only; the value is passed to the print-options control on load.
    ''' </summary>
    Public WriteOnly Property PXSS() As clsPXSystemSettings
        Set(ByVal Value As clsPXSystemSettings)
            mcPXSS = Value
        End Set
    End Property

    Public WriteOnly Property PXNL() As clsPXNetworkLocations
        Set(ByVal Value As clsPXNetworkLocations)
            mcPXNL = Value
        End Set
    End Property

    Public WriteOnly Property PXWF() As clsPXWorkflowSettings
        Set(ByVal Value As clsPXWorkflowSettings)
            mcPXWF = Value
        End Set
    End Property

    ''' <summary>
    ''' Becomes the From address; GeneratePrint refuses to continue when it is blank or invalid and
    ''' email is possible.
    ''' </summary>
    Public Property MyEmailAddress() As String
        Get
            Return mstrMyEmailAddress
        End Get
        Set(ByVal Value As String)
            mstrMyEmailAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' The value that replaces the "S" route when the Outlook box is checked.
    ''' </summary>
    Public Property SendOutlookMailVia() As String
        Get
            Return mstrSendOutlookMailVia
        End Get
        Set(ByVal Value As String)
            mstrSendOutlookMailVia = Value
        End Set
    End Property

End Class
