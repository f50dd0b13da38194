' Loads the print-type settings that control how a document is output, makes temporary file names,
' drives an Excel session and exposes the object's settings as properties. GetPrintTypeDetails
' uses the flags IsPriceList, UseExcel and UseText, plus DocumentType and SeqNo, to choose a
' format record. From it, the method fills the shared price, quantity and date masks, the sort
' method, the newline code and the tag prefix and suffix. Those properties must therefore be set
' before it is called. StartExcelSession must succeed before CloseWorkBookIfOpen or
' SetExcelFileProps, because both use the mxl object it creates.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports FenbeNix.Net

Partial Public Class clsNewUDO

    'these props are for writing the document props of the excel doc. They are taken from options in the master and are used to
    'determine header lines in csv/tsv files.

    ' Users can now enter their seafood product currency so the multicurrency seafood info can't be seen by the buyer.

    'These vars are for print type details

    'these vars are only for use to calling functions to tour udos.

    Private Function GetPrintTypeDetails(Optional ByVal blnSilent As Boolean = False,
                                         Optional ByRef strError As String = "") As Boolean
        ' The result stays False unless every step finishes, so any early Exit Function or any
        ' exception caught below reports failure to the caller.
        GetPrintTypeDetails = False

        Dim strSQL As String
        Dim cmdSQL As SqlCommand
        Dim adpTemp As SqlDataAdapter
        Dim dsPrintTypes As DataSet
        Dim datRow As DataRow
        Dim blnUsePedRecord As Boolean

        ' The connection is opened before the Try, so an error here reaches the caller instead of
        ' becoming a False result; after this point, the Finally closes it on every path.
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = mdl.ConnectString
        sqlConn.Open()

        Try
            ' Price lists skip the PRINT_TYPES lookup and always load format record 1 with the
            ' second Retrieve argument True, so the masks and sort method are left as they were.
            If mblnIsPriceList = True Then
                cFormat = New clsUDOFormat(mdl)
                ' A negative return from Retrieve is treated as "not found"; zero or above counts
                ' as success.
                If cFormat.Retrieve(1, True) < 0 Then
                    strError = "Print type format information could not be found"
                    If blnSilent = False Then
                        MessageBox.Show(strError, mdl.AppAndVersion(2),
                                        MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                    ' Clearing cFormat stops a half-loaded format object from being used by later
                    ' output code.
                    cFormat = Nothing
                    Exit Function
                End If
                strNewLine = cFormat.GetNewLineCode
                strTagPrefix = cFormat.GetTagPrefix
                strTagSuffix = cFormat.GetTagSuffix
            Else
                ' Excel output reads the PCSDBA table and uses the second record kind; text and
                ' any other output read DSDBA. A local Boolean starts False, so the text branch
                ' also leaves blnUsePedRecord False. If UseExcel and UseText are both True, Excel
                ' wins.
                If mblnUseExcel = True Then
                    strSQL = "SELECT * FROM PCSDBA.PRINT_TYPES" & vbNewLine
                    blnUsePedRecord = True
                ElseIf mblnUseText = True Then
                    strSQL = "SELECT * FROM DSDBA.PRINT_TYPES" & vbNewLine
                Else
                    strSQL = "SELECT * FROM DSDBA.PRINT_TYPES" & vbNewLine
                    blnUsePedRecord = False
                End If

                ' The document type is sent as a parameter, and Nothing becomes an empty string.
                ' SeqNo is an Integer joined straight into the text, for example 3 gives "AND
                ' SEQNO = 3".
                strSQL = strSQL & " WHERE DOCUMENT_TYPE = @DocumentType" & vbNewLine
                strSQL = strSQL & " AND SEQNO = " & mintSeqNo

                cmdSQL = New SqlCommand(strSQL, sqlConn)
                cmdSQL.Parameters.AddWithValue("@DocumentType", If(mstrDocumentType, ""))
                adpTemp = New SqlDataAdapter
                dsPrintTypes = New DataSet("dsPrintTypes")
                adpTemp.SelectCommand = cmdSQL
                adpTemp.Fill(dsPrintTypes, "PrintTypes")
                ' Zero rows means the document type and sequence pair is not set up; when several
                ' rows match, only the first is used.
                If dsPrintTypes.Tables(0).Rows.Count = 0 Then
                    strError = "Print type information could not be found."
                    If blnSilent = False Then
                        MessageBox.Show(strError, mdl.AppAndVersion(2),
                                        MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                    Exit Function
                End If

                'set up vars that control the output

                datRow = dsPrintTypes.Tables(0).Rows(0)
                ' Each mask is replaced only when its column holds a non-null, non-empty value, so
                ' a blank column keeps the value the field already had.
                If Not datRow.IsNull("price_format") AndAlso datRow.Item(
                    "price_format") <> "" Then mstrPriceMask = datRow.Item(
                    "price_format")
                If Not datRow.IsNull(
                    "quantity_format") AndAlso datRow.Item(
                    "quantity_format") <> "" Then mstrQuantityMask = datRow.Item(
                    "quantity_format")
                If Not datRow.IsNull("date_format") AndAlso datRow.Item(
                    "date_format") <> "" Then mstrDateMask = datRow.Item(
                    "date_format")
                If Not datRow.IsNull(
                    "sort_order") AndAlso datRow.Item(
                    "sort_order") <> "" Then mstrSortMethod = datRow.Item(
                    "sort_order")

                cFormat = New clsUDOFormat(mdl)
                ' The row's print_type_format chooses the format record, and blnUsePedRecord
                ' chooses which kind of record Retrieve reads.
                If cFormat.Retrieve(datRow.Item("print_type_format"),
                                    blnUsePedRecord) < 0 Then
                    strError = "Print type format information could not be found"
                    If blnSilent = False Then
                        MessageBox.Show(strError, mdl.AppAndVersion(2),
                                        MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                    cFormat = Nothing
                    Exit Function
                End If
                ' Only non-Excel output takes the address blank-shuffling setting from the format;
                ' Excel output keeps whatever blnShuffleBlanks already holds.
                If blnUsePedRecord = False Then
                    blnShuffleBlanks = cFormat.GetAddressSetting
                End If
                ' These three values are set in both branches, so every successful call leaves
                ' them matching the format record just loaded.
                strNewLine = cFormat.GetNewLineCode
                strTagPrefix = cFormat.GetTagPrefix
                strTagSuffix = cFormat.GetTagSuffix

                adpTemp = Nothing
                dsPrintTypes = Nothing

            End If

            GetPrintTypeDetails = True

        Catch ex As Exception

        Finally
            ' Runs after success, after any Exit Function inside the Try and after a caught
            ' exception.
            sqlConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns a new file path in the user's temp folder, or an empty string when that folder is
    ''' unknown or the call fails, so callers must check for "".
    ''' </summary>
    Private Function GetTempFileName() As String

        Dim strTempPath As String
        Dim strNewFile As String
        Dim lngRet As UInt32

        strTempPath = ssOpSysServices.ssFolderUserTemp
        If strTempPath = "" Then
            GetTempFileName = ""
        Else
            ' A buffer of 260 spaces is given for the call to write the path into.
            strNewFile = VB.Space(260)
            ' The path is built from the prefix "dsd" and a unique value of 0; a return above zero
            ' is taken as success.
            lngRet = GetTempFileNameA(strTempPath, "dsd", 0, strNewFile)
            If lngRet > 0 Then
                ' The written path ends at the first null character, so everything from there on
                ' is cut off, and any padding spaces left are trimmed.
                GetTempFileName = strNewFile.Split(ChrW(0))(0).TrimEnd()
            Else
                GetTempFileName = ""
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates a late-bound Excel application in mxl; on failure it shows the error text and
    ''' returns False, leaving mxl as it was.
    ''' </summary>
    Public Function StartExcelSession(Optional ByVal strProfile As String = "") As Boolean
        StartExcelSession = False

        Try
            mxl = CreateObject("Excel.Application")
            StartExcelSession = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, mdl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Dir gives just the file name, which is the key used to find an open workbook. If the
    ''' workbook is not open, or the file is missing, the error is swallowed and nothing happens.
    ''' </summary>
    Private Sub CloseWorkBookIfOpen(ByVal strWorkbook As String)

        Try
            mxl.Workbooks(VB.Dir(strWorkbook)).Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes to whichever workbook is active, so the target workbook must be active when this is
    ''' called; the title and company come from PropsTitle and PropsCompany.
    ''' </summary>
    Private Sub SetExcelFileProps()
        With mxl.ActiveWorkbook
            .BuiltinDocumentProperties("Title") = mstrPropsTitle
            .BuiltinDocumentProperties("Author") = mdl.UserTitle
            .BuiltinDocumentProperties("Comments") = "Data exported from: " & mdl.AppAndVersion(4)
            .BuiltinDocumentProperties("Company") = mstrPropsCompany
        End With
    End Sub

#Region "Properties"

    ''' <summary>
    ''' When True, GetPrintTypeDetails ignores UseExcel, UseText, DocumentType and SeqNo and loads
    ''' format record 1.
    ''' </summary>
    Public Property IsPriceList() As Boolean
        Get
            IsPriceList = mblnIsPriceList
        End Get
        Set(ByVal value As Boolean)
            mblnIsPriceList = value
        End Set
    End Property

    Public Property DocumentNo() As String
        Get
            DocumentNo = mstrDocumentNo
        End Get
        Set(ByVal value As String)
            mstrDocumentNo = value
        End Set
    End Property

    ''' <summary>
    ''' Together with SeqNo, this picks the PRINT_TYPES row that GetPrintTypeDetails reads.
    ''' </summary>
    Public Property DocumentType() As String
        Get
            DocumentType = mstrDocumentType
        End Get
        Set(ByVal value As String)
            mstrDocumentType = value
        End Set
    End Property

    Public Property SeqNo() As Integer
        Get
            SeqNo = mintSeqNo
        End Get
        Set(ByVal value As Integer)
            mintSeqNo = value
        End Set
    End Property

    Public Property TemplateFile() As String
        Get
            TemplateFile = mstrTemplateFile
        End Get
        Set(ByVal value As String)
            mstrTemplateFile = value
        End Set
    End Property

    Public Property CurrencyReport() As String
        Get
            CurrencyReport = mstrCurrencyReport
        End Get
        Set(ByVal value As String)
            mstrCurrencyReport = value
        End Set
    End Property

    Public Property MyEmail As String
        Get
            MyEmail = mstrMyEmail
        End Get
        Set(value As String)
            mstrMyEmail = value
        End Set
    End Property

    ''' <summary>
    ''' Checked before UseText, so it takes priority when both are set.
    ''' </summary>
    Public Property UseExcel() As Boolean
        Get
            UseExcel = mblnUseExcel
        End Get
        Set(ByVal value As Boolean)
            mblnUseExcel = value
        End Set
    End Property

    Public Property UseText() As Boolean
        Get
            UseText = mblnUseText
        End Get
        Set(ByVal value As Boolean)
            mblnUseText = value
        End Set
    End Property

    Public Property WithTerms() As Boolean
        Get
            WithTerms = mblnWithTerms
        End Get
        Set(ByVal value As Boolean)
            mblnWithTerms = value
        End Set
    End Property

    Public Property OutputType() As String
        Get
            OutputType = mstrOutputType
        End Get
        Set(ByVal strType As String)
            mstrOutputType = strType
        End Set
    End Property

    Public Property OutputLocation() As String
        Get
            OutputLocation = mstrOutputLocation
        End Get
        Set(ByVal strDestination As String)
            mstrOutputLocation = strDestination
        End Set
    End Property

    Public Property OutputFile() As String
        Get
            OutputFile = mstrOutputFile
        End Get
        Set(ByVal strOTD As String)
            mstrOutputFile = strOTD
        End Set
    End Property

    Public Property Copies() As Integer
        Get
            Copies = mintCopies
        End Get
        Set(ByVal value As Integer)
            mintCopies = value
        End Set
    End Property

    Public Property LicenceDK() As Boolean
        Get
            LicenceDK = mblnLicenceDK
        End Get
        Set(ByVal value As Boolean)
            mblnLicenceDK = value
        End Set
    End Property

    Public Property Ledger() As String
        Get
            Ledger = mstrLedger
        End Get
        Set(ByVal strLedger As String)
            mstrLedger = strLedger
        End Set
    End Property
    Public Property Account() As String
        Get
            Account = mstrAccount
        End Get
        Set(ByVal strAccount As String)
            mstrAccount = strAccount
        End Set
    End Property
    Public Property EffectiveFrom() As DateTime
        Get
            EffectiveFrom = mdtEffectiveFrom
        End Get
        Set(ByVal dtmEff As DateTime)
            mdtEffectiveFrom = dtmEff
        End Set
    End Property

    ''' <summary>
    ''' Stored for SetExcelFileProps, which writes it into the workbook's Title property.
    ''' </summary>
    Public Property PropsTitle() As String
        Get
            PropsTitle = mstrPropsTitle
        End Get
        Set(ByVal strTitle As String)
            mstrPropsTitle = strTitle
        End Set
    End Property

    Public Property PropsCompany() As String
        Get
            PropsCompany = mstrPropsCompany
        End Get
        Set(ByVal strCompany As String)
            mstrPropsCompany = strCompany
        End Set
    End Property

    ''' <summary>
    ''' GetPrintTypeDetails reports its errors through its strError argument, not through this
    ''' property.
    ''' </summary>
    Public Property ErrorMessage() As String
        Get
            ErrorMessage = mstrErrorMessage
        End Get
        Set(ByVal strMsg As String)
            mstrErrorMessage = strMsg
        End Set
    End Property

    Public Property DocumentSentTo() As String
        Get
            DocumentSentTo = mstrDocumentSentTo
        End Get
        Set(ByVal value As String)
            mstrDocumentSentTo = value
        End Set
    End Property
    Public Property ItemTFforSummariseItem() As String
        Get
            ItemTFforSummariseItem = mstrItemTFforSummariseItem
        End Get
        Set(ByVal value As String)
            mstrItemTFforSummariseItem = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the currency the user enters for seafood products, so the buyer does not see the
    ''' multicurrency seafood details.
    ''' </summary>
    Public Property SeafoodCurrency() As String
        Get
            Return mstrSeafoodCurrency
        End Get
        Set(ByVal value As String)
            mstrSeafoodCurrency = value
        End Set
    End Property


#End Region

End Class
