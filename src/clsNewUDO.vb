Imports System.IO
Imports System.Runtime.InteropServices
Imports FenbeNix.Common
Imports FenbeNix.Net

Partial Public Class clsNewUDO
    Private mdl As FenbeNix.Common.clsDatabaseLogon
    Private mcOptions As clsUDOOptions
    Private mstrOutputType As String    ' Preview, Save, Print
    Private mstrOutputFile As String
    Private mstrDocumentNo As String
    Private mstrDocumentType As String
    Private mintSeqNo As Integer
    Private mstrTemplateFile As String
    Private mstrCurrencyReport As String
    Private mstrMyEmail As String
    Private mblnUseExcel As Boolean
    Private mblnUseText As Boolean
    Private mblnWithTerms As Boolean
    Private mintCopies As Integer
    Private mblnLicenceDK As Boolean
    Private mblnIsPriceList As Boolean
    Private mstrOutputLocation As String
    Private mblnUseQuantityAndPriceAsEntered As Boolean
    Private mstrUseFinishingOrders As String
    Private mstrUseSettlementInvoices As String
    Private mstrUseCorporatePackageInvoices As String
    Private mstrUseWorksheetOrders As String
    Private mstrUseQuoting As String
    Private mintPretaxB4Seq As Integer

    ' Price List
    Private mstrLedger As String
    Private mstrAccount As String
    Private mdtEffectiveFrom As Date

    Private mstrPropsTitle As String
    Private mstrPropsCompany As String

    Private mstrErrorMessage As String

    Private mstrItemTFforSummariseItem As String   ' "T" or "F"
    Private mstrSeafoodCurrency As String

    Private mblnIsRequirement As Boolean           ' YES when NOT (print type) Quotation
    Private mblnIsQuotation As Boolean             ' YES when     (print type) Quotation

    ''' <summary>
    ''' These masks apply unless other settings replace them.
    ''' </summary>
    Private mstrPriceMask As String = "###,##0.00" ' currency mask "###,###.00"
    Private mstrQuantityMask As String = "###,##0" ' Quantity Mask ("###,###")
    Private mstrDateMask As String = "dd/MM/yyyy" ' Date Format (e.g. "dd/MM/yyyy HH:mm")

    Private mstrSortMethod As String = "L"
    Private mintSeatsPerInvoice As Integer
    Private cFormat As clsUDOFormat
    Private blnFirstDateHadData As Boolean
    Private mdblTotalGross As Double
    Private blnShuffleBlanks As Boolean = True
    Private mblnItemVATOR As Boolean
    Private mintFileSizeWarn As Integer
    Private mintFileSizePrevent As Integer
    Private mdsDocument As DataSet

    Private mstrData As String
    Public strTagPrefix As String
    Public strTagSuffix As String
    ' EXCEL
    Private mxl As Microsoft.Office.Interop.Excel.Application
    Private mblnWidePrint As Boolean
    Private mintHeaderRows As Integer
    Private mstrSavedName As String
    ' RTF/HTML
    Private mstrFilename As String
    Private mstrExtension As String
    Private mstrTempName As String
    Public strNewLine As String
    ''' <summary>
    ''' These are RTF control words, so each ends with a space that terminates the control word in
    ''' the output text.
    ''' </summary>
    Public Const strBold As String = "\b "
    Public Const strNewLineHTML As String = "<Br>"
    Public Const strNewLineRTF As String = "\par "

    ' Some odd text appearing to need variable storage
    Private mstrDocumentSentTo As String

    Public Declare Function GetTempFileNameA Lib "kernel32.dll" (ByVal lpszPath As String, ByVal lpszPrefix As String, ByVal uUnique As UInteger, ByRef lpszTempFile As String) As UInteger

    ''' <summary>
    ''' Only the options and database logon are set here. Output type, files and flags keep their
    ''' field defaults unless they are set elsewhere.
    ''' </summary>
    Public Sub New(ByVal cOptions As clsUDOOptions)
        mcOptions = cOptions
        mdl = cOptions.DatabaseLogon
    End Sub

    Public Sub New(ByVal dl As FenbeNix.Common.clsDatabaseLogon _
                , Optional ByVal strOutputType As String = "" _
                , Optional ByVal strOutputFile As String = "" _
                , Optional ByVal strDocumentNo As String = "" _
                , Optional ByVal strDocumentType As String = "" _
                , Optional ByVal intSeqNo As Integer = 0 _
                , Optional ByVal strTemplateFile As String = "" _
                , Optional ByVal strCurrencyReport As String = "" _
                , Optional ByVal strMyEmail As String = "" _
                , Optional ByVal blnUseExcel As Boolean = False _
                , Optional ByVal blnUseText As Boolean = False _
                , Optional ByVal blnWithTerms As Boolean = False _
                , Optional ByVal intCopies As Integer = 0 _
                , Optional ByVal blnLicenceDK As Boolean = False _
                , Optional ByVal blnIsPriceList As Boolean = False _
                , Optional ByVal strOutputLocation As String = "" _
                , Optional ByVal cPXWF As FenbeNix.Common.clsPXWorkflowSettings = Nothing _
                , Optional ByVal cPXSS As FenbeNix.Common.clsPXSystemSettings = Nothing _
                , Optional ByVal blnUseQuantityAndPriceAsEntered As Boolean = False)
        mdl = dl
        mstrOutputType = strOutputType
        mstrOutputFile = strOutputFile
        mstrDocumentNo = strDocumentNo
        mstrDocumentType = strDocumentType
        mintSeqNo = intSeqNo
        mstrTemplateFile = strTemplateFile
        mstrCurrencyReport = strCurrencyReport
        mstrMyEmail = strMyEmail
        mblnUseExcel = blnUseExcel
        mblnUseText = blnUseText
        mblnWithTerms = blnWithTerms
        mintCopies = intCopies
        mblnLicenceDK = blnLicenceDK
        mblnIsPriceList = blnIsPriceList
        mstrOutputLocation = strOutputLocation

        ' Without workflow settings every workflow option defaults to "N" and the pretax surcharge
        ' sequence to 0.
        mstrUseFinishingOrders = "N"
        mstrUseSettlementInvoices = "N"
        mstrUseCorporatePackageInvoices = "N"
        mstrUseWorksheetOrders = "N"
        mstrUseQuoting = "N"
        mintPretaxB4Seq = 0
        If Not cPXWF Is Nothing Then
            mstrUseFinishingOrders = cPXWF.DefaultFinishingItem
            mstrUseSettlementInvoices = cPXWF.UseSettlementInvoices
            mstrUseCorporatePackageInvoices = cPXWF.UseCorporatePackageInvoices
            mstrUseWorksheetOrders = cPXWF.UseWorksheetOrders
            mstrUseQuoting = cPXWF.UseQuoting
        End If

        If Not cPXSS Is Nothing Then
            mintPretaxB4Seq = cPXSS.PretaxSurchargesBeforeSeq
            ' Without system settings both size limits stay at 0, so any non-empty non-Excel
            ' template is warned about and then refused by Print.
            mintFileSizeWarn = cPXSS.UDOWarn
            mintFileSizePrevent = cPXSS.UDOPrevent
        End If

        mblnUseQuantityAndPriceAsEntered = blnUseQuantityAndPriceAsEntered

        ' Records once whether the items table has an override VAT code column, so later steps can
        ' skip that column when it is absent.
        mblnItemVATOR = ssFieldExists(mdl, "dsdba.document_items", "override_vat_code")

    End Sub

    ''' <summary>
    ''' Checks that the template exists and, for non-Excel templates, its size. It then loads
    ''' print-type details and document data, fills the template, and previews, saves or prints it
    ''' according to mstrOutputType. It returns True when the output step reports success.
    ''' </summary>
    Public Function Print() As Boolean
        Dim blnSuccess As Boolean = False
        Dim cnTemp As New SqlClient.SqlConnection
        Dim blnUseText As Boolean = False

        Dim blnOpenInWord As Boolean = False
        Dim strTitle As String = "User Defined Output"
        Dim strErrorMessage As String

        If mblnUseText Then blnUseText = True
        ' The extension test ignores case. The RTF flag is passed to both the read and the write
        ' of the template text.
        If UCase(ssFileExtension(mstrTemplateFile)) = ".RTF" Then blnOpenInWord = True

        If mblnUseExcel Then
            If Not (ssFileExists(mstrTemplateFile)) Then
                MessageBox.Show("Your document cannot be " _
                  & "printed AS the template file cannot be found." _
                  & vbNewLine & "Unable to locate file: " & mstrTemplateFile _
                  & vbNewLine & "1. Make sure the file is not open in Microsoft® Excel®" _
                  & vbNewLine & "2. Make sure the correct path hAS been set " _
                  & "in the database", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If
        ElseIf mblnUseText Then
            If Not (ssFileExists(mstrTemplateFile)) Then
                MessageBox.Show("Your document cannot be " _
                  & "printed AS the template file cannot be found." _
                  & vbNewLine & "Unable to locate file: " & mstrTemplateFile _
                  & vbNewLine & "1. Make sure the file is not open" _
                  & vbNewLine & "2. Make sure the correct path hAS been set " _
                  & "in the database", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If
        Else
            If Not (ssFileExists(mstrTemplateFile)) Then
                MessageBox.Show("Your document cannot be " _
                  & "printed AS the template file cannot be found." _
                  & vbNewLine & "Unable to locate file: " & mstrTemplateFile _
                  & vbNewLine & "1. Make sure the file is not open in Microsoft® Word®" _
                  & vbNewLine & "2. Make sure the correct path hAS been set " _
                  & "in print types maintenance", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If
        End If

        ' Only Word, RTF and text templates are size-checked. Excel templates skip both limits.
        If Not mblnUseExcel Then
            ' ssFileExists above checks template which is not the same as the print type
            ' file which gets updated when print types maintenance is run
            ' possible year end procedure issues here requiring this fix.
            ' Check for for the size of the file (the warning may not be appropriate, would have to be nominal)
            Dim fi As New System.IO.FileInfo(mstrTemplateFile)
            Dim intFileSize As Long
            Dim dblFileSize As Double
            Dim strErrorMsg As String
            intFileSize = fi.Length
            ' The size is compared in kilobytes. For example, 2,560,000 bytes / 1024 = 2500 Kb,
            ' which is then tested against the warn and prevent limits.
            dblFileSize = intFileSize / 1024
            If dblFileSize > mintFileSizeWarn Then
                strErrorMsg = "The file size for print type '" & mstrDocumentType & "' is " & Format(dblFileSize, "0") & " Kb!"
                strErrorMsg = strErrorMsg & vbNewLine & "This is above the limit (" & mintFileSizeWarn & " Kb) for fast processing. Continue?"
                Dim intOrderAnswer As Integer = MessageBox.Show(strErrorMsg, mdl.AppAndVersion(2), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If intOrderAnswer = DialogResult.No Then
                    Return blnSuccess
                End If
            End If
            ' This check runs after the warning prompt, so answering Yes there does not let
            ' through a file above the prevent limit. The prevent limit is only meaningful when it
            ' is at least the warning limit.
            If dblFileSize > mintFileSizePrevent Then
                strErrorMsg = "The file size for this print is " & Format(dblFileSize, "0") & " Kb!"
                strErrorMsg = strErrorMsg & vbNewLine & "This is too far above the limit (" & mintFileSizePrevent & " Kb)" & _
                  " For fast processing to allow it to print."
                MessageBox.Show(strErrorMsg, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return blnSuccess
            End If
            fi = Nothing
        End If


        ' Load the basic print type information and user-defined units
        strErrorMessage = ""
        ' Failure details go to mstrErrorMessage instead of a message box, so the caller must read
        ' them.
        If Not GetPrintTypeDetails(True, strErrorMessage) Then
            mstrErrorMessage = strErrorMessage
            Return blnSuccess
        End If

        ' Get the document information along with the associated items
        mdsDocument = GetPrintDataSet()
        ' Three separate failures are reported: no dataset, a dataset without tables, and a first
        ' table without rows. Each one clears cFormat and returns False.
        If mdsDocument Is Nothing Then
            cFormat = Nothing
            MessageBox.Show("Document information could not be retrieved" _
              & " (no dataset) for document: " & mstrDocumentNo & ".", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return blnSuccess
        End If

        If mdsDocument.Tables.Count = 0 Then
            cFormat = Nothing
            MessageBox.Show("Document information could not be retrieved" _
              & " (no table found) for document: " & mstrDocumentNo & ".", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return blnSuccess
        End If

        If mdsDocument.Tables(0).Rows.Count = 0 Then
            cFormat = Nothing
            MessageBox.Show("Document information could not be retrieved" _
              & " (no item rows found) for document: " & mstrDocumentNo & ".", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return blnSuccess
        End If
        ' Set the new folder and file name settings
        If mblnIsPriceList Then
            ' The name is built only for price lists and only once, while it is still empty. Later
            ' calls reuse it.
            If mstrSavedName = "" Then
                ' Convert mstrOutputLocation to SavedName
                mstrSavedName = mstrOutputLocation
                ' The output location is concatenated without a separator, so it must already end
                ' in one. A "/" in the account becomes "_" so it cannot act as a folder separator.
                mstrSavedName &= "Price List " & mstrLedger & " " _
                                & Replace(mstrAccount, "/", "_") & " " _
                                & Format(Date.Today, "yyyy-MM-dd")
                mstrSavedName = ssAddFreeSuffix(mstrSavedName, True, False, False)
            End If
        End If
        ' Only the last three characters are kept, upper-cased. For example, "List.xlsx" gives
        ' "LSX" and "List.xls" gives "XLS". When no saved name is set, the result is "".
        mstrExtension = UCase(Right(mstrSavedName, 3))

        If mblnUseExcel Then
            ' EXCEL
            mstrData = "Excel"

            If StartExcelSession("") Then
                With mxl
                    ' Alerts are off so SaveAs overwrites an existing file without prompting.
                    ' Alerts and screen updating are restored further down, after page setup.
                    .ScreenUpdating = False
                    .DisplayAlerts = False
                    ' Open the template file
                    .Workbooks.Open(mstrTemplateFile, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                    ' Any open workbook with the target name is closed first, so SaveAs can
                    ' replace that file.
                    CloseWorkBookIfOpen(mstrSavedName)
                    Try
                        .ActiveWorkbook.SaveAs(mstrSavedName, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                    Catch ex As Exception
                        .ActiveWorkbook.Close(False)
                        .Quit()
                        MessageBox.Show("Can't overwrite the existing Excel file - it may be open/locked", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return blnSuccess
                    End Try

                    ' Recalculation is suspended while tags are replaced and is switched back to
                    ' automatic only after page setup and file properties are done.
                    .Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual

                    ' Replace all of the tags in the header section with the database information
                    If Not ReplaceHeaderAndFooter() Then
                        cFormat = Nothing
                        .ActiveWorkbook.Close(False)
                        .Quit()
                        MessageBox.Show("Excel header and footer information not replaced.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return blnSuccess
                    End If

                    ' Replace all of the tags in the item section with the database information
                    ' A terms and conditions template if configured will be added if required
                    If mblnIsPriceList Then
                        If ReplacePriceListItems() = 0 Then
                            cFormat = Nothing
                            .ActiveWorkbook.Close(False)
                            .Quit()
                            MessageBox.Show("Price List items not replaced.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return blnSuccess
                        End If
                    End If

                    .Cells(1, 1).select()
                    With .ActiveSheet.PageSetup
                        ' With 3 header rows, for example, this gives "$1:$3", and those rows
                        ' repeat at the top of every printed page.
                        If mintHeaderRows = 0 Then
                            .PrintTitleRows = ""
                        Else
                            .PrintTitleRows = "$1:$" & mintHeaderRows
                        End If

                        .PrintTitleColumns = ""
                    End With

                    ' And of the header and footer
                    With .ActiveSheet.PageSetup
                        .LeftHeader = ""
                        .CenterHeader = ""
                        .RightHeader = ""
                        .LeftFooter = "Printed: " & Format(Now(), "dd/MM/yyyy HH:mm")
                        .CenterFooter = ""
                        ' Excel limits the combined left, center and right header or footer text
                        ' to 255 characters. "Printed: " plus a 16-character timestamp is 25, so
                        ' the 13-character page text fits.
                        If Len(.LeftFooter & .CenterFooter) <= 240 Then
                            .RightFooter = "Page &P of &N"
                        End If
                        ' .LeftFooter & .CenterFooter & .RightFooter must be <= 255

                        ' Sets the page margins for the print out
                        ' 100 = 72 points/inch
                        ' NOTE: This needs to be adjusted if the printer has a non-printing
                        '       barrier around the edge of the page
                        .LeftMargin = mxl.Application.InchesToPoints(0.5)
                        .RightMargin = mxl.Application.InchesToPoints(0.5)
                        .TopMargin = mxl.Application.InchesToPoints(0.5)
                        .BottomMargin = mxl.Application.InchesToPoints(0.5)
                        .HeaderMargin = mxl.Application.InchesToPoints(0.5)
                        .FooterMargin = mxl.Application.InchesToPoints(0.5)

                        ' Do not print the row and column headings of the workheet
                        .PrintHeadings = False
                        ' Do not print gridlines
                        .PrintGridlines = False
                        ' Do not print massive comments in the spreadsheet
                        .PrintComments = Microsoft.Office.Interop.Excel.XlPrintLocation.xlPrintNoComments
                        ' Set the printer orientation to either portrait or landscape
                        ' based on whether this document is wide or narrow
                        If mblnWidePrint Then
                            .Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
                        Else
                            .Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlPortrait
                        End If

                        ' Do not print in draft mode ("lower quality")
                        .Draft = False
                        ' Set the paper size of the printer to A4
                        .PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4
                        .FirstPageNumber = Microsoft.Office.Interop.Excel.Constants.xlAutomatic
                        ' Zoom must be False for the FitToPages settings to take effect.
                        ' FitToPagesTall = False lets the height run over as many pages as it
                        ' needs.
                        .Zoom = False
                        ' Fit to one page wide
                        .FitToPagesWide = 1
                        .FitToPagesTall = False
                    End With
                    .DisplayAlerts = True
                    .ScreenUpdating = True

                    SetExcelFileProps()


                    ' Turn the calculation back on to allow the tables to be formatted correctly
                    .Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic

                    ' Only the upper-case values match here. Any other output type returns False.
                    Select Case mstrOutputType
                        ' The workbook is left open in a visible Excel session for the user.
                        ' Nothing here closes or quits Excel.
                        Case "PREVIEW"
                            ' Make sure the document is saved as changes will be made after doc opens elsewhere
                            .ActiveWorkbook.Save()
                            ' Display the completed document to the screen for checking
                            .Visible = True
                            blnSuccess = True
                            cFormat = Nothing
                            Return blnSuccess
                        Case "SAVE"

                            ' Make sure the document is saved as changes will be made after doc opens elsewhere
                            .ActiveWorkbook.Save()

                            ' Close the file
                            .ActiveWorkbook.Close()
                            ' close the on screen excel session
                            .Quit()

                            blnSuccess = True
                            cFormat = Nothing
                            Return blnSuccess
                        Case "PRINT"
                            ' Make sure the document is saved as changes will be made after doc opens elsewhere
                            .ActiveWorkbook.Save()

                            ' Print and close the file
                            .ActiveWorkbook.PrintOut(, , mintCopies)
                            .ActiveWorkbook.Close()
                            ' close the on screen excel session
                            .Quit()

                            blnSuccess = True
                            cFormat = Nothing
                            Return blnSuccess
                        Case Else
                            'Do Nothing
                            .ActiveWorkbook.Close(False)
                            .Quit()
                            cFormat = Nothing
                            Return blnSuccess
                    End Select

                End With
            End If
            ' Reached only when StartExcelSession fails, because every branch inside the With
            ' block returns. Print then returns False.
            mxl = Nothing
        Else
            ' WORD
            mstrData = ""

            'Read the template file into the data variable for processing
            If ssStreamReadTextFile(mstrTemplateFile, mstrData, blnUseText, blnOpenInWord) < 1 Then
                cFormat = Nothing
                MessageBox.Show("The template file could not be read.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If

            ' Replace all of the tags in the header section with the database information
            If Not ReplaceHeaderAndFooter() Then
                cFormat = Nothing
                MessageBox.Show("Header and footer information not replaced.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If

            ' Replace all of the tags in the item section with the database information
            ' A terms and conditions template if configured hAS been added if required
            If Not ReplaceItems() Then
                cFormat = Nothing
                MessageBox.Show("Item information not replaced.", mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return blnSuccess
            End If

            ' Save the completed template to the new template file
            Dim lngResult As Integer
            mstrErrorMessage = ""
            ' The Word and text path writes to mstrOutputFile, while the Excel path saves to
            ' mstrSavedName.
            lngResult = ssStreamWriteTextFile(mstrOutputFile, mstrData, True, False, blnUseText, blnOpenInWord, mstrErrorMessage)

            ' Handle the output of the document
            Select Case mstrOutputType
                Case "PREVIEW"
                    blnSuccess = (lngResult = 1)
                    If blnSuccess Then blnSuccess = (ssShellOpen(mstrOutputFile) > 0)
                Case "SAVE"
                    'Saved, so a return value of the new doc path and file name
                    blnSuccess = (lngResult = 1)
                Case "PRINT"
                    blnSuccess = (lngResult = 1)
                    If blnSuccess Then blnSuccess = (ssShellPrint(mstrOutputFile) <> 0)
                    Return blnSuccess
                Case Else
                    'Do Nothing
            End Select

        End If

        Return blnSuccess

    End Function

End Class
