' Outlook automation happens here in two classes. ssOLSession attaches to a running Outlook or
' starts one, logs on to the MAPI namespace and records the major version. It also shows folders,
' triggers send/receive, quits Outlook and exports calendar appointments to a DataTable.
' ssOLMessage builds one mail item at a time: the methods ending in O work on the Outlook MailItem
' directly, and those ending in R work through a Redemption SafeMailItem wrapping it. Both classes
' share golSess, golNamespace and gstrError, so ssOLStartSession has to succeed before anything
' else, and a Create method of the matching family has to run before its other item methods.
' Failures are reported by returning False with a message left in gstrError rather than by
' throwing.
Imports OL = Microsoft.Office.Interop.Outlook

Public Class ssOLSession

    ''' <summary>
    ''' Major Outlook version parsed in ssOLStartSession, for example 16 from a version string
    ''' beginning "16."; it stays 0 if start-up fails before parsing, and ssOLPurgeMessages branches
    ''' on it.
    ''' </summary>
    Dim mintOLVer As String
    ''' <summary>
    ''' True when an already running Outlook was attached, False when this class launched it;
    ''' exposed through ssOLWasOpen.
    ''' </summary>
    Dim mblnOutlookWasOpen As Boolean

    ''' <summary>
    ''' Returns True only when attaching or launching, logging on and parsing the version all
    ''' succeed; an empty strProfile logs on without naming a profile, and each failure is written
    ''' both to gstrError and to the debug log.
    ''' </summary>
    Public Function ssOLStartSession(Optional strProfile As String = "") As Boolean
        Dim blnRetVal As Boolean = False
        Dim strTask As String = "ssMailUtils.ssOLSession.ssOLStartSession"
        ' debug stuff
        Dim strDebugFName As String = FenbeNix.Net.ssOpSysServices.ssFolderMyDocuments(False) & "\PX_Outlook_Debug.txt"
        If Not FenbeNix.Net.ssFileServices.ssFileExists(strDebugFName) Then
            FenbeNix.Net.ssFileServices.ssCreateFile(strDebugFName)
        End If
        ' Reset on every call so values from an earlier session do not survive a failed start; the
        ' was-open flag is assumed True until attaching fails.
        mintOLVer = 0
        mblnOutlookWasOpen = True
        gstrError = ""
        Try
            'set up outlook session and namespace
            Try
                ' GetObject with no path attaches to an Outlook instance that is already running
                ' and raises when none is.
                golSess = GetObject(, "Outlook.Application")
            Catch exAct As Exception
                ' Only an exception whose text matches this message, in any letter case, leads to
                ' launching a new instance; for any other failure the next step runs against
                ' whatever golSess already holds, and if that fails the outer handler replaces
                ' gstrError.
                If exAct.Message.ToUpper = "CANNOT CREATE ACTIVEX COMPONENT." Then
                    golSess = CreateObject("Outlook.Application")
                    mblnOutlookWasOpen = False
                Else
                    gstrError = "Error creating Outlook session (in ssMailUtils.ssOLSession.ssOLStartSession):" & exAct.Message
                    FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugFName, gstrError)
                End If
            End Try
            golNamespace = golSess.GetNamespace("MAPI")
            If strProfile = "" Then
                golNamespace.Logon()
            Else
                golNamespace.Logon(strProfile)
            End If

            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugFName, "Outlook version: " & golSess.Version)
            ' The text left of the first dot becomes the major version, so "16.0.0.1234" gives 16;
            ' a non-numeric part throws into the outer handler and the method returns False even
            ' though logon already happened.
            mintOLVer = Convert.ToInt32(FenbeNix.Net.ssStrings.ssLeftOfChar(golSess.Version, "."))
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssMailUtils.ssOLSession.ssOLStartSession:" & exTask.Message
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugFName, gstrError)
        End Try
        Return blnRetVal
    End Function
    ''' <summary>
    ''' Flushes outgoing mail: Redemption's MAPIUtils delivers and cleans up, then a
    ''' version-specific send/receive follows; versions not listed, such as 15 or 0, skip that step
    ''' and still return True.
    ''' </summary>
    Public Function ssOLPurgeMessages() As Boolean
        Dim blnRetVal As Boolean = False

        Try
            Dim oMessagePurger As New Redemption.MAPIUtils
            oMessagePurger.DeliverNow()
            oMessagePurger.Cleanup()

            ' For versions 9 to 12 a command bar control is looked up by ID on the active explorer
            ' and executed; with no explorer window open, this throws and the method returns
            ' False.
            Dim oExplorer As Object = golSess.ActiveExplorer
            Dim oC As Object
            Select Case mintOLVer
                Case 9, 10
                    oC = oExplorer.CommandBars.FindControl(1, 5488)
                    oC.Execute()
                Case 11
                    oC = oExplorer.CommandBars.FindControl(1, 7095)
                    oC.Execute()
                Case 12
                    oC = oExplorer.CommandBars.FindControl(1, 7095)
                    oC.Execute()
                Case 14, 16
                    ' Passing False asks Outlook to run send/receive without showing its progress
                    ' dialog.
                    golNamespace.SendAndReceive(False)
            End Select
            blnRetVal = True
        Catch exOL As Exception
            ' gstrError is written only when Err reports a nonzero number; otherwise the False
            ' result arrives with gstrError unchanged.
            If Err.Number Then
                gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLSession.ssOLPurgeMessages)"
            End If
        End Try
        Return blnRetVal

    End Function
    Public Function ssOLDisplayDrafts() As Boolean
        ' The success path returns True before reaching L0, so the label runs only after an error
        ' and then returns False.
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        'display the Drafts folder if there are not items showing
        If golSess.Explorers.Count = 0 Then
            ' Explorers.Count counts open Outlook main windows, so a folder window is opened only
            ' when none exists and existing windows are left alone.
            Dim objDrafts As Object = golNamespace.GetDefaultFolder(OL.OlDefaultFolders.olFolderDrafts)
            objDrafts.Display()
        End If
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLSession.ssOLDisplayDrafts)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLDisplayInbox() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        'display the inbox folder if there are not items showing
        If golSess.Explorers.Count = 0 Then
            ' Same rule as ssOLDisplayDrafts, opening the Inbox instead.
            Dim objInbox As Object = golNamespace.GetDefaultFolder(OL.OlDefaultFolders.olFolderInbox)
            objInbox.Display()
        End If
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLSession.ssOLDisplayInbox)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLEndSession() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        ' Quit closes Outlook whether or not this session launched it; callers can read
        ' ssOLWasOpen before calling to tell the two cases apart.
        golSess.Quit()
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLSession.ssOLEndSession)"
        End If
        Return blnRetVal
    End Function

    ''' <summary>
    ''' Setters of these three properties discard assignments; the values come only from
    ''' ssOLStartSession and from the shared error text.
    ''' </summary>
    Public Property ssOLVersion As Integer
        Get
            Return CInt(mintOLVer)
        End Get
        Set(value As Integer)

        End Set
    End Property
    Public Property ssOLError As String
        Get
            ' Because gstrError is shared, this shows the latest error from any method of either
            ' class, not only from this instance.
            Return gstrError
        End Get
        Set(value As String)

        End Set
    End Property
    Public Property ssOLWasOpen As Boolean
        Get
            Return mblnOutlookWasOpen
        End Get
        Set(value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Builds a table with START, END, SUBJECT and BODY columns for appointments starting from
    ''' dtDateFrom up to the end of the dtDateTo day, read from the user's own calendar or from
    ''' another user's shared calendar; exceptions here are not caught and reach the caller.
    ''' </summary>
    Public Function ssOLGetAppointments(dtDateFrom As Date, dtDateTo As Date, blnSharedByOtherUser As Boolean, strOtherUser As String) As DataTable
        Dim objRet As New DataTable
        Dim objAppt As OL.AppointmentItem
        Dim objAppts As OL.Items
        Dim objRecip As OL.Recipient
        Dim objFolder As OL.Folder
        ' Four slots, indexes 0 to 3, are reused for every row; Rows.Add copies them into a new
        ' row and converts the text to each column's type.
        Dim arrValues(3) As String

        'add the columns to the table
        objRet.Columns.Add("START", GetType(Date))
        objRet.Columns.Add("END", GetType(Date))
        objRet.Columns.Add("SUBJECT", GetType(String))
        objRet.Columns.Add("BODY", GetType(String))

        'set up the calendar
        If blnSharedByOtherUser Then
            ' The other user's name is turned into a recipient and then into that user's default
            ' calendar, which requires access to their mailbox.
            objRecip = golNamespace.CreateRecipient(strOtherUser)
            objFolder = golNamespace.GetSharedDefaultFolder(objRecip, OL.OlDefaultFolders.olFolderCalendar)
        Else
            objFolder = golNamespace.GetDefaultFolder(OL.OlDefaultFolders.olFolderCalendar)
        End If
        objAppts = objFolder.Items
        ' Recurring series are expanded into their occurrences, and the collection is narrowed to
        ' the range before the exact check below.
        objAppts.Sort("[Start]")
        objAppts.IncludeRecurrences = True
        ' The filter text uses the general "g" date format, and its upper bound includes an
        ' appointment starting exactly at midnight after dtDateTo. For dtDateTo at midnight of day
        ' D, the loop's strict check then keeps only starts before midnight of day D plus one.
        objAppts = objAppts.Restrict("[Start] >= '" & dtDateFrom.ToString("g") & "' AND [Start] <= '" &
                                     DateAdd(DateInterval.Day, 1, dtDateTo).ToString("g") & "'")
        For Each objAppt In objAppts
            If DateTime.Compare(objAppt.Start, dtDateFrom) >= 0 And
                DateTime.Compare(objAppt.Start, DateAdd(DateInterval.Day, 1, dtDateTo)) < 0 Then
                arrValues(0) = Format(objAppt.Start)
                arrValues(1) = Format(objAppt.End)
                arrValues(2) = objAppt.Subject
                arrValues(3) = objAppt.Body
                objRet.Rows.Add(arrValues)
            End If
        Next

        Return objRet
    End Function

End Class
Public Class ssOLMessage

    ''' <summary>
    ''' MAPI property tags and flag values, assigned at create time and used as indexes and values
    ''' in the SafeMailItem Fields collection.
    ''' </summary>
    Private PR_InetMailOverrideFormat As Object
    Private ENCODING_PREFERENCE As Object
    Private BODY_ENCODING_TEXT_AND_HTML As Object
    Private ENCODING_MIME As Object
    Private PR_MSG_EDITOR_FORMAT As Object
    Private EDITOR_FORMAT_PLAINTEXT As Object
    Private EDITOR_FORMAT_HTML As Object

    ''' <summary>
    ''' The current message; each Create call replaces these references, so one instance handles one
    ''' message at a time.
    ''' </summary>
    Dim iOLmi As OL.MailItem
    Dim iRDsmi As Redemption.SafeMailItem

    ''' <summary>
    ''' Creates the Outlook item, wraps it in a SafeMailItem and, for HTML, sets the two MAPI
    ''' properties; the combined flags are &amp;H20000 Or &amp;H40000 Or &amp;H100000, which gives
    ''' &amp;H160000.
    ''' </summary>
    Public Function ssOLCreateItemR(strSubject As String, strBody As String, blnHTML As Boolean,
                                    Optional blnNoSave As Boolean = False) As Boolean
        On Error GoTo L0
        ' set some constants so it is easier to change encoding 
        PR_InetMailOverrideFormat = &H59070003
        ENCODING_PREFERENCE = &H20000
        BODY_ENCODING_TEXT_AND_HTML = &H100000
        ENCODING_MIME = &H40000
        PR_MSG_EDITOR_FORMAT = &H59090003
        EDITOR_FORMAT_PLAINTEXT = 1
        EDITOR_FORMAT_HTML = 2
        Dim blnRetVal As Boolean = False

        iOLmi = golSess.CreateItem(OL.OlItemType.olMailItem)
        iRDsmi = CreateObject("Redemption.SafeMailItem")
        With iOLmi
            .Subject = strSubject
            If blnHTML Then
                .HTMLBody = strBody
            Else
                .Body = strBody
            End If
        End With
        ' Subject and body are set on the Outlook item before wrapping; later R methods act only
        ' through iRDsmi.
        iRDsmi.Item = iOLmi    'connect items
        With iRDsmi
            If blnHTML Then
                .Fields(PR_InetMailOverrideFormat) = ENCODING_PREFERENCE Or ENCODING_MIME Or BODY_ENCODING_TEXT_AND_HTML
                .Fields(PR_MSG_EDITOR_FORMAT) = EDITOR_FORMAT_HTML
            End If
            ' With blnNoSave True the item stays unsaved here, but adding a recipient or
            ' attachment saves it anyway.
            If Not blnNoSave Then .Save()
        End With
        Return True

L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLCreateItem)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLAddRecipR(strRecipName As String, intRecipType As ssOLRecipType) As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        ' The enum value is assigned as the recipient type, and the whole item is saved after each
        ' recipient is added.
        Dim oRecip As Redemption.SafeRecipient = iRDsmi.Recipients.Add(strRecipName)
        oRecip.Type = intRecipType
        iRDsmi.Save()
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLAddRecip)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLAttachFileR(strFileName As String, strAttName As String) As Boolean
        Dim blnRetVal As Boolean
        On Error GoTo L0

        ' An empty file name returns False without raising, so gstrError keeps its previous text.
        If strFileName <> "" Then
            blnRetVal = False
            If strAttName <> "" Then
                iRDsmi.Attachments.Add(strFileName, OL.OlAttachmentType.olByValue, , strAttName)
            Else
                ' Without a display name, the full path is used as the attachment's name;
                ' olByValue stores a copy of the file in the message.
                iRDsmi.Attachments.Add(strFileName, OL.OlAttachmentType.olByValue, , strFileName)
            End If
            iRDsmi.Save()
            Return True
        End If
        Return blnRetVal
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLAttachFile)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLDeleteItemR() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        iRDsmi.Delete()
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLDeleteItem)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLResolveItemR() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        ' True reports only that ResolveAll did not raise; its own result is not examined, so
        ' unresolved names do not change the return value.
        iRDsmi.Recipients.ResolveAll()
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLResolveItem)"
        End If
        Return blnRetVal
    End Function

    Public Function ssOLSaveItemR() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        iRDsmi.Save()
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLSaveItem)"
        End If
        Return blnRetVal
    End Function
    Public Function ssOLSendItemR() As Boolean
        On Error GoTo L0
        Dim blnRetVal As Boolean = False

        iRDsmi.Send()    'this item will send and go to the sent items folder
        Return True
L0:
        If Err.Number Then
            gstrError = "Error1-" & Err.Number & ":" & Err.Description & " (in ssMailUtils.ssOLMessage.ssOLSendItem)"
        End If
        Return blnRetVal
    End Function
    Public Function ssReleaseItemR() As Boolean
        Dim blnRetVal As Boolean = True
        Try
            ' ReleaseComObject returns the remaining reference count, so any nonzero count leaves
            ' the result False. An exception, for example before any item was created, also gives
            ' False. Each object is released in its own Try, so the second release runs even when
            ' the first fails.
            If System.Runtime.InteropServices.Marshal.ReleaseComObject(iOLmi) Then
                blnRetVal = False
            End If
        Catch exObj As Exception
            blnRetVal = False
        End Try
        Try
            If System.Runtime.InteropServices.Marshal.ReleaseComObject(iRDsmi) Then
                blnRetVal = False
            End If
        Catch exObj2 As Exception
            blnRetVal = False
        End Try
        Return blnRetVal
    End Function
    ''' <summary>
    ''' Same steps as ssOLCreateItemR without the Redemption wrapper and without the HTML MAPI
    ''' properties; the item is saved through the Outlook object model.
    ''' </summary>
    Public Function ssOLCreateItemO(strSubject As String, strBody As String, blnHTML As Boolean,
                                    Optional blnNoSave As Boolean = False) As Boolean
        Dim blnRetVal As Boolean = False
        Try
            ' set some constants so it is easier to change encoding 
            PR_InetMailOverrideFormat = &H59070003
            ENCODING_PREFERENCE = &H20000
            BODY_ENCODING_TEXT_AND_HTML = &H100000
            ENCODING_MIME = &H40000
            PR_MSG_EDITOR_FORMAT = &H59090003
            EDITOR_FORMAT_PLAINTEXT = 1
            EDITOR_FORMAT_HTML = 2

            iOLmi = golSess.CreateItem(OL.OlItemType.olMailItem)
            With iOLmi
                .Subject = strSubject
                If blnHTML Then
                    .HTMLBody = strBody
                Else
                    .Body = strBody
                End If
                If Not blnNoSave Then .Save()
            End With
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLCreateItemO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLAddRecipO(strRecipName As String, intRecipType As ssOLRecipType) As Boolean
        Dim blnRetVal As Boolean = False
        Try
            ' Each added recipient saves the Outlook item immediately, as in the R variant.
            Dim objRecip As OL.Recipient = iOLmi.Recipients.Add(strRecipName)
            objRecip.Type = intRecipType
            iOLmi.Save()
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLAddRecipO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLAttachFileO(strFileName As String, strAttName As String) As Boolean
        Dim blnRetVal As Boolean = False
        Try
            ' An empty file name returns False with no error recorded.
            If strFileName <> "" Then
                If strAttName <> "" Then
                    iOLmi.Attachments.Add(strFileName, OL.OlAttachmentType.olByValue, , strAttName)
                Else
                    iOLmi.Attachments.Add(strFileName, OL.OlAttachmentType.olByValue, , strFileName)
                End If
                iOLmi.Save()
                blnRetVal = True
            End If
        Catch exTask As Exception
            gstrError = "Error in ssOLAttachFileO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLDeleteItemO() As Boolean
        Dim blnRetVal As Boolean = False
        Try
            iOLmi.Delete()
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLDeleteItemO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLResolveItemO() As Boolean
        Dim blnRetVal As Boolean = False
        Try
            ' As in ssOLResolveItemR, True means only that no exception occurred.
            iOLmi.Recipients.ResolveAll()
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLResolveItemO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLSaveItemO() As Boolean
        Dim blnRetVal As Boolean = False
        Try
            iOLmi.Save()
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLSaveItemO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssOLSendItemO() As Boolean
        Dim blnRetVal As Boolean = False
        Try
            iOLmi.Send()    'this item will send and go to the sent items folder
            blnRetVal = True
        Catch exTask As Exception
            gstrError = "Error in ssOLSendItemO:" & exTask.Message
        End Try
        Return blnRetVal
    End Function
    Public Function ssReleaseItemO() As Boolean
        Dim blnRetVal As Boolean = True
        Try
            ' AndAlso skips the release when iOLmi is Nothing or not a COM object, and in that
            ' case the method returns True.
            If System.Runtime.InteropServices.Marshal.IsComObject(iOLmi) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(iOLmi) Then
                blnRetVal = False
            End If
        Catch exTask As Exception
            gstrError = "Error in ssReleaseItemO:" & exTask.Message
            blnRetVal = False
        End Try

        Return blnRetVal
    End Function
    Public Sub ssOLShowItemO()
        Try
            ' Display opens the item in its own window; as a Sub it reports failure only through
            ' gstrError.
            iOLmi.Display()
        Catch exTask As Exception
            gstrError = "Error1:" & exTask.Message & " (in ssOLShowItemO)"
        End Try
    End Sub
    Public Sub ssOLShowItemR()
        Try
            ' Same as ssOLShowItemO, acting on the Redemption wrapper.
            iRDsmi.Display()
        Catch exTask As Exception
            gstrError = "Error1:" & exTask.Message & " (in ssOLShowItemR)"
        End Try
    End Sub

End Class
