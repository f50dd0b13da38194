' Prints one address label through Word automation. Callers set Address and Printer, and
' DatabaseLogon for the error caption, before calling PrintWaspLabel. PrintWaspLabel calls
' CreateNewWordDocument to attach to or start Word, add a document and save it in the user temp
' folder. It then shrinks the page to label size, types the address, prints on the chosen printer,
' restores Word's printer, and saves and closes the document. The Word session and document live
' in fields shared by both methods.
Imports Microsoft.Office.Interop

Public Class clsPrinting

    Private mdl As FenbeNix.Common.clsDatabaseLogon
    Private mcAddress As FenbeNix.Common.clsAddress
    Private mstrPrinter As String
    Private mwdSess As Word.Application
    Private mwdDoc As Word.Document

    ''' <summary>
    ''' Returns True once the end is reached. Errors raised by Word automation are not caught here
    ''' and pass to the caller.
    ''' </summary>
    Public Function PrintWaspLabel() As Boolean

        Dim blnDone, blnDelivery As Boolean
        Dim intResult As Integer
        Dim strAddress, strTempFolder, strWordDocument As String

        blnDone = False

        ' Start Word and create a new document
        strTempFolder = FenbeNix.Net.ssOpSysServices.ssFolderUserTemp
        ' The file name is appended to the folder path with no separator added, and the same name
        ' is used on every call.
        strWordDocument = strTempFolder + "Wasp Label.docx"

        ' the document was created so continue with printing
        If CreateNewWordDocument(strWordDocument) = False Then
            MessageBox.Show("Could not create Word document!", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return blnDone
        End If

        ' Change the printer
        Dim strDefaultPrinter As String = mwdSess.ActivePrinter
        ' ActivePrinter belongs to the whole Word application, so the previous printer is kept and
        ' put back after printing.
        mwdSess.ActivePrinter = mstrPrinter

        ' Change the page setup to the proper size, with no margins
        mwdSess.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
        ' Alerts are off around this block so Word raises no prompt for the very small page and
        ' margins. The page is set 5.97 cm high by 3.18 cm wide and then switched to landscape.
        With mwdSess.ActiveDocument.PageSetup
            .HeaderDistance = mwdSess.Application.CentimetersToPoints(0)
            .FooterDistance = mwdSess.Application.CentimetersToPoints(0)
            .TopMargin = mwdSess.Application.CentimetersToPoints(0.3)
            .BottomMargin = mwdSess.Application.CentimetersToPoints(0.3)
            .LeftMargin = mwdSess.Application.CentimetersToPoints(0.13)
            .RightMargin = mwdSess.Application.CentimetersToPoints(0.13)
            .PageHeight = mwdSess.Application.CentimetersToPoints(5.97)
            .PageWidth = mwdSess.Application.CentimetersToPoints(3.18)
            .Orientation = Word.WdOrientation.wdOrientLandscape
        End With
        mwdSess.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsAll

        ' Type in the address line bu line
        With mwdSess.Selection
            ' Each non-empty part gets its own line, and PostCode2 joins PostCode1 on the same
            ' line only when PostCode1 is present. For example, name A, Address1 1 Mill Lane,
            ' PostTown Leeds, PostCode1 LS1 and PostCode2 4AB give four lines: A, 1 Mill Lane,
            ' Leeds, LS1 4AB.
            strAddress = mcAddress.AddressName
            If mcAddress.Address1 <> "" Then strAddress += vbCrLf + mcAddress.Address1
            If mcAddress.Address2 <> "" Then strAddress += vbCrLf + mcAddress.Address2
            If mcAddress.Address3 <> "" Then strAddress += vbCrLf + mcAddress.Address3
            If mcAddress.PostTown <> "" Then strAddress += vbCrLf + mcAddress.PostTown
            If mcAddress.County <> "" Then strAddress += vbCrLf + mcAddress.County
            If mcAddress.PostCode1 <> "" Then
                strAddress += vbCrLf + mcAddress.PostCode1
                If mcAddress.PostCode2 <> "" Then
                    strAddress += " " + mcAddress.PostCode2
                End If
            End If
            If mcAddress.Country <> "" Then strAddress += vbCrLf + mcAddress.Country
            .ParagraphFormat.LineSpacing = 1.0
            .ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            ' An empty paragraph is typed first, so the address starts on the second line, in 12
            ' point text.
            .TypeParagraph()
            .Font.Size = 12
            .TypeText(strAddress)
        End With

        ' Print the document
        mwdSess.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone
        mwdSess.ActiveDocument.PrintOut()
        mwdSess.Application.DisplayAlerts = Word.WdAlertLevel.wdAlertsAll

        ' set the printer back to default
        mwdSess.ActivePrinter = strDefaultPrinter
        ' The saved file is overwritten with the finished label and closed; the Word application
        ' itself is not closed.
        mwdDoc.Save()
        mwdDoc.Close()

        blnDone = True

        Return blnDone

    End Function

    ''' <summary>
    ''' Attaches to a running Word instance, or starts one when GetObject throws because none is
    ''' running. It then adds a document, which becomes the ActiveDocument that PrintWaspLabel
    ''' formats, saves it at strFileAndPath and returns True when nothing throws.
    ''' </summary>
    Private Function CreateNewWordDocument(ByVal strFileAndPath As String) As Boolean

        CreateNewWordDocument = False

        Try
            ' assign the Word object
            mwdSess = CType(GetObject(, "Word.Application"), Word.Application)
        Catch ex As Exception
            ' word isn't open, open word
            mwdSess = CType(CreateObject("Word.Application"), Word.Application)
        End Try

        ' add a new document
        mwdDoc = mwdSess.Documents.Add()

        ' save the new document with the required filename
        mwdDoc.SaveAs(FileName:=strFileAndPath)

        ' set the required font
        With mwdSess.Selection
            ' If setting Calibri raises an error, Arial is used instead.
            Try
                .Font.Name = "Calibri"
            Catch ex As Exception
                .Font.Name = "Arial"
            End Try

        End With

        Return True

    End Function


    ''' <summary>
    ''' The logon here only supplies the caption of the failure message in PrintWaspLabel.
    ''' </summary>
    Public Property DatabaseLogon() As FenbeNix.Common.clsDatabaseLogon
        Get
            Return mdl
        End Get
        Set(ByVal Value As FenbeNix.Common.clsDatabaseLogon)
            mdl = Value
        End Set
    End Property

    Public Property Address() As FenbeNix.Common.clsAddress
        Get
            Return mcAddress
        End Get
        Set(ByVal Value As FenbeNix.Common.clsAddress)
            mcAddress = Value
        End Set
    End Property

    Public Property Printer() As String
        Get
            Return mstrPrinter
        End Get
        Set(ByVal Value As String)
            mstrPrinter = Value
        End Set
    End Property

End Class
