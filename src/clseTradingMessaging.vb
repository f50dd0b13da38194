''' <summary>
''' Sends one document electronically. It checks that the template can be read, renders the document
''' to an XML file in a local folder through clsNewUDO, then uploads that file by SFTP with the
''' connection settings from cETD. Alongside the Boolean return, the ByRef arguments carry back the
''' site URL, the file name, and a message and result text. Each step writes a numbered line to
''' strDebugLogFile, so a failed send can be traced to the step where it stopped.
''' </summary>
Public Class clseTradingMessaging

    ''' <summary>
    ''' Returns True only after a reported upload, or in test mode once the file is rendered. strURL
    ''' is set before the template check. An unreadable template shows a warning and returns False
    ''' before strOutputFile, strMessage and strResult are set.
    ''' </summary>
    Public Shared Function SendDocumentElectronically(ByVal dl As FenbeNix.Common.clsDatabaseLogon, cETD As FenbeNix.Common.clsElectronicTradingDetails, cPXSS As FenbeNix.Common.clsPXSystemSettings, strDT As String, intSeqNo As Integer, strTemplate As String, strDocumentNo As String, blnCancelling As Boolean, strOutputFolder As String, strMyEmail As String, ByRef strURL As String, ByRef strOutputFile As String, ByRef strMessage As String, ByRef strResult As String, ByRef blnUseQuantityAndPriceAsEntered As Boolean, blnTestingDontSend As Boolean, strDebugLogFile As String) As Boolean
        Dim blnReturn As Boolean = False

        'USE CHILL UDO CLASS TO PRINT TO FILE IN GIVEN LOCATION FOR GIVEN GIVEN SETTINGS
        'THEN FTP OVER THE RESULTING FILE USING REBEX NOVA OBJECTS AND THE CONFIG VALUES

        Dim oUDO As clsNewUDO

        Dim intCopies As Integer = 1

        Dim blnAbsFTPPut As Boolean = False
        Dim strFTPFolder As String = ""

        blnAbsFTPPut = cETD.FtpUsePath
        strFTPFolder = cETD.FTPPutFolder
        strURL = cETD.FTPSiteURL

        If FenbeNix.Net.ssFileServices.ssFileAccessible(strTemplate, False) = False Then
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 1: Template inaccessible.")
            MessageBox.Show("The template file (" & strTemplate & ") is not accessible - maybe because of an expired password!" & vbCrLf & "Please ask your IT department to resolve this. It is not a Janice fault.", dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return blnReturn
        Else
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 1: Template access OK.")
        End If

        ' A cancellation gets its own name, so 'PO123' becomes 'PO123_Canx.xml' and does not
        ' overwrite the original file.
        If blnCancelling Then
            strOutputFile = strDocumentNo & "_Canx.xml"
        Else
            strOutputFile = strDocumentNo & ".xml"
        End If

        ' Folder and file name are joined directly, so strOutputFolder must end with a path
        ' separator. The write check only logs and does not stop the send.
        Dim strLocalFileAndLoc As String = strOutputFolder & strOutputFile
        If (FenbeNix.Net.ssFileServices.ssFolderWriteAccessOK(strOutputFolder) = False) Then
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 2: Save folder inaccessible for: " & strLocalFileAndLoc)
        Else
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 2: Save folder access OK for: " & strLocalFileAndLoc)

        End If

        oUDO = New clsNewUDO(dl, "SAVE", strLocalFileAndLoc, strDocumentNo, strDT, intSeqNo, strTemplate, "N", strMyEmail, False, _
                             True, False, 1, False, False, "", Nothing, cPXSS, blnUseQuantityAndPriceAsEntered)

        If oUDO.Print = True Then
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 3: UDO Print OK")
            Dim blnFTP As Boolean

            Dim oSFTP As New FenbeNix.Common.clsSFTP
            oSFTP.FTPSiteURL = cETD.FTPSiteURL
            oSFTP.FTPUsername = cETD.FTPUsername
            oSFTP.FTPPassword = cETD.FTPPassword
            oSFTP.FTPPort = cETD.FTPPort

            blnFTP = False

            ' Test mode skips the upload and returns True without marking the document as printed.
            If blnTestingDontSend Then
                blnFTP = True
                strMessage = "Order would've been sent electronically."
                strResult = "OK"
                blnReturn = True
                FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 4: test routine OK")
            Else

                ' FtpUsePath chooses between FTPPutFolder and an empty remote folder.
                If blnAbsFTPPut Then
                    blnFTP = oSFTP.UploadViaRebexSFTP(strLocalFileAndLoc, strFTPFolder, False)
                Else
                    blnFTP = oSFTP.UploadViaRebexSFTP(strLocalFileAndLoc, "", False)
                End If

                If blnFTP Then
                    ' The document is marked as printed only after the upload reports success, so
                    ' a failed send leaves it unmarked.
                    oUDO.SetDocumentAsPrinted()
                    strMessage = "Order successfully sent electronically."
                    strResult = "OK"
                    blnReturn = True
                    FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 4: SFTP reported success.")

                Else
                    strMessage = "Order failed to send electronically."
                    strResult = "Error sending file by secure FTP: " & oSFTP.ErrorMessage
                    FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 4: SFTP reported failure: " & oSFTP.ErrorMessage)
                End If

            End If
            oSFTP = Nothing

        Else
            FenbeNix.Net.ssLogFiles.AddToFileWithTimestamp(strDebugLogFile, "eTrading Send 3: UDO Print failed with error: " & oUDO.ErrorMessage)
            strMessage = "Order was not generated or sent."
            strResult = "Error printing: " & vbCrLf & oUDO.ErrorMessage
        End If

        oUDO = Nothing

        Return blnReturn
    End Function
End Class
