' Sends one email message by one of three routes, then writes a row describing the attempt and its
' outcome to a messaging log table. The routes are SMTP through System.Net.Mail, an Outlook
' session wrapper, or the same wrapper's Redemption calls. SendAndLogMessage builds and sends the
' message and gathers the attachment paths into one summary text. Its Finally block hands
' everything to LogMessage, so a log row is attempted whether the send succeeded, failed or threw.
' The shared field mssOLSess carries an open mail session from one call to the next, so callers
' sending a batch by the O or R route must flag the first and last messages. LogMessage picks the
' log table from the app title and inserts through a data adapter over SQL Server or OLE DB.
Imports FenbeNix.Net.ssFileServices
Imports FenbeNix.Net.ssLogFiles
Imports FenbeNix.Net.ssStrings
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Reflection

''' <summary>
''' Every member is Shared, so every caller in the process works with the same mssOLSess.
''' </summary>
Public Class clsAllAppsMessaging

    ' ##ModelId=3CE64720003E
    Private Shared mssOLSess As ssOLSession


    ''' <summary>
    ''' Returns "OK" unless a step replaces it with a failure text: "Old" for a low session version,
    ''' one of the "Failed to ..." texts, the session's own error text, or the exception message
    ''' wrapped with the method name. Any strMethod other than S, O or R sends nothing, yet it still
    ''' logs and returns "OK". When strMultiple is passed, strAnonymous is read at the same indexes,
    ''' so it must have at least as many entries.
    ''' </summary>
    Public Shared Function SendAndLogMessage(ByVal blnFirstMessage As Boolean, ByVal blnLastMessage As Boolean, _
                                    ByVal strAppAndVersion As String, _
                                    ByVal strSMTPServer As String, _
                                    ByVal strConnectString As String, ByVal strAppTitle As String, _
                                    ByVal intMessageID As Integer, ByVal strMethod As String, _
                                    ByVal strSubject As String, ByVal strBody As String, _
                                    ByVal strSendUser As String, ByVal dtSendDateTime As DateTime, _
                                    ByVal strFrom As String, ByVal strTo As String, _
                                    Optional ByVal strCC As String = "", Optional ByVal strBCC As String = "", _
                                    Optional ByVal strAttachmentOne As String = "", Optional ByVal strAttachmentTwo As String = "", _
                                    Optional ByVal strAttachmentThree As String = "", Optional ByVal strAttachmentArray() As String = Nothing, _
                                    Optional ByVal blnHTML As Boolean = False, Optional ByVal blnHold As Boolean = False, _
                                    Optional ByVal strDebugLogFile As String = "", Optional ByVal blnAccessDB As Boolean = False, _
                                    Optional ByVal strMultiple() As String = Nothing, _
                                    Optional ByVal blnSkipPurge As Boolean = False, _
                                    Optional ByVal strErrorLogFile As String = "", _
                                     Optional ByVal strAnonymous() As String = Nothing, _
                                     Optional ByVal strGDPRAddition As String = "", Optional ByVal blnShowItem As Boolean = False) As String
        ' This only changes on failure paths, and the same value is both logged and returned.
        Dim strResult As String = "OK"
        ' Declared outside the Try so the Finally block can dispose whichever message and client
        ' were created last, even after an exception.
        Dim objMiMessage As MailMessage = Nothing
        Dim objSmtpMail As SmtpClient = Nothing
        Dim objSSOLMessage As ssOLMessage
        Dim blnOlWasOpen As Boolean
        Dim intOlVersion As Integer
        Dim strShortFileName As String
        Dim strAttachments As String = ""

        Try

            ' The SMTP route sets only From, To, subject, body and attachments. strCC, strBCC and
            ' blnHTML affect only the O and R routes and the log row.
            If strMethod = "S" Then 'Internet Mail (SMTP)
                If strMultiple IsNot Nothing Then
                    'Send multiple messages
                    Dim intLoop As Short
                    ' GetUpperBound(0) is the last index and the loop includes it, so a
                    ' three-address array gives 2 and sends three separate messages.
                    Dim intNoOfRecips As Short = strMultiple.GetUpperBound(0)
                    For intRecipCount As Short = 0 To intNoOfRecips
                        ' Each recipient gets a separate message and client, so no recipient sees
                        ' the other addresses, and the attachment files are opened again for every
                        ' message.
                        objMiMessage = New MailMessage(strFrom, strMultiple(intRecipCount))
                        objSmtpMail = New SmtpClient(strSMTPServer)
                        objMiMessage.Subject = strSubject
                        objMiMessage.Body = strBody
                        ' Body is reset from strBody on every pass, so the GDPR text is added only
                        ' to recipients marked "N" and never piles up across recipients.
                        If strAnonymous(intRecipCount) = "N" Then
                            objMiMessage.Body += strGDPRAddition
                        End If
                        ' Add Attchments -----------------------------------------------------------------------------------------------------------------------------------------
                        If strAttachmentOne <> "" Then
                            If ssFileExists(strAttachmentOne) Then
                                Dim objAttachment As New Attachment(strAttachmentOne)
                                objMiMessage.Attachments.Add(objAttachment)
                            End If
                        End If
                        If strAttachmentTwo <> "" Then
                            If ssFileExists(strAttachmentTwo) Then
                                Dim objAttachment As New Attachment(strAttachmentTwo)
                                objMiMessage.Attachments.Add(objAttachment)
                            End If
                        End If
                        If strAttachmentThree <> "" Then
                            If ssFileExists(strAttachmentThree) Then
                                Dim objAttachment As New Attachment(strAttachmentThree)
                                objMiMessage.Attachments.Add(objAttachment)
                            End If
                        End If
                        If strAttachmentArray IsNot Nothing Then
                            For intLoop = 0 To strAttachmentArray.Length - 1
                                If ssFileExists(strAttachmentArray(intLoop)) Then
                                    Dim objAttachment As New Attachment(strAttachmentArray(intLoop))
                                    objMiMessage.Attachments.Add(objAttachment)
                                End If
                            Next
                        End If

                        ' Send throws on any SMTP failure, which jumps to the Catch with the loop
                        ' unfinished. Recipients before the failing one have already been sent
                        ' their message.
                        objSmtpMail.Send(objMiMessage)
                        ' Disposing the attachments releases the file handles before the next
                        ' recipient's message opens the same files again. The last message and
                        ' client are also reached by the Finally block.
                        objMiMessage.Attachments.Dispose()
                        objSmtpMail.Dispose()
                    Next
                Else
                    ' MailMessage(String, String) accepts several To addresses in one
                    ' comma-separated string, so a single message can still reach more than one
                    ' person.
                    objMiMessage = New MailMessage(strFrom, strTo)
                    objSmtpMail = New SmtpClient(strSMTPServer)
                    objMiMessage.Subject = strSubject
                    objMiMessage.Body = strBody
                    ' Add Attchments -----------------------------------------------------------------------------------------------------------------------------------------
                    If strAttachmentOne <> "" Then
                        If ssFileExists(strAttachmentOne) Then
                            Dim objAttachment As New Attachment(strAttachmentOne)
                            objMiMessage.Attachments.Add(objAttachment)
                        End If
                    End If
                    If strAttachmentTwo <> "" Then
                        If ssFileExists(strAttachmentTwo) Then
                            Dim objAttachment As New Attachment(strAttachmentTwo)
                            objMiMessage.Attachments.Add(objAttachment)
                        End If
                    End If
                    If strAttachmentThree <> "" Then
                        If ssFileExists(strAttachmentThree) Then
                            Dim objAttachment As New Attachment(strAttachmentThree)
                            objMiMessage.Attachments.Add(objAttachment)
                        End If
                    End If
                    If strAttachmentArray IsNot Nothing Then
                        Dim intLoop As Short
                        For intLoop = 0 To strAttachmentArray.Length - 1
                            If ssFileExists(strAttachmentArray(intLoop)) Then
                                Dim objAttachment As New Attachment(strAttachmentArray(intLoop))
                                objMiMessage.Attachments.Add(objAttachment)
                            End If
                        Next
                    End If

                    ' No GDPR text is added on this single-message path, whatever strAnonymous
                    ' holds.
                    objSmtpMail.Send(objMiMessage)
                End If
            ElseIf strMethod = "O" Then 'MapiMail - Outlook
                Dim blnLeaveOLOpen As Boolean = True
                Dim blnAddedRecip As Boolean
                Dim blnOKSoFar As Boolean
                ' mssOLSess is shared across calls. The caller passes blnFirstMessage True on the
                ' first message of a batch to open the session and check the version, and
                ' blnLastMessage True on the last to drop it. Calls in between reuse the session
                ' and treat Outlook as already open, so it is kept after each of them; when
                ' Outlook was not open, each message drops it and the next one starts it again.
                If blnFirstMessage = True OrElse mssOLSess Is Nothing Then
                    ' A fresh session replaces any previous one whenever the first-message flag is
                    ' set, even if an earlier batch left one open.
                    mssOLSess = New ssOLSession
                    mssOLSess.ssOLStartSession("")
                    ' Whether the session reports it was already open decides at the cleanup label
                    ' whether the session is kept for later calls or dropped.
                    blnOlWasOpen = mssOLSess.ssOLWasOpen()
                    intOlVersion = mssOLSess.ssOLVersion()
                    ' A version below 14 stops here with "Old" and jumps to the cleanup label,
                    ' which leaves "Old" in place instead of reading the session error.
                    If intOlVersion < 14 Then
                        strResult = "Old"
                        GoTo EndsOfSend
                    End If
                Else
                    ' Reusing the session implies it is being kept, so the cleanup below keeps it
                    ' again instead of dropping it.
                    blnOlWasOpen = True
                End If
                ' A new message wrapper is made for each call, while the session behind it may be
                ' shared with earlier calls.
                objSSOLMessage = New ssOLMessage
                If strDebugLogFile <> "" Then
                    AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage New ssOLMessage OK")
                End If
                With objSSOLMessage
                    Dim blnAnonFound As Boolean
                    ' One item goes to every recipient, so a single entry marked "N" adds the GDPR
                    ' text for all of them. For example, strAnonymous {"Y","N"} sets the flag.
                    ' With no strMultiple there is no addition.
                    If strMultiple IsNot Nothing Then
                        Dim intNoOfRecips As Short = strMultiple.GetUpperBound(0)
                        For intRecipCount As Short = 0 To intNoOfRecips
                            If strAnonymous(intRecipCount) = "N" Then blnAnonFound = True
                        Next
                    End If
                    If blnAnonFound Then
                        ' HTML bodies get the addition as a small heading inside paragraph tags,
                        ' and plain bodies get it after two line breaks.
                        If blnHTML Then
                            strBody += "<P><P><h5>" & strGDPRAddition & "</h5></P>"
                        Else
                            strBody += vbCrLf & vbCrLf & strGDPRAddition
                        End If
                    End If
                    ' On failure the rest of the With block is skipped. At the label, a session
                    ' error text, if there is one, then replaces "Failed to create item".
                    If .ssOLCreateItemO(strSubject, strBody, blnHTML, False) = False Then
                        strResult = "Failed to create item"
                    Else
                        If strDebugLogFile <> "" Then
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLCreateItem OK")
                        End If
                        If strMultiple Is Nothing Then
                            ' A blank strTo is skipped only when the item will be shown. strTo ""
                            ' with blnShowItem True adds no To line, while strTo "" with
                            ' blnShowItem False still calls ssOLAddRecipO, and its result decides.
                            If strTo <> "" Or blnShowItem = False Then
                                blnAddedRecip = .ssOLAddRecipO(strTo, ssOLRecipType.rtRecip)
                                ' In a single-line If, every statement joined by colons belongs to
                                ' the If, so the assignment and the GoTo both run only when adding
                                ' failed.
                                If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndsOfSend
                            End If
                        Else
                            Dim intNoOfRecips As Short = strMultiple.GetUpperBound(0)
                            For intRecipCount As Short = 0 To intNoOfRecips
                                blnAddedRecip = .ssOLAddRecipO(strMultiple(intRecipCount), ssOLRecipType.rtRecip)
                                If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndsOfSend
                            Next
                        End If
                        If strDebugLogFile <> "" Then
                            ' Only strTo is written to this debug line, even when the recipients
                            ' came from strMultiple.
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAddRecip OK: " & strTo)
                        End If
                        ' CC and BCC are passed as one string each to the wrapper, and a failure
                        ' ends the send the same way a To failure does.
                        If strCC <> "" Then
                            blnAddedRecip = .ssOLAddRecipO(strCC, ssOLRecipType.rtCC)
                            If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndsOfSend
                        End If
                        If strBCC <> "" Then
                            blnAddedRecip = .ssOLAddRecipO(strBCC, ssOLRecipType.rtBCC)
                            If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndsOfSend
                        End If
                        ' Comparing with > "" is true for any non-empty path, so it works like <>
                        ' "" here. The debug line below is written even when the file was missing
                        ' and nothing was attached.
                        If strAttachmentOne > "" Then
                            If ssFileExists(strAttachmentOne) Then
                                ' The wrapper gets both the full path and the name ssFileName
                                ' derives from it.
                                strShortFileName = ssFileName(strAttachmentOne, False)
                                blnOKSoFar = .ssOLAttachFileO(strAttachmentOne, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndsOfSend
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileOne OK: " & strAttachmentOne)
                            End If

                        End If
                        If strAttachmentTwo > "" Then
                            If ssFileExists(strAttachmentTwo) Then
                                strShortFileName = ssFileName(strAttachmentTwo, False)
                                blnOKSoFar = .ssOLAttachFileO(strAttachmentTwo, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndsOfSend
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileTwo OK: " & strAttachmentTwo)
                            End If
                        End If
                        If strAttachmentThree > "" Then
                            If ssFileExists(strAttachmentThree) Then
                                strShortFileName = ssFileName(strAttachmentThree, False)
                                blnOKSoFar = .ssOLAttachFileO(strAttachmentThree, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndsOfSend
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileThree OK: " & strAttachmentThree)
                            End If
                        End If
                        ' The array entries are checked only for existence. The first failed
                        ' attach stops the send, and entries after it are not tried.
                        If strAttachmentArray IsNot Nothing Then
                            Dim intLoop As Short
                            For intLoop = 0 To strAttachmentArray.Length - 1
                                If ssFileExists(strAttachmentArray(intLoop)) Then
                                    strShortFileName = ssFileName(strAttachmentArray(intLoop), False)
                                    Dim blnAttachedOK = .ssOLAttachFileO(strAttachmentArray(intLoop), strShortFileName)
                                    If blnAttachedOK = False Then strResult = "Failed to add attachment" : GoTo EndsOfSend
                                End If
                            Next
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage strAttachmentArray OK: " & strAttachmentArray(0))
                            End If
                        End If
                        ' Reads the version from the shared session rather than intOlVersion,
                        ' because intOlVersion is set only when this call started the session.
                        ' Above 14 the item is saved or sent directly. At exactly 14 it is
                        ' resolved first, and an unresolved item is saved as a draft whatever
                        ' blnHold says.
                        If mssOLSess.ssOLVersion > 14 Then
                            If blnHold = True Then
                                .ssOLSaveItemO()
                            Else
                                .ssOLSendItemO()
                            End If
                        Else
                            Dim blnResolvedOK As Boolean = .ssOLResolveItemO()
                            If blnResolvedOK = True Then
                                If blnHold = True Then
                                    .ssOLSaveItemO()
                                Else
                                    .ssOLSendItemO()
                                End If
                            Else
                                .ssOLSaveItemO()
                            End If
                        End If
                        If blnShowItem Then ' 01/08/2019 10.87 now only shows a message item if flagged to
                            .ssOLShowItemO()
                        Else
                            .ssReleaseItemO()
                        End If
                        objSSOLMessage = Nothing
                        If strDebugLogFile <> "" Then
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage Save & Purge OK")
                        End If
                    End If
                End With
' Reached by normal fall-through and by every GoTo above, including the "Old" exit, where
' objSSOLMessage may never have been created.
EndsOfSend:
                If strResult = "Old" Then
                Else
                    ' Any error text held by the session replaces the result, even "OK", so a send
                    ' the wrapper reported as failed is logged with that text.
                    If mssOLSess.ssOLError <> "" Then strResult = mssOLSess.ssOLError()
                End If
                ' A session that was already open, or is being reused, is kept and its inbox
                ' shown. Otherwise it is dropped and a collection is forced, so the released
                ' wrapper objects are finalised now rather than at some later collection.
                If blnOlWasOpen Then
                    If blnLeaveOLOpen = False Then
                        mssOLSess.ssOLDisplayDrafts()
                    Else
                        mssOLSess.ssOLDisplayInbox()
                    End If
                Else
                    mssOLSess = Nothing
                    GC.Collect()
                End If
                objSSOLMessage = Nothing
                ' The last message of a batch always drops the session, even when it was kept
                ' above, so the next batch starts a new one.
                If blnLastMessage Then
                    mssOLSess = Nothing
                    GC.Collect()
                End If

            ElseIf strMethod = "R" Then 'MapiMail - Redemption
                ' The Redemption route mirrors the O route step for step but calls the R-suffixed
                ' wrapper methods. It shares the same session field, the batch flags and the
                ' cleanup rules.
                Dim blnLeaveOLOpen As Boolean = True
                Dim blnAddedRecip As Boolean
                Dim blnOKSoFar As Boolean
                ' Same first-message rule as the O route: a new session is created and its version
                ' checked only here.
                If blnFirstMessage = True OrElse mssOLSess Is Nothing Then
                    mssOLSess = New ssOLSession
                    mssOLSess.ssOLStartSession("")
                    blnOlWasOpen = mssOLSess.ssOLWasOpen()
                    intOlVersion = mssOLSess.ssOLVersion()
                    If intOlVersion < 14 Then
                        strResult = "Old"
                        GoTo EndOfRedemption
                    End If
                Else
                    blnOlWasOpen = True
                End If
                objSSOLMessage = New ssOLMessage
                If strDebugLogFile <> "" Then
                    AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage New ssOLMessage OK")
                End If
                With objSSOLMessage
                    Dim blnAnonFound As Boolean
                    If strMultiple IsNot Nothing Then
                        Dim intNoOfRecips As Short = strMultiple.GetUpperBound(0)
                        For intRecipCount As Short = 0 To intNoOfRecips
                            If strAnonymous(intRecipCount) = "N" Then blnAnonFound = True
                        Next
                    End If
                    If blnAnonFound Then
                        If blnHTML Then
                            strBody += "<P><P><h5>" & strGDPRAddition & "</h5></P>"
                        Else
                            strBody += vbCrLf & vbCrLf & strGDPRAddition
                        End If
                    End If
                    ' A failed create skips straight to the end of the With block, and the label
                    ' below may replace the text with the session's error.
                    If .ssOLCreateItemR(strSubject, strBody, blnHTML, False) = False Then
                        strResult = "Failed to create item"
                    Else
                        If strDebugLogFile <> "" Then
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLCreateItem OK")
                        End If
                        If strMultiple Is Nothing Then
                            ' Same blank-strTo rule as the O route: a shown item may have no To
                            ' line.
                            If strTo <> "" Or blnShowItem = False Then
                                blnAddedRecip = .ssOLAddRecipR(strTo, ssOLRecipType.rtRecip)
                                If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndOfRedemption
                            End If
                        Else
                            Dim intNoOfRecips As Short = strMultiple.GetUpperBound(0)
                            For intRecipCount As Short = 0 To intNoOfRecips
                                blnAddedRecip = .ssOLAddRecipR(strMultiple(intRecipCount), ssOLRecipType.rtRecip)
                                If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndOfRedemption
                            Next
                        End If
                        If strDebugLogFile <> "" Then
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAddRecip OK: " & strTo)
                        End If
                        If strCC <> "" Then
                            blnAddedRecip = .ssOLAddRecipR(strCC, ssOLRecipType.rtCC)
                            If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndOfRedemption
                        End If
                        If strBCC <> "" Then
                            blnAddedRecip = .ssOLAddRecipR(strBCC, ssOLRecipType.rtBCC)
                            If blnAddedRecip = False Then strResult = "Failed to add recipient" : GoTo EndOfRedemption
                        End If
                        If strAttachmentOne > "" Then
                            If ssFileExists(strAttachmentOne) Then
                                strShortFileName = ssFileName(strAttachmentOne, False)
                                blnOKSoFar = .ssOLAttachFileR(strAttachmentOne, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndOfRedemption
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileOne OK: " & strAttachmentOne)
                            End If
                        End If
                        If strAttachmentTwo > "" Then
                            If ssFileExists(strAttachmentTwo) Then
                                strShortFileName = ssFileName(strAttachmentTwo, False)
                                blnOKSoFar = .ssOLAttachFileR(strAttachmentTwo, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndOfRedemption
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileTwo OK: " & strAttachmentTwo)
                            End If
                        End If
                        If strAttachmentThree > "" Then
                            If ssFileExists(strAttachmentThree) Then
                                strShortFileName = ssFileName(strAttachmentThree, False)
                                blnOKSoFar = .ssOLAttachFileR(strAttachmentThree, strShortFileName)
                                If blnOKSoFar = False Then strResult = "Failed to add attachment" : GoTo EndOfRedemption
                            End If
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage ssOLAttachFileThree OK: " & strAttachmentThree)
                            End If
                        End If
                        If strAttachmentArray IsNot Nothing Then
                            Dim intLoop As Short
                            For intLoop = 0 To strAttachmentArray.Length - 1
                                If ssFileExists(strAttachmentArray(intLoop)) Then
                                    strShortFileName = ssFileName(strAttachmentArray(intLoop), False)
                                    Dim blnAttachedOK = .ssOLAttachFileR(strAttachmentArray(intLoop), strShortFileName)
                                    If blnAttachedOK = False Then strResult = "Failed to add attachment" : GoTo EndOfRedemption
                                End If
                            Next
                            If strDebugLogFile <> "" Then
                                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage strAttachmentArray OK: " & strAttachmentArray(0))
                            End If
                        End If
                        ' Same version rule as the O route, with resolution needed only when the
                        ' session reports exactly 14.
                        If mssOLSess.ssOLVersion > 14 Then
                            If blnHold = True Then
                                .ssOLSaveItemR()
                            Else
                                .ssOLSendItemR()
                            End If
                        Else
                            Dim blnResolvedOK As Boolean = .ssOLResolveItemR()
                            If blnResolvedOK = True Then
                                If blnHold = True Then
                                    .ssOLSaveItemR()
                                Else
                                    .ssOLSendItemR()
                                End If
                            Else
                                .ssOLSaveItemR()
                            End If
                        End If
                        ' Either shows the item or releases it, never both.
                        If blnShowItem Then
                            .ssOLShowItemR()
                        Else
                            .ssReleaseItemR()
                        End If
                        objSSOLMessage = Nothing
                        If strDebugLogFile <> "" Then
                            AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage Save & Purge OK")
                        End If
                    End If
                End With
' Both normal completion and every failure jump in the Redemption route end here.
EndOfRedemption:
                If strResult = "Old" Then
                Else
                    ' The session error overrides every result except "Old", matching the O route.
                    If mssOLSess.ssOLError <> "" Then strResult = mssOLSess.ssOLError()
                End If
                ' A session that was not open before this call is dropped after this one message,
                ' so the next call starts a new one.
                If blnOlWasOpen Then
                    If blnLeaveOLOpen = False Then
                        mssOLSess.ssOLDisplayDrafts()
                    Else
                        mssOLSess.ssOLDisplayInbox()
                    End If
                Else
                    mssOLSess = Nothing
                    GC.Collect()
                End If
                objSSOLMessage = Nothing
                If blnLastMessage Then
                    mssOLSess = Nothing
                    GC.Collect()
                End If

            End If


            ' Builds the attachment text for the log row from the three named paths joined by "
            ' AND ". For example, "C:\a.pdf", "" and "C:\c.pdf" give "C:\a.pdf AND C:\c.pdf". The
            ' text lists what was passed in, not what was found on disk.
            strAttachments = ""
            If strAttachmentOne <> "" Then
                If strAttachmentTwo <> "" Then
                    strAttachments = strAttachmentOne & " AND " & strAttachmentTwo
                Else
                    strAttachments = strAttachmentOne
                End If
            End If
            If strAttachmentThree <> "" Then
                strAttachments = strAttachments & " AND " & strAttachmentThree
            End If
            ' Above 255 characters, the same summary is rebuilt from the ssFileName(path, True)
            ' value of each path instead of the full path, keeping the order and separators. The
            ' rebuilt text is not checked against the limit again.
            If Len(strAttachments) > 255 Then
                strAttachments = ""
                If strAttachmentOne <> "" Then
                    If strAttachmentTwo <> "" Then
                        strAttachments = ssFileName(strAttachmentOne, True) & " AND " & ssFileName(strAttachmentTwo, True)
                    Else
                        strAttachments = ssFileName(strAttachmentOne, True)
                    End If
                End If
                If strAttachmentThree <> "" Then
                    strAttachments = strAttachments & " AND " & ssFileName(strAttachmentThree, True)
                End If
            End If
            ' Array entries are added after the named ones as ssFileName(path, False) values.
            ' Blank entries are skipped, and " AND " goes in only when the summary already has
            ' text.
            If strAttachmentArray IsNot Nothing Then
                Dim intLoop As Short
                For intLoop = 0 To strAttachmentArray.Length - 1
                    If strAttachmentArray(intLoop) <> "" Then
                        strShortFileName = ssFileName(strAttachmentArray(intLoop), False)
                        If strAttachments = "" Then
                            strAttachments &= strShortFileName
                        Else
                            strAttachments &= " AND " & strShortFileName
                        End If
                    End If
                Next
            End If

        Catch err As System.Exception
            ' The error text becomes both the return value and the logged result. The debug file
            ' gets it only when a path was given.
            strResult = "FenbeNix Common error in 'SendAndLogMessage' (" & err.Message & ")"
            If strDebugLogFile <> "" Then
                AddToFile(strDebugLogFile, Format(DateTime.Now, "dd/MM/yy HH:mm") & " SendAndLogMessage Error " & strResult)
            End If
        Finally
            ' The last message and client, sent or not, are released here with the attachment files.
            If objMiMessage IsNot Nothing Then objMiMessage.Attachments.Dispose() : objMiMessage.Dispose()
            ' The SMTP client is disposed here too, so an exception part-way through a send does
            ' not leave it open.
            If objSmtpMail IsNot Nothing Then objSmtpMail.Dispose()
            ' Logging runs in Finally, so every route and every outcome attempts a log row.
            ' LogMessage reports its own failure only through its Boolean, which is not read here,
            ' so a logging failure never changes strResult.
            LogMessage(strConnectString, strAppTitle, intMessageID, strMethod, strSubject, strBody, _
                        strSendUser, dtSendDateTime, strResult, _
                        strTo, strCC, strBCC, strAttachments, blnAccessDB)
        End Try

        ' Reached after Finally, so the caller gets the same text that was written to the log.
        Return strResult

    End Function

    ''' <summary>
    ''' Returns True only when the adapter's Update reports exactly one row written. Any exception,
    ''' from opening the connection to the insert, is swallowed and gives False.
    ''' </summary>
    Public Shared Function LogMessage(ByVal strConnectString As String, _
                                        ByVal strAppTitle As String, ByVal intMessageID As Integer, _
                                        ByVal strMethod As String, ByVal strSubject As String, _
                                        ByVal strBody As String, ByVal strSendUser As String, _
                                        ByVal dtSendDateTime As DateTime, ByVal strResult As String, _
                                        ByVal strTo As String, _
                                        Optional ByVal strCC As String = "", Optional ByVal strBCC As String = "", _
                                        Optional ByVal strAttachment As String = "", _
                                        Optional ByVal blnAccessDB As Boolean = False) As Boolean

        Dim blnSuccess As Boolean = False
        Dim strSQL As String = ""
        Dim sqlInsert As SqlConnection = Nothing
        Dim oleInsert As OleDbConnection = Nothing
        Dim intCreateSuccess As Integer
        Dim objInsertRow As DataRow
        Dim blnOlNew As Boolean = False

        ' The app title picks the log table. The "Janice" table uses different column names and
        ' its own filter column. A title not listed leaves strSQL as only the WHERE clause added
        ' below, so the fill fails and the method returns False.
        Select Case strAppTitle
            Case "Results Processor"
                strSQL = "SELECT * FROM TblMessagingLog"
            Case "Taltavel Extra", "FenbeNix"
                strSQL = "SELECT * FROM PCSDBA.D_MESSAGING_LOG"
            Case "Phoenix Trader"
                strSQL = "SELECT * FROM PCSDBA.D_MESSAGING_LOG"
            Case "Membership Management"
                strSQL = "SELECT * FROM SSDBA_D_MessagingLog"
            Case "Janice"
                strSQL = "SELECT * FROM dbo.S_MessagingLog"
                strSQL += " WHERE MessagingID = 0"
                blnOlNew = True
        End Select
        If blnOlNew = False Then
            ' The ID filter is added for every table except the "Janice" one, whose filter was set
            ' above with its own column name.
            strSQL += " WHERE MESSAGING_ID = 0"
        End If

        Try
            ' blnAccessDB picks OLE DB or SQL Server for both the connection and the adapter
            ' classes below.
            If blnAccessDB = True Then
                oleInsert = New OleDbConnection
                oleInsert.ConnectionString = strConnectString
                oleInsert.Open()
            Else
                sqlInsert = New SqlConnection
                sqlInsert.ConnectionString = strConnectString
                sqlInsert.Open()
            End If
            If blnAccessDB = True Then
                Dim strsqlSelect As String = strSQL
                Dim cmdMiMessage As OleDbCommand
                cmdMiMessage = New OleDbCommand(strsqlSelect, oleInsert)

                Dim daMiMessage As New OleDbDataAdapter
                Dim dsMiMessage As New DataSet("dsLookup")

                daMiMessage.SelectCommand = cmdMiMessage
                ' The fill loads the table's column schema so the new row has the right columns.
                ' Rows loaded by the fill stay Unchanged, so Update writes only the row added
                ' below.
                daMiMessage.Fill(dsMiMessage, "Insert")

                ' Not referenced again, but building it attaches it to the adapter, which lets
                ' Update generate the INSERT from the select.
                Dim cbMiMessage As New OleDbCommandBuilder(daMiMessage)

                'We now work with the insert row in the Messaging Log
                Using sqlInsert
                    With dsMiMessage
                        ' A row from NewRow is added to the table, which marks it Added so Update
                        ' inserts it.
                        objInsertRow = .Tables(0).NewRow
                        .Tables(0).Rows.Add(objInsertRow)
                        With objInsertRow
                            ' Optional columns are set only when non-blank, so blank CC, BCC or
                            ' attachment values reach the table as DBNull.
                            .Item("MESSAGE_ID") = intMessageID
                            .Item("SEND_METHOD") = strMethod
                            .Item("MESSAGE_SUBJECT") = strSubject
                            .Item("MESSAGE_BODY") = strBody
                            If strAttachment <> "" Then .Item("MESSAGE_ATTACHMENT") = strAttachment
                            .Item("SEND_USER") = strSendUser
                            .Item("SEND_DATE") = dtSendDateTime
                            .Item("MESSAGE_RESULT") = strResult
                            .Item("RECIPIENT_TO") = strTo
                            If strCC <> "" Then .Item("RECIPIENT_CC") = strCC
                            If strBCC <> "" Then .Item("RECIPIENT_BCC") = strBCC
                        End With
                    End With
                    ' Update returns how many rows it wrote, and that count decides the method's
                    ' result below.
                    intCreateSuccess = daMiMessage.Update(dsMiMessage, "Insert")
                End Using
                daMiMessage = Nothing
                dsMiMessage = Nothing
                oleInsert.Close()
            Else
                Dim strsqlSelect As String
                strsqlSelect = strSQL
                Dim cmdMiMessage As SqlCommand
                cmdMiMessage = New SqlCommand(strsqlSelect, sqlInsert)

                Dim daMiMessage As New SqlDataAdapter
                Dim dsMiMessage As New DataSet("dsInsert")

                daMiMessage.SelectCommand = cmdMiMessage
                daMiMessage.Fill(dsMiMessage, "Insert")

                ' Same role as the OLE DB builder: it exists only so Update can produce the
                ' INSERT.
                Dim cbMiMessage As New SqlCommandBuilder(daMiMessage)

                'We now work with the insert row in the Messaging Log
                Using sqlInsert
                    With dsMiMessage
                        objInsertRow = .Tables(0).NewRow
                        .Tables(0).Rows.Add(objInsertRow)
                        With objInsertRow
                            ' The "Janice" table is filled with its own column names and has no
                            ' message ID set, so intMessageID is not stored there.
                            If blnOlNew Then ' new more generic table
                                .Item("SendMethod") = strMethod
                                .Item("MessageSubject") = strSubject
                                .Item("MessageBody") = strBody
                                If strAttachment <> "" Then .Item("MessageAttachment") = strAttachment
                                .Item("SendUser") = strSendUser
                                .Item("SendDate") = dtSendDateTime
                                .Item("MessageResult") = strResult
                                .Item("RecipientTo") = strTo
                                If strCC <> "" Then .Item("RecipientCC") = strCC
                                If strBCC <> "" Then .Item("RecipientBCC") = strBCC
                            Else 'old table
                                .Item("MESSAGE_ID") = intMessageID
                                .Item("SEND_METHOD") = strMethod
                                .Item("MESSAGE_SUBJECT") = strSubject
                                .Item("MESSAGE_BODY") = strBody
                                If strAttachment <> "" Then .Item("MESSAGE_ATTACHMENT") = strAttachment
                                .Item("SEND_USER") = strSendUser
                                .Item("SEND_DATE") = dtSendDateTime
                                .Item("MESSAGE_RESULT") = strResult
                                .Item("RECIPIENT_TO") = strTo
                                If strCC <> "" Then .Item("RECIPIENT_CC") = strCC
                                If strBCC <> "" Then .Item("RECIPIENT_BCC") = strBCC
                            End If
                        End With
                    End With
                    intCreateSuccess = daMiMessage.Update(dsMiMessage, "Insert")
                End Using
                daMiMessage = Nothing
                dsMiMessage = Nothing
                sqlInsert.Close()
            End If
            ' Any count other than 1, including 0, leaves the result False.
            If intCreateSuccess = 1 Then
                blnSuccess = True
            End If
        Catch
        End Try

        Return blnSuccess


    End Function
    '29/04/2019 10.25: Included to retrieve the Redemption Version to ensure this will actually work for new Components
    Public Shared Function GetReferencedRedemptionVersion() As String
        ' Returns an empty string when no referenced assembly matches any of the three names. When
        ' more than one matches, the last one listed wins.
        Dim strReturn As String = ""
        Dim objExecutingApp As Assembly
        Dim objAssembly As AssemblyName
        objExecutingApp = [Assembly].GetExecutingAssembly()
        ' GetReferencedAssemblies lists references recorded in this assembly's metadata, so the
        ' version is the one this code was built against, not the one loaded at run time.
        For Each objAssembly In objExecutingApp.GetReferencedAssemblies()
            ' Look for the referenced Redemption assembly by its known names.
            Select Case objAssembly.Name.ToString()
                Case "Interop.Redemption", "SafeOutlook Library", "Redemption Outlook and MAPI COM Library"
                    strReturn = objAssembly.Version.ToString
            End Select
        Next
        If strReturn <> "" Then
            ' The full dotted version is cut down to the text from ssLeftOfChar and
            ' ssBetweenTwoChars, joined by a single dot.
            strReturn = ssLeftOfChar(strReturn, ".") & "." & ssBetweenTwoChars(strReturn, ".")
        End If
        Return strReturn
    End Function

End Class
