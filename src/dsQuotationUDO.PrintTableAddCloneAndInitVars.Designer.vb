Option Strict Off
Option Explicit On

Partial Public Class dsQuotationUDO
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddPrintRow( _
                    ByVal SUMMARYSEQ As Integer,  _
                    ByVal COMPANY As String,  _
                    ByVal DOCUMENT_NO As String,  _
                    ByVal REVISION_NO As Integer,  _
                    ByVal DOCUMENT_TYPE As String,  _
                    ByVal DOCUMENT_TITLE As String,  _
                    ByVal DOCUMENT_DATE As Date,  _
                    ByVal DOCUMENTS_DELIVERY_DATE As Date,  _
                    ByVal DEPARTMENT As String,  _
                    ByVal DEPARTMENT_NAME As String,  _
                    ByVal DIVISION As String,  _
                    ByVal DIVISION_NAME As String,  _
                    ByVal REFERENCE As String,  _
                    ByVal DOCUMENTS_REFERENCE_1 As String,  _
                    ByVal DOCUMENTS_REFERENCE_2 As String,  _
                    ByVal DOCUMENTS_REFERENCE_3 As String,  _
                    ByVal DOCUMENTS_REFERENCE_4 As String,  _
                    ByVal DOCUMENTS_REFERENCE_5 As String,  _
                    ByVal DOCUMENTS_REFERENCE_6 As String,  _
                    ByVal DELIVERY_REFERENCE As String,  _
                    ByVal START_DATE As Date,  _
                    ByVal END_DATE As Date,  _
                    ByVal EXTERNAL_COMMENTS As String,  _
                    ByVal INTERNAL_COMMENTS As String,  _
                    ByVal DOCUMENT_STATUS As String,  _
                    ByVal CREATOR_ID As String,  _
                    ByVal CREATOR_NAME As String,  _
                    ByVal AUTH_ID As String,  _
                    ByVal AUTH_NAME As String,  _
                    ByVal LEDGER As String,  _
                    ByVal NOMINAL As String,  _
                    ByVal ACCOUNT As String,  _
                    ByVal ACCOUNT_TITLE As String,  _
                    ByVal CONTACT As String,  _
                    ByVal TAXCTRYCODE As String,  _
                    ByVal TAXNUMBER As String,  _
                    ByVal TELEPHONE As String,  _
                    ByVal FAXNO As String,  _
                    ByVal ACCOUNT_COMMENTS As String,  _
                    ByVal ACCOUNT_REFERENCE_1 As String,  _
                    ByVal ACCOUNT_REFERENCE_2 As String,  _
                    ByVal ACCOUNT_REFERENCE_3 As String,  _
                    ByVal ACCOUNT_REFERENCE_4 As String,  _
                    ByVal ACCOUNT_REFERENCE_5 As String,  _
                    ByVal ACCOUNT_REFERENCE_6 As String,  _
                    ByVal ACCOUNT_REFERENCE_7 As String,  _
                    ByVal ACCOUNT_REFERENCE_8 As String,  _
                    ByVal ACCOUNT_URL As String,  _
                    ByVal HOME_NET_VALUE As Double,  _
                    ByVal DOC_TRADE_DISCOUNT As Decimal,  _
                    ByVal VAT_CODE_RATE1 As String,  _
                    ByVal VAT_CODE_RATE2 As String,  _
                    ByVal VAT_CODE_RATE3 As String,  _
                    ByVal VAT_TOTAL_RATE1 As Double,  _
                    ByVal VAT_TOTAL_RATE2 As Double,  _
                    ByVal VAT_TOTAL_RATE3 As Double,  _
                    ByVal HOME_VAT_VALUE As Double,  _
                    ByVal HOME_GROSS_VALUE As Double,  _
                    ByVal ORIGINAL_TOTAL_NET_VALUE As Double,  _
                    ByVal CALC_HOME_NET_VALUE As Double,  _
                    ByVal TOTAL_MASS As Double,  _
                    ByVal DOCUMENT_NET_VALUE As Double,  _
                    ByVal DOCUMENT_CURRENCY As String,  _
                    ByVal DOCUMENT_VAT_TOTAL_RATE1 As Double,  _
                    ByVal DOCUMENT_VAT_TOTAL_RATE2 As Double,  _
                    ByVal DOCUMENT_VAT_TOTAL_RATE3 As Double,  _
                    ByVal HOME_CURRENCY_TITLE As String,  _
                    ByVal HOME_CURRENCY_SYMBOL As String,  _
                    ByVal DOCUMENT_CURRENCY_TITLE As String,  _
                    ByVal DOCUMENT_CURRENCY_SYMBOL As String,  _
                    ByVal HOME_CURRENCY As String,  _
                    ByVal DOCUMENT_EXCH_RATE As Double,  _
                    ByVal CURRENCY_REPORT As String,  _
                    ByVal PAYMENT_TERM As String,  _
                    ByVal DELIVERY_TERMS As Integer,  _
                    ByVal TERMS_MESSAGE As String,  _
                    ByVal TRANSPORT As Integer,  _
                    ByVal TRANSPORT_MESSAGE As String,  _
                    ByVal TRANSACTION_TYPE As String,  _
                    ByVal COUNTRY_OF_ORIGIN As Integer,  _
                    ByVal COPIES_PRINTED As Integer,  _
                    ByVal ADDRESS_NAME As String,  _
                    ByVal ADDRESS1 As String,  _
                    ByVal ADDRESS2 As String,  _
                    ByVal ADDRESS3 As String,  _
                    ByVal COUNTY As String,  _
                    ByVal POST_TOWN As String,  _
                    ByVal POST_CODE As String,  _
                    ByVal COUNTRY As String,  _
                    ByVal DELY_ADDRESS_NAME As String,  _
                    ByVal DELY_ADDRESS1 As String,  _
                    ByVal DELY_ADDRESS2 As String,  _
                    ByVal DELY_ADDRESS3 As String,  _
                    ByVal DELY_POST_TOWN As String,  _
                    ByVal DELY_COUNTY As String,  _
                    ByVal DELY_POST_CODE As String,  _
                    ByVal DELY_COUNTRY As String,  _
                    ByVal INV_ADDRESS_NAME As String,  _
                    ByVal INV_ADDRESS1 As String,  _
                    ByVal INV_ADDRESS2 As String,  _
                    ByVal INV_ADDRESS3 As String,  _
                    ByVal INV_POST_TOWN As String,  _
                    ByVal INV_COUNTY As String,  _
                    ByVal INV_POST_CODE As String,  _
                    ByVal INV_COUNTRY As String,  _
                    ByVal ITEM_COMPANY As String,  _
                    ByVal ITEM_ID As String,  _
                    ByVal REPLICA_ITEM_SEQ As Integer,  _
                    ByVal LINE_NO As Integer,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal PRINT_DESCRIPTION As String,  _
                    ByVal ITEM_DELIVERY_DATE As Date,  _
                    ByVal ITEM_COMMENTS As String,  _
                    ByVal ITEM_INTERNAL_COMMENTS As String,  _
                    ByVal ITEM_REFERENCE As String,  _
                    ByVal ACCOUNT1 As String,  _
                    ByVal L3_ACCOUNT As String,  _
                    ByVal ITEM_NOMINAL As String,  _
                    ByVal ITEM_STATUS As String,  _
                    ByVal ITEM_INVOICE_STATUS As String,  _
                    ByVal QUANTITY As Double,  _
                    ByVal DOCUMENT_QTY As Double,  _
                    ByVal DOCUMENT_PRICE As Double,  _
                    ByVal ITEM_PRICE As Double,  _
                    ByVal ORIGINAL_ITEM_PRICE As Double,  _
                    ByVal ORIGINAL_GROSS_PRICE As Double,  _
                    ByVal TRADE_DISCOUNT As Decimal,  _
                    ByVal TRADE_COMMISSION As Decimal,  _
                    ByVal ITEM_HOME_NET_VALUE As Double,  _
                    ByVal ITEM_DOCUMENT_NET_VALUE As Double,  _
                    ByVal ITEM_TAX_CODE As String,  _
                    ByVal ITEM_TAX_RATE As Decimal,  _
                    ByVal ITEM_VAT_VALUE As Double,  _
                    ByVal DOCUMENT_VAT_VALUE As Double,  _
                    ByVal DOC_ITEM_UOM_CODE As String,  _
                    ByVal UOM_CODE As String,  _
                    ByVal UOM_SYMBOL As String,  _
                    ByVal UOM_DESCRIPTION As String,  _
                    ByVal _MODULE As String,  _
                    ByVal ITEM_UOM_CODE As String,  _
                    ByVal MASS As Double,  _
                    ByVal EXTERNAL_ID As String,  _
                    ByVal TEXT_FIELD_1 As String,  _
                    ByVal TEXT_FIELD_2 As String,  _
                    ByVal TEXT_FIELD_3 As String,  _
                    ByVal TEXT_FIELD_4 As String,  _
                    ByVal TEXT_FIELD_5 As String,  _
                    ByVal TEXT_FIELD_6 As String,  _
                    ByVal GROUP_ID As Integer,  _
                    ByVal PARENT_GROUP_ID As Integer,  _
                    ByVal SALES_PERSON As String,  _
                    ByVal VALIDITY_DAYS As Integer,  _
                    ByVal PROJECT_ID As Integer,  _
                    ByVal DummyQueryEndField As String,  _
                    ByVal COUNTRY_OF_ORIGIN_NAME As String,  _
                    ByVal EU_COUNTRY As Integer,  _
                    ByVal EU_COUNTRY_NAME As String) As PrintRow
            Dim rowPrintRow As PrintRow = CType(Me.NewRow,PrintRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, SUMMARYSEQ, COMPANY, DOCUMENT_NO, REVISION_NO, DOCUMENT_TYPE, DOCUMENT_TITLE, DOCUMENT_DATE, DOCUMENTS_DELIVERY_DATE, DEPARTMENT, DEPARTMENT_NAME, DIVISION, DIVISION_NAME, REFERENCE, DOCUMENTS_REFERENCE_1, DOCUMENTS_REFERENCE_2, DOCUMENTS_REFERENCE_3, DOCUMENTS_REFERENCE_4, DOCUMENTS_REFERENCE_5, DOCUMENTS_REFERENCE_6, DELIVERY_REFERENCE, START_DATE, END_DATE, EXTERNAL_COMMENTS, INTERNAL_COMMENTS, DOCUMENT_STATUS, CREATOR_ID, CREATOR_NAME, AUTH_ID, AUTH_NAME, LEDGER, NOMINAL, ACCOUNT, ACCOUNT_TITLE, CONTACT, TAXCTRYCODE, TAXNUMBER, TELEPHONE, FAXNO, ACCOUNT_COMMENTS, ACCOUNT_REFERENCE_1, ACCOUNT_REFERENCE_2, ACCOUNT_REFERENCE_3, ACCOUNT_REFERENCE_4, ACCOUNT_REFERENCE_5, ACCOUNT_REFERENCE_6, ACCOUNT_REFERENCE_7, ACCOUNT_REFERENCE_8, ACCOUNT_URL, HOME_NET_VALUE, DOC_TRADE_DISCOUNT, VAT_CODE_RATE1, VAT_CODE_RATE2, VAT_CODE_RATE3, VAT_TOTAL_RATE1, VAT_TOTAL_RATE2, VAT_TOTAL_RATE3, HOME_VAT_VALUE, HOME_GROSS_VALUE, ORIGINAL_TOTAL_NET_VALUE, CALC_HOME_NET_VALUE, TOTAL_MASS, DOCUMENT_NET_VALUE, DOCUMENT_CURRENCY, DOCUMENT_VAT_TOTAL_RATE1, DOCUMENT_VAT_TOTAL_RATE2, DOCUMENT_VAT_TOTAL_RATE3, HOME_CURRENCY_TITLE, HOME_CURRENCY_SYMBOL, DOCUMENT_CURRENCY_TITLE, DOCUMENT_CURRENCY_SYMBOL, HOME_CURRENCY, DOCUMENT_EXCH_RATE, CURRENCY_REPORT, PAYMENT_TERM, DELIVERY_TERMS, TERMS_MESSAGE, TRANSPORT, TRANSPORT_MESSAGE, TRANSACTION_TYPE, COUNTRY_OF_ORIGIN, COPIES_PRINTED, ADDRESS_NAME, ADDRESS1, ADDRESS2, ADDRESS3, COUNTY, POST_TOWN, POST_CODE, COUNTRY, DELY_ADDRESS_NAME, DELY_ADDRESS1, DELY_ADDRESS2, DELY_ADDRESS3, DELY_POST_TOWN, DELY_COUNTY, DELY_POST_CODE, DELY_COUNTRY, INV_ADDRESS_NAME, INV_ADDRESS1, INV_ADDRESS2, INV_ADDRESS3, INV_POST_TOWN, INV_COUNTY, INV_POST_CODE, INV_COUNTRY, ITEM_COMPANY, ITEM_ID, REPLICA_ITEM_SEQ, LINE_NO, DESCRIPTION, PRINT_DESCRIPTION, ITEM_DELIVERY_DATE, ITEM_COMMENTS, ITEM_INTERNAL_COMMENTS, ITEM_REFERENCE, ACCOUNT1, L3_ACCOUNT, ITEM_NOMINAL, ITEM_STATUS, ITEM_INVOICE_STATUS, QUANTITY, DOCUMENT_QTY, DOCUMENT_PRICE, ITEM_PRICE, ORIGINAL_ITEM_PRICE, ORIGINAL_GROSS_PRICE, TRADE_DISCOUNT, TRADE_COMMISSION, ITEM_HOME_NET_VALUE, ITEM_DOCUMENT_NET_VALUE, ITEM_TAX_CODE, ITEM_TAX_RATE, ITEM_VAT_VALUE, DOCUMENT_VAT_VALUE, DOC_ITEM_UOM_CODE, UOM_CODE, UOM_SYMBOL, UOM_DESCRIPTION, _MODULE, ITEM_UOM_CODE, MASS, EXTERNAL_ID, TEXT_FIELD_1, TEXT_FIELD_2, TEXT_FIELD_3, TEXT_FIELD_4, TEXT_FIELD_5, TEXT_FIELD_6, GROUP_ID, PARENT_GROUP_ID, SALES_PERSON, VALIDITY_DAYS, PROJECT_ID, DummyQueryEndField, COUNTRY_OF_ORIGIN_NAME, EU_COUNTRY, EU_COUNTRY_NAME}
            rowPrintRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPrintRow)
            Return rowPrintRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PrintDataTable = CType(MyBase.Clone,PrintDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PrintDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnQUOTATION_ID = MyBase.Columns("QUOTATION_ID")
            Me.columnQUOTATION_ITEM_ID = MyBase.Columns("QUOTATION_ITEM_ID")
            Me.columnSUMMARYSEQ = MyBase.Columns("SUMMARYSEQ")
            Me.columnCOMPANY = MyBase.Columns("COMPANY")
            Me.columnDOCUMENT_NO = MyBase.Columns("DOCUMENT_NO")
            Me.columnREVISION_NO = MyBase.Columns("REVISION_NO")
            Me.columnDOCUMENT_TYPE = MyBase.Columns("DOCUMENT_TYPE")
            Me.columnDOCUMENT_TITLE = MyBase.Columns("DOCUMENT_TITLE")
            Me.columnDOCUMENT_DATE = MyBase.Columns("DOCUMENT_DATE")
            Me.columnDOCUMENTS_DELIVERY_DATE = MyBase.Columns("DOCUMENTS_DELIVERY_DATE")
            Me.columnDEPARTMENT = MyBase.Columns("DEPARTMENT")
            Me.columnDEPARTMENT_NAME = MyBase.Columns("DEPARTMENT_NAME")
            Me.columnDIVISION = MyBase.Columns("DIVISION")
            Me.columnDIVISION_NAME = MyBase.Columns("DIVISION_NAME")
            Me.columnREFERENCE = MyBase.Columns("REFERENCE")
            Me.columnDOCUMENTS_REFERENCE_1 = MyBase.Columns("DOCUMENTS_REFERENCE_1")
            Me.columnDOCUMENTS_REFERENCE_2 = MyBase.Columns("DOCUMENTS_REFERENCE_2")
            Me.columnDOCUMENTS_REFERENCE_3 = MyBase.Columns("DOCUMENTS_REFERENCE_3")
            Me.columnDOCUMENTS_REFERENCE_4 = MyBase.Columns("DOCUMENTS_REFERENCE_4")
            Me.columnDOCUMENTS_REFERENCE_5 = MyBase.Columns("DOCUMENTS_REFERENCE_5")
            Me.columnDOCUMENTS_REFERENCE_6 = MyBase.Columns("DOCUMENTS_REFERENCE_6")
            Me.columnDELIVERY_REFERENCE = MyBase.Columns("DELIVERY_REFERENCE")
            Me.columnSTART_DATE = MyBase.Columns("START_DATE")
            Me.columnEND_DATE = MyBase.Columns("END_DATE")
            Me.columnEXTERNAL_COMMENTS = MyBase.Columns("EXTERNAL_COMMENTS")
            Me.columnINTERNAL_COMMENTS = MyBase.Columns("INTERNAL_COMMENTS")
            Me.columnDOCUMENT_STATUS = MyBase.Columns("DOCUMENT_STATUS")
            Me.columnCREATOR_ID = MyBase.Columns("CREATOR_ID")
            Me.columnCREATOR_NAME = MyBase.Columns("CREATOR_NAME")
            Me.columnAUTH_ID = MyBase.Columns("AUTH_ID")
            Me.columnAUTH_NAME = MyBase.Columns("AUTH_NAME")
            Me.columnLEDGER = MyBase.Columns("LEDGER")
            Me.columnNOMINAL = MyBase.Columns("NOMINAL")
            Me.columnACCOUNT = MyBase.Columns("ACCOUNT")
            Me.columnACCOUNT_TITLE = MyBase.Columns("ACCOUNT_TITLE")
            Me.columnCONTACT = MyBase.Columns("CONTACT")
            Me.columnTAXCTRYCODE = MyBase.Columns("TAXCTRYCODE")
            Me.columnTAXNUMBER = MyBase.Columns("TAXNUMBER")
            Me.columnTELEPHONE = MyBase.Columns("TELEPHONE")
            Me.columnFAXNO = MyBase.Columns("FAXNO")
            Me.columnACCOUNT_COMMENTS = MyBase.Columns("ACCOUNT_COMMENTS")
            Me.columnACCOUNT_REFERENCE_1 = MyBase.Columns("ACCOUNT_REFERENCE_1")
            Me.columnACCOUNT_REFERENCE_2 = MyBase.Columns("ACCOUNT_REFERENCE_2")
            Me.columnACCOUNT_REFERENCE_3 = MyBase.Columns("ACCOUNT_REFERENCE_3")
            Me.columnACCOUNT_REFERENCE_4 = MyBase.Columns("ACCOUNT_REFERENCE_4")
            Me.columnACCOUNT_REFERENCE_5 = MyBase.Columns("ACCOUNT_REFERENCE_5")
            Me.columnACCOUNT_REFERENCE_6 = MyBase.Columns("ACCOUNT_REFERENCE_6")
            Me.columnACCOUNT_REFERENCE_7 = MyBase.Columns("ACCOUNT_REFERENCE_7")
            Me.columnACCOUNT_REFERENCE_8 = MyBase.Columns("ACCOUNT_REFERENCE_8")
            Me.columnACCOUNT_URL = MyBase.Columns("ACCOUNT_URL")
            Me.columnHOME_NET_VALUE = MyBase.Columns("HOME_NET_VALUE")
            Me.columnDOC_TRADE_DISCOUNT = MyBase.Columns("DOC_TRADE_DISCOUNT")
            Me.columnVAT_CODE_RATE1 = MyBase.Columns("VAT_CODE_RATE1")
            Me.columnVAT_CODE_RATE2 = MyBase.Columns("VAT_CODE_RATE2")
            Me.columnVAT_CODE_RATE3 = MyBase.Columns("VAT_CODE_RATE3")
            Me.columnVAT_TOTAL_RATE1 = MyBase.Columns("VAT_TOTAL_RATE1")
            Me.columnVAT_TOTAL_RATE2 = MyBase.Columns("VAT_TOTAL_RATE2")
            Me.columnVAT_TOTAL_RATE3 = MyBase.Columns("VAT_TOTAL_RATE3")
            Me.columnHOME_VAT_VALUE = MyBase.Columns("HOME_VAT_VALUE")
            Me.columnHOME_GROSS_VALUE = MyBase.Columns("HOME_GROSS_VALUE")
            Me.columnORIGINAL_TOTAL_NET_VALUE = MyBase.Columns("ORIGINAL_TOTAL_NET_VALUE")
            Me.columnCALC_HOME_NET_VALUE = MyBase.Columns("CALC_HOME_NET_VALUE")
            Me.columnTOTAL_MASS = MyBase.Columns("TOTAL_MASS")
            Me.columnDOCUMENT_NET_VALUE = MyBase.Columns("DOCUMENT_NET_VALUE")
            Me.columnDOCUMENT_CURRENCY = MyBase.Columns("DOCUMENT_CURRENCY")
            Me.columnDOCUMENT_VAT_TOTAL_RATE1 = MyBase.Columns("DOCUMENT_VAT_TOTAL_RATE1")
            Me.columnDOCUMENT_VAT_TOTAL_RATE2 = MyBase.Columns("DOCUMENT_VAT_TOTAL_RATE2")
            Me.columnDOCUMENT_VAT_TOTAL_RATE3 = MyBase.Columns("DOCUMENT_VAT_TOTAL_RATE3")
            Me.columnHOME_CURRENCY_TITLE = MyBase.Columns("HOME_CURRENCY_TITLE")
            Me.columnHOME_CURRENCY_SYMBOL = MyBase.Columns("HOME_CURRENCY_SYMBOL")
            Me.columnDOCUMENT_CURRENCY_TITLE = MyBase.Columns("DOCUMENT_CURRENCY_TITLE")
            Me.columnDOCUMENT_CURRENCY_SYMBOL = MyBase.Columns("DOCUMENT_CURRENCY_SYMBOL")
            Me.columnHOME_CURRENCY = MyBase.Columns("HOME_CURRENCY")
            Me.columnDOCUMENT_EXCH_RATE = MyBase.Columns("DOCUMENT_EXCH_RATE")
            Me.columnCURRENCY_REPORT = MyBase.Columns("CURRENCY_REPORT")
            Me.columnPAYMENT_TERM = MyBase.Columns("PAYMENT_TERM")
            Me.columnDELIVERY_TERMS = MyBase.Columns("DELIVERY_TERMS")
            Me.columnTERMS_MESSAGE = MyBase.Columns("TERMS_MESSAGE")
            Me.columnTRANSPORT = MyBase.Columns("TRANSPORT")
            Me.columnTRANSPORT_MESSAGE = MyBase.Columns("TRANSPORT_MESSAGE")
            Me.columnTRANSACTION_TYPE = MyBase.Columns("TRANSACTION_TYPE")
            Me.columnCOUNTRY_OF_ORIGIN = MyBase.Columns("COUNTRY_OF_ORIGIN")
            Me.columnCOPIES_PRINTED = MyBase.Columns("COPIES_PRINTED")
            Me.columnADDRESS_NAME = MyBase.Columns("ADDRESS_NAME")
            Me.columnADDRESS1 = MyBase.Columns("ADDRESS1")
            Me.columnADDRESS2 = MyBase.Columns("ADDRESS2")
            Me.columnADDRESS3 = MyBase.Columns("ADDRESS3")
            Me.columnCOUNTY = MyBase.Columns("COUNTY")
            Me.columnPOST_TOWN = MyBase.Columns("POST_TOWN")
            Me.columnPOST_CODE = MyBase.Columns("POST_CODE")
            Me.columnCOUNTRY = MyBase.Columns("COUNTRY")
            Me.columnDELY_ADDRESS_NAME = MyBase.Columns("DELY_ADDRESS_NAME")
            Me.columnDELY_ADDRESS1 = MyBase.Columns("DELY_ADDRESS1")
            Me.columnDELY_ADDRESS2 = MyBase.Columns("DELY_ADDRESS2")
            Me.columnDELY_ADDRESS3 = MyBase.Columns("DELY_ADDRESS3")
            Me.columnDELY_POST_TOWN = MyBase.Columns("DELY_POST_TOWN")
            Me.columnDELY_COUNTY = MyBase.Columns("DELY_COUNTY")
            Me.columnDELY_POST_CODE = MyBase.Columns("DELY_POST_CODE")
            Me.columnDELY_COUNTRY = MyBase.Columns("DELY_COUNTRY")
            Me.columnINV_ADDRESS_NAME = MyBase.Columns("INV_ADDRESS_NAME")
            Me.columnINV_ADDRESS1 = MyBase.Columns("INV_ADDRESS1")
            Me.columnINV_ADDRESS2 = MyBase.Columns("INV_ADDRESS2")
            Me.columnINV_ADDRESS3 = MyBase.Columns("INV_ADDRESS3")
            Me.columnINV_POST_TOWN = MyBase.Columns("INV_POST_TOWN")
            Me.columnINV_COUNTY = MyBase.Columns("INV_COUNTY")
            Me.columnINV_POST_CODE = MyBase.Columns("INV_POST_CODE")
            Me.columnINV_COUNTRY = MyBase.Columns("INV_COUNTRY")
            Me.columnITEM_COMPANY = MyBase.Columns("ITEM_COMPANY")
            Me.columnITEM_ID = MyBase.Columns("ITEM_ID")
            Me.columnREPLICA_ITEM_SEQ = MyBase.Columns("REPLICA_ITEM_SEQ")
            Me.columnLINE_NO = MyBase.Columns("LINE_NO")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnPRINT_DESCRIPTION = MyBase.Columns("PRINT_DESCRIPTION")
            Me.columnITEM_DELIVERY_DATE = MyBase.Columns("ITEM_DELIVERY_DATE")
            Me.columnITEM_COMMENTS = MyBase.Columns("ITEM_COMMENTS")
            Me.columnITEM_INTERNAL_COMMENTS = MyBase.Columns("ITEM_INTERNAL_COMMENTS")
            Me.columnITEM_REFERENCE = MyBase.Columns("ITEM_REFERENCE")
            Me.columnACCOUNT1 = MyBase.Columns("ACCOUNT1")
            Me.columnL3_ACCOUNT = MyBase.Columns("L3_ACCOUNT")
            Me.columnITEM_NOMINAL = MyBase.Columns("ITEM_NOMINAL")
            Me.columnITEM_STATUS = MyBase.Columns("ITEM_STATUS")
            Me.columnITEM_INVOICE_STATUS = MyBase.Columns("ITEM_INVOICE_STATUS")
            Me.columnQUANTITY = MyBase.Columns("QUANTITY")
            Me.columnDOCUMENT_QTY = MyBase.Columns("DOCUMENT_QTY")
            Me.columnDOCUMENT_PRICE = MyBase.Columns("DOCUMENT_PRICE")
            Me.columnITEM_PRICE = MyBase.Columns("ITEM_PRICE")
            Me.columnORIGINAL_ITEM_PRICE = MyBase.Columns("ORIGINAL_ITEM_PRICE")
            Me.columnORIGINAL_GROSS_PRICE = MyBase.Columns("ORIGINAL_GROSS_PRICE")
            Me.columnTRADE_DISCOUNT = MyBase.Columns("TRADE_DISCOUNT")
            Me.columnTRADE_COMMISSION = MyBase.Columns("TRADE_COMMISSION")
            Me.columnITEM_HOME_NET_VALUE = MyBase.Columns("ITEM_HOME_NET_VALUE")
            Me.columnITEM_DOCUMENT_NET_VALUE = MyBase.Columns("ITEM_DOCUMENT_NET_VALUE")
            Me.columnITEM_TAX_CODE = MyBase.Columns("ITEM_TAX_CODE")
            Me.columnITEM_TAX_RATE = MyBase.Columns("ITEM_TAX_RATE")
            Me.columnITEM_VAT_VALUE = MyBase.Columns("ITEM_VAT_VALUE")
            Me.columnDOCUMENT_VAT_VALUE = MyBase.Columns("DOCUMENT_VAT_VALUE")
            Me.columnDOC_ITEM_UOM_CODE = MyBase.Columns("DOC_ITEM_UOM_CODE")
            Me.columnUOM_CODE = MyBase.Columns("UOM_CODE")
            Me.columnUOM_SYMBOL = MyBase.Columns("UOM_SYMBOL")
            Me.columnUOM_DESCRIPTION = MyBase.Columns("UOM_DESCRIPTION")
            Me.columnMODULE = MyBase.Columns("MODULE")
            Me.columnITEM_UOM_CODE = MyBase.Columns("ITEM_UOM_CODE")
            Me.columnMASS = MyBase.Columns("MASS")
            Me.columnEXTERNAL_ID = MyBase.Columns("EXTERNAL_ID")
            Me.columnTEXT_FIELD_1 = MyBase.Columns("TEXT_FIELD_1")
            Me.columnTEXT_FIELD_2 = MyBase.Columns("TEXT_FIELD_2")
            Me.columnTEXT_FIELD_3 = MyBase.Columns("TEXT_FIELD_3")
            Me.columnTEXT_FIELD_4 = MyBase.Columns("TEXT_FIELD_4")
            Me.columnTEXT_FIELD_5 = MyBase.Columns("TEXT_FIELD_5")
            Me.columnTEXT_FIELD_6 = MyBase.Columns("TEXT_FIELD_6")
            Me.columnGROUP_ID = MyBase.Columns("GROUP_ID")
            Me.columnPARENT_GROUP_ID = MyBase.Columns("PARENT_GROUP_ID")
            Me.columnSALES_PERSON = MyBase.Columns("SALES_PERSON")
            Me.columnVALIDITY_DAYS = MyBase.Columns("VALIDITY_DAYS")
            Me.columnPROJECT_ID = MyBase.Columns("PROJECT_ID")
            Me.columnDummyQueryEndField = MyBase.Columns("DummyQueryEndField")
            Me.columnCOUNTRY_OF_ORIGIN_NAME = MyBase.Columns("COUNTRY_OF_ORIGIN_NAME")
            Me.columnEU_COUNTRY = MyBase.Columns("EU_COUNTRY")
            Me.columnEU_COUNTRY_NAME = MyBase.Columns("EU_COUNTRY_NAME")
        End Sub
        
    End Class
    
End Class
