Option Strict Off
Option Explicit On

Partial Public Class dsQuotationUDO
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnQUOTATION_ID = New Global.System.Data.DataColumn("QUOTATION_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQUOTATION_ID)
            Me.columnQUOTATION_ITEM_ID = New Global.System.Data.DataColumn("QUOTATION_ITEM_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQUOTATION_ITEM_ID)
            Me.columnSUMMARYSEQ = New Global.System.Data.DataColumn("SUMMARYSEQ", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSUMMARYSEQ)
            Me.columnCOMPANY = New Global.System.Data.DataColumn("COMPANY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOMPANY)
            Me.columnDOCUMENT_NO = New Global.System.Data.DataColumn("DOCUMENT_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_NO)
            Me.columnREVISION_NO = New Global.System.Data.DataColumn("REVISION_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREVISION_NO)
            Me.columnDOCUMENT_TYPE = New Global.System.Data.DataColumn("DOCUMENT_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_TYPE)
            Me.columnDOCUMENT_TITLE = New Global.System.Data.DataColumn("DOCUMENT_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_TITLE)
            Me.columnDOCUMENT_DATE = New Global.System.Data.DataColumn("DOCUMENT_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_DATE)
            Me.columnDOCUMENTS_DELIVERY_DATE = New Global.System.Data.DataColumn("DOCUMENTS_DELIVERY_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_DELIVERY_DATE)
            Me.columnDEPARTMENT = New Global.System.Data.DataColumn("DEPARTMENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPARTMENT)
            Me.columnDEPARTMENT_NAME = New Global.System.Data.DataColumn("DEPARTMENT_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPARTMENT_NAME)
            Me.columnDIVISION = New Global.System.Data.DataColumn("DIVISION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIVISION)
            Me.columnDIVISION_NAME = New Global.System.Data.DataColumn("DIVISION_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDIVISION_NAME)
            Me.columnREFERENCE = New Global.System.Data.DataColumn("REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREFERENCE)
            Me.columnDOCUMENTS_REFERENCE_1 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_1)
            Me.columnDOCUMENTS_REFERENCE_2 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_2)
            Me.columnDOCUMENTS_REFERENCE_3 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_3)
            Me.columnDOCUMENTS_REFERENCE_4 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_4)
            Me.columnDOCUMENTS_REFERENCE_5 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_5)
            Me.columnDOCUMENTS_REFERENCE_6 = New Global.System.Data.DataColumn("DOCUMENTS_REFERENCE_6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENTS_REFERENCE_6)
            Me.columnDELIVERY_REFERENCE = New Global.System.Data.DataColumn("DELIVERY_REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELIVERY_REFERENCE)
            Me.columnSTART_DATE = New Global.System.Data.DataColumn("START_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTART_DATE)
            Me.columnEND_DATE = New Global.System.Data.DataColumn("END_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEND_DATE)
            Me.columnEXTERNAL_COMMENTS = New Global.System.Data.DataColumn("EXTERNAL_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEXTERNAL_COMMENTS)
            Me.columnINTERNAL_COMMENTS = New Global.System.Data.DataColumn("INTERNAL_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINTERNAL_COMMENTS)
            Me.columnDOCUMENT_STATUS = New Global.System.Data.DataColumn("DOCUMENT_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_STATUS)
            Me.columnCREATOR_ID = New Global.System.Data.DataColumn("CREATOR_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREATOR_ID)
            Me.columnCREATOR_NAME = New Global.System.Data.DataColumn("CREATOR_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREATOR_NAME)
            Me.columnAUTH_ID = New Global.System.Data.DataColumn("AUTH_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAUTH_ID)
            Me.columnAUTH_NAME = New Global.System.Data.DataColumn("AUTH_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAUTH_NAME)
            Me.columnLEDGER = New Global.System.Data.DataColumn("LEDGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLEDGER)
            Me.columnNOMINAL = New Global.System.Data.DataColumn("NOMINAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMINAL)
            Me.columnACCOUNT = New Global.System.Data.DataColumn("ACCOUNT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT)
            Me.columnACCOUNT_TITLE = New Global.System.Data.DataColumn("ACCOUNT_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_TITLE)
            Me.columnCONTACT = New Global.System.Data.DataColumn("CONTACT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCONTACT)
            Me.columnTAXCTRYCODE = New Global.System.Data.DataColumn("TAXCTRYCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTAXCTRYCODE)
            Me.columnTAXNUMBER = New Global.System.Data.DataColumn("TAXNUMBER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTAXNUMBER)
            Me.columnTELEPHONE = New Global.System.Data.DataColumn("TELEPHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTELEPHONE)
            Me.columnFAXNO = New Global.System.Data.DataColumn("FAXNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAXNO)
            Me.columnACCOUNT_COMMENTS = New Global.System.Data.DataColumn("ACCOUNT_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_COMMENTS)
            Me.columnACCOUNT_REFERENCE_1 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_1)
            Me.columnACCOUNT_REFERENCE_2 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_2)
            Me.columnACCOUNT_REFERENCE_3 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_3)
            Me.columnACCOUNT_REFERENCE_4 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_4)
            Me.columnACCOUNT_REFERENCE_5 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_5)
            Me.columnACCOUNT_REFERENCE_6 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_6)
            Me.columnACCOUNT_REFERENCE_7 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_7)
            Me.columnACCOUNT_REFERENCE_8 = New Global.System.Data.DataColumn("ACCOUNT_REFERENCE_8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_REFERENCE_8)
            Me.columnACCOUNT_URL = New Global.System.Data.DataColumn("ACCOUNT_URL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT_URL)
            Me.columnHOME_NET_VALUE = New Global.System.Data.DataColumn("HOME_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_NET_VALUE)
            Me.columnDOC_TRADE_DISCOUNT = New Global.System.Data.DataColumn("DOC_TRADE_DISCOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOC_TRADE_DISCOUNT)
            Me.columnVAT_CODE_RATE1 = New Global.System.Data.DataColumn("VAT_CODE_RATE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_CODE_RATE1)
            Me.columnVAT_CODE_RATE2 = New Global.System.Data.DataColumn("VAT_CODE_RATE2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_CODE_RATE2)
            Me.columnVAT_CODE_RATE3 = New Global.System.Data.DataColumn("VAT_CODE_RATE3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_CODE_RATE3)
            Me.columnVAT_TOTAL_RATE1 = New Global.System.Data.DataColumn("VAT_TOTAL_RATE1", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_TOTAL_RATE1)
            Me.columnVAT_TOTAL_RATE2 = New Global.System.Data.DataColumn("VAT_TOTAL_RATE2", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_TOTAL_RATE2)
            Me.columnVAT_TOTAL_RATE3 = New Global.System.Data.DataColumn("VAT_TOTAL_RATE3", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_TOTAL_RATE3)
            Me.columnHOME_VAT_VALUE = New Global.System.Data.DataColumn("HOME_VAT_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_VAT_VALUE)
            Me.columnHOME_GROSS_VALUE = New Global.System.Data.DataColumn("HOME_GROSS_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_GROSS_VALUE)
            Me.columnORIGINAL_TOTAL_NET_VALUE = New Global.System.Data.DataColumn("ORIGINAL_TOTAL_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORIGINAL_TOTAL_NET_VALUE)
            Me.columnCALC_HOME_NET_VALUE = New Global.System.Data.DataColumn("CALC_HOME_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALC_HOME_NET_VALUE)
            Me.columnTOTAL_MASS = New Global.System.Data.DataColumn("TOTAL_MASS", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_MASS)
            Me.columnDOCUMENT_NET_VALUE = New Global.System.Data.DataColumn("DOCUMENT_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_NET_VALUE)
            Me.columnDOCUMENT_CURRENCY = New Global.System.Data.DataColumn("DOCUMENT_CURRENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_CURRENCY)
            Me.columnDOCUMENT_VAT_TOTAL_RATE1 = New Global.System.Data.DataColumn("DOCUMENT_VAT_TOTAL_RATE1", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_VAT_TOTAL_RATE1)
            Me.columnDOCUMENT_VAT_TOTAL_RATE2 = New Global.System.Data.DataColumn("DOCUMENT_VAT_TOTAL_RATE2", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_VAT_TOTAL_RATE2)
            Me.columnDOCUMENT_VAT_TOTAL_RATE3 = New Global.System.Data.DataColumn("DOCUMENT_VAT_TOTAL_RATE3", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_VAT_TOTAL_RATE3)
            Me.columnHOME_CURRENCY_TITLE = New Global.System.Data.DataColumn("HOME_CURRENCY_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_CURRENCY_TITLE)
            Me.columnHOME_CURRENCY_SYMBOL = New Global.System.Data.DataColumn("HOME_CURRENCY_SYMBOL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_CURRENCY_SYMBOL)
            Me.columnDOCUMENT_CURRENCY_TITLE = New Global.System.Data.DataColumn("DOCUMENT_CURRENCY_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_CURRENCY_TITLE)
            Me.columnDOCUMENT_CURRENCY_SYMBOL = New Global.System.Data.DataColumn("DOCUMENT_CURRENCY_SYMBOL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_CURRENCY_SYMBOL)
            Me.columnHOME_CURRENCY = New Global.System.Data.DataColumn("HOME_CURRENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHOME_CURRENCY)
            Me.columnDOCUMENT_EXCH_RATE = New Global.System.Data.DataColumn("DOCUMENT_EXCH_RATE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_EXCH_RATE)
            Me.columnCURRENCY_REPORT = New Global.System.Data.DataColumn("CURRENCY_REPORT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_REPORT)
            Me.columnPAYMENT_TERM = New Global.System.Data.DataColumn("PAYMENT_TERM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_TERM)
            Me.columnDELIVERY_TERMS = New Global.System.Data.DataColumn("DELIVERY_TERMS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELIVERY_TERMS)
            Me.columnTERMS_MESSAGE = New Global.System.Data.DataColumn("TERMS_MESSAGE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERMS_MESSAGE)
            Me.columnTRANSPORT = New Global.System.Data.DataColumn("TRANSPORT", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSPORT)
            Me.columnTRANSPORT_MESSAGE = New Global.System.Data.DataColumn("TRANSPORT_MESSAGE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSPORT_MESSAGE)
            Me.columnTRANSACTION_TYPE = New Global.System.Data.DataColumn("TRANSACTION_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRANSACTION_TYPE)
            Me.columnCOUNTRY_OF_ORIGIN = New Global.System.Data.DataColumn("COUNTRY_OF_ORIGIN", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTRY_OF_ORIGIN)
            Me.columnCOPIES_PRINTED = New Global.System.Data.DataColumn("COPIES_PRINTED", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOPIES_PRINTED)
            Me.columnADDRESS_NAME = New Global.System.Data.DataColumn("ADDRESS_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDRESS_NAME)
            Me.columnADDRESS1 = New Global.System.Data.DataColumn("ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDRESS1)
            Me.columnADDRESS2 = New Global.System.Data.DataColumn("ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDRESS2)
            Me.columnADDRESS3 = New Global.System.Data.DataColumn("ADDRESS3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDRESS3)
            Me.columnCOUNTY = New Global.System.Data.DataColumn("COUNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTY)
            Me.columnPOST_TOWN = New Global.System.Data.DataColumn("POST_TOWN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOST_TOWN)
            Me.columnPOST_CODE = New Global.System.Data.DataColumn("POST_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOST_CODE)
            Me.columnCOUNTRY = New Global.System.Data.DataColumn("COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTRY)
            Me.columnDELY_ADDRESS_NAME = New Global.System.Data.DataColumn("DELY_ADDRESS_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_ADDRESS_NAME)
            Me.columnDELY_ADDRESS1 = New Global.System.Data.DataColumn("DELY_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_ADDRESS1)
            Me.columnDELY_ADDRESS2 = New Global.System.Data.DataColumn("DELY_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_ADDRESS2)
            Me.columnDELY_ADDRESS3 = New Global.System.Data.DataColumn("DELY_ADDRESS3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_ADDRESS3)
            Me.columnDELY_POST_TOWN = New Global.System.Data.DataColumn("DELY_POST_TOWN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_POST_TOWN)
            Me.columnDELY_COUNTY = New Global.System.Data.DataColumn("DELY_COUNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_COUNTY)
            Me.columnDELY_POST_CODE = New Global.System.Data.DataColumn("DELY_POST_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_POST_CODE)
            Me.columnDELY_COUNTRY = New Global.System.Data.DataColumn("DELY_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDELY_COUNTRY)
            Me.columnINV_ADDRESS_NAME = New Global.System.Data.DataColumn("INV_ADDRESS_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_ADDRESS_NAME)
            Me.columnINV_ADDRESS1 = New Global.System.Data.DataColumn("INV_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_ADDRESS1)
            Me.columnINV_ADDRESS2 = New Global.System.Data.DataColumn("INV_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_ADDRESS2)
            Me.columnINV_ADDRESS3 = New Global.System.Data.DataColumn("INV_ADDRESS3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_ADDRESS3)
            Me.columnINV_POST_TOWN = New Global.System.Data.DataColumn("INV_POST_TOWN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_POST_TOWN)
            Me.columnINV_COUNTY = New Global.System.Data.DataColumn("INV_COUNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_COUNTY)
            Me.columnINV_POST_CODE = New Global.System.Data.DataColumn("INV_POST_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_POST_CODE)
            Me.columnINV_COUNTRY = New Global.System.Data.DataColumn("INV_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINV_COUNTRY)
            Me.columnITEM_COMPANY = New Global.System.Data.DataColumn("ITEM_COMPANY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_COMPANY)
            Me.columnITEM_ID = New Global.System.Data.DataColumn("ITEM_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_ID)
            Me.columnREPLICA_ITEM_SEQ = New Global.System.Data.DataColumn("REPLICA_ITEM_SEQ", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREPLICA_ITEM_SEQ)
            Me.columnLINE_NO = New Global.System.Data.DataColumn("LINE_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLINE_NO)
            Me.columnDESCRIPTION = New Global.System.Data.DataColumn("DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPTION)
            Me.columnPRINT_DESCRIPTION = New Global.System.Data.DataColumn("PRINT_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRINT_DESCRIPTION)
            Me.columnITEM_DELIVERY_DATE = New Global.System.Data.DataColumn("ITEM_DELIVERY_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_DELIVERY_DATE)
            Me.columnITEM_COMMENTS = New Global.System.Data.DataColumn("ITEM_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_COMMENTS)
            Me.columnITEM_INTERNAL_COMMENTS = New Global.System.Data.DataColumn("ITEM_INTERNAL_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_INTERNAL_COMMENTS)
            Me.columnITEM_REFERENCE = New Global.System.Data.DataColumn("ITEM_REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_REFERENCE)
            Me.columnACCOUNT1 = New Global.System.Data.DataColumn("ACCOUNT1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnACCOUNT1)
            Me.columnL3_ACCOUNT = New Global.System.Data.DataColumn("L3_ACCOUNT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnL3_ACCOUNT)
            Me.columnITEM_NOMINAL = New Global.System.Data.DataColumn("ITEM_NOMINAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_NOMINAL)
            Me.columnITEM_STATUS = New Global.System.Data.DataColumn("ITEM_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_STATUS)
            Me.columnITEM_INVOICE_STATUS = New Global.System.Data.DataColumn("ITEM_INVOICE_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_INVOICE_STATUS)
            Me.columnQUANTITY = New Global.System.Data.DataColumn("QUANTITY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQUANTITY)
            Me.columnDOCUMENT_QTY = New Global.System.Data.DataColumn("DOCUMENT_QTY", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_QTY)
            Me.columnDOCUMENT_PRICE = New Global.System.Data.DataColumn("DOCUMENT_PRICE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_PRICE)
            Me.columnITEM_PRICE = New Global.System.Data.DataColumn("ITEM_PRICE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_PRICE)
            Me.columnORIGINAL_ITEM_PRICE = New Global.System.Data.DataColumn("ORIGINAL_ITEM_PRICE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORIGINAL_ITEM_PRICE)
            Me.columnORIGINAL_GROSS_PRICE = New Global.System.Data.DataColumn("ORIGINAL_GROSS_PRICE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORIGINAL_GROSS_PRICE)
            Me.columnTRADE_DISCOUNT = New Global.System.Data.DataColumn("TRADE_DISCOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRADE_DISCOUNT)
            Me.columnTRADE_COMMISSION = New Global.System.Data.DataColumn("TRADE_COMMISSION", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTRADE_COMMISSION)
            Me.columnITEM_HOME_NET_VALUE = New Global.System.Data.DataColumn("ITEM_HOME_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_HOME_NET_VALUE)
            Me.columnITEM_DOCUMENT_NET_VALUE = New Global.System.Data.DataColumn("ITEM_DOCUMENT_NET_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_DOCUMENT_NET_VALUE)
            Me.columnITEM_TAX_CODE = New Global.System.Data.DataColumn("ITEM_TAX_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_TAX_CODE)
            Me.columnITEM_TAX_RATE = New Global.System.Data.DataColumn("ITEM_TAX_RATE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_TAX_RATE)
            Me.columnITEM_VAT_VALUE = New Global.System.Data.DataColumn("ITEM_VAT_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_VAT_VALUE)
            Me.columnDOCUMENT_VAT_VALUE = New Global.System.Data.DataColumn("DOCUMENT_VAT_VALUE", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCUMENT_VAT_VALUE)
            Me.columnDOC_ITEM_UOM_CODE = New Global.System.Data.DataColumn("DOC_ITEM_UOM_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOC_ITEM_UOM_CODE)
            Me.columnUOM_CODE = New Global.System.Data.DataColumn("UOM_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUOM_CODE)
            Me.columnUOM_SYMBOL = New Global.System.Data.DataColumn("UOM_SYMBOL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUOM_SYMBOL)
            Me.columnUOM_DESCRIPTION = New Global.System.Data.DataColumn("UOM_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUOM_DESCRIPTION)
            Me.columnMODULE = New Global.System.Data.DataColumn("MODULE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.columnMODULE.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "MODULEColumn")
            Me.columnMODULE.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnMODULE")
            Me.columnMODULE.ExtendedProperties.Add("Generator_UserColumnName", "MODULE")
            MyBase.Columns.Add(Me.columnMODULE)
            Me.columnITEM_UOM_CODE = New Global.System.Data.DataColumn("ITEM_UOM_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITEM_UOM_CODE)
            Me.columnMASS = New Global.System.Data.DataColumn("MASS", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMASS)
            Me.columnEXTERNAL_ID = New Global.System.Data.DataColumn("EXTERNAL_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEXTERNAL_ID)
            Me.columnTEXT_FIELD_1 = New Global.System.Data.DataColumn("TEXT_FIELD_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_1)
            Me.columnTEXT_FIELD_2 = New Global.System.Data.DataColumn("TEXT_FIELD_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_2)
            Me.columnTEXT_FIELD_3 = New Global.System.Data.DataColumn("TEXT_FIELD_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_3)
            Me.columnTEXT_FIELD_4 = New Global.System.Data.DataColumn("TEXT_FIELD_4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_4)
            Me.columnTEXT_FIELD_5 = New Global.System.Data.DataColumn("TEXT_FIELD_5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_5)
            Me.columnTEXT_FIELD_6 = New Global.System.Data.DataColumn("TEXT_FIELD_6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTEXT_FIELD_6)
            Me.columnGROUP_ID = New Global.System.Data.DataColumn("GROUP_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGROUP_ID)
            Me.columnPARENT_GROUP_ID = New Global.System.Data.DataColumn("PARENT_GROUP_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPARENT_GROUP_ID)
            Me.columnSALES_PERSON = New Global.System.Data.DataColumn("SALES_PERSON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSALES_PERSON)
            Me.columnVALIDITY_DAYS = New Global.System.Data.DataColumn("VALIDITY_DAYS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVALIDITY_DAYS)
            Me.columnPROJECT_ID = New Global.System.Data.DataColumn("PROJECT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPROJECT_ID)
            Me.columnDummyQueryEndField = New Global.System.Data.DataColumn("DummyQueryEndField", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDummyQueryEndField)
            Me.columnCOUNTRY_OF_ORIGIN_NAME = New Global.System.Data.DataColumn("COUNTRY_OF_ORIGIN_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTRY_OF_ORIGIN_NAME)
            Me.columnEU_COUNTRY = New Global.System.Data.DataColumn("EU_COUNTRY", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEU_COUNTRY)
            Me.columnEU_COUNTRY_NAME = New Global.System.Data.DataColumn("EU_COUNTRY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEU_COUNTRY_NAME)
            Me.columnQUOTATION_ID.AutoIncrement = true
            Me.columnQUOTATION_ID.AutoIncrementSeed = -1
            Me.columnQUOTATION_ID.AutoIncrementStep = -1
            Me.columnQUOTATION_ID.AllowDBNull = false
            Me.columnQUOTATION_ID.ReadOnly = true
            Me.columnQUOTATION_ITEM_ID.AutoIncrement = true
            Me.columnQUOTATION_ITEM_ID.AutoIncrementSeed = -1
            Me.columnQUOTATION_ITEM_ID.AutoIncrementStep = -1
            Me.columnQUOTATION_ITEM_ID.AllowDBNull = false
            Me.columnQUOTATION_ITEM_ID.ReadOnly = true
            Me.columnSUMMARYSEQ.ReadOnly = true
            Me.columnCOMPANY.AllowDBNull = false
            Me.columnCOMPANY.MaxLength = 12
            Me.columnDOCUMENT_NO.AllowDBNull = false
            Me.columnDOCUMENT_NO.MaxLength = 15
            Me.columnREVISION_NO.AllowDBNull = false
            Me.columnDOCUMENT_TYPE.AllowDBNull = false
            Me.columnDOCUMENT_TYPE.MaxLength = 2
            Me.columnDOCUMENT_TITLE.AllowDBNull = false
            Me.columnDOCUMENT_TITLE.MaxLength = 40
            Me.columnDOCUMENT_DATE.AllowDBNull = false
            Me.columnDEPARTMENT.MaxLength = 4
            Me.columnDEPARTMENT_NAME.ReadOnly = true
            Me.columnDEPARTMENT_NAME.MaxLength = 40
            Me.columnDIVISION.MaxLength = 4
            Me.columnDIVISION_NAME.ReadOnly = true
            Me.columnDIVISION_NAME.MaxLength = 40
            Me.columnREFERENCE.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_1.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_2.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_3.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_4.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_5.MaxLength = 60
            Me.columnDOCUMENTS_REFERENCE_6.MaxLength = 60
            Me.columnDELIVERY_REFERENCE.MaxLength = 50
            Me.columnEXTERNAL_COMMENTS.MaxLength = 250
            Me.columnINTERNAL_COMMENTS.MaxLength = 250
            Me.columnDOCUMENT_STATUS.AllowDBNull = false
            Me.columnDOCUMENT_STATUS.MaxLength = 2
            Me.columnCREATOR_ID.MaxLength = 20
            Me.columnCREATOR_NAME.MaxLength = 80
            Me.columnAUTH_ID.MaxLength = 20
            Me.columnAUTH_NAME.MaxLength = 80
            Me.columnLEDGER.MaxLength = 30
            Me.columnNOMINAL.ReadOnly = true
            Me.columnNOMINAL.MaxLength = 1
            Me.columnACCOUNT.MaxLength = 30
            Me.columnACCOUNT_TITLE.MaxLength = 50
            Me.columnCONTACT.MaxLength = 50
            Me.columnTAXCTRYCODE.MaxLength = 2
            Me.columnTAXNUMBER.MaxLength = 20
            Me.columnTELEPHONE.MaxLength = 32
            Me.columnFAXNO.MaxLength = 32
            Me.columnACCOUNT_COMMENTS.MaxLength = 255
            Me.columnACCOUNT_REFERENCE_1.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_2.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_3.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_4.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_5.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_6.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_7.MaxLength = 60
            Me.columnACCOUNT_REFERENCE_8.MaxLength = 60
            Me.columnACCOUNT_URL.MaxLength = 254
            Me.columnVAT_CODE_RATE1.MaxLength = 12
            Me.columnVAT_CODE_RATE2.MaxLength = 12
            Me.columnVAT_CODE_RATE3.MaxLength = 12
            Me.columnHOME_VAT_VALUE.ReadOnly = true
            Me.columnHOME_GROSS_VALUE.ReadOnly = true
            Me.columnORIGINAL_TOTAL_NET_VALUE.ReadOnly = true
            Me.columnCALC_HOME_NET_VALUE.ReadOnly = true
            Me.columnTOTAL_MASS.ReadOnly = true
            Me.columnDOCUMENT_CURRENCY.MaxLength = 12
            Me.columnHOME_CURRENCY_TITLE.MaxLength = 80
            Me.columnHOME_CURRENCY_SYMBOL.ReadOnly = true
            Me.columnHOME_CURRENCY_SYMBOL.MaxLength = 4
            Me.columnDOCUMENT_CURRENCY_TITLE.MaxLength = 80
            Me.columnDOCUMENT_CURRENCY_SYMBOL.ReadOnly = true
            Me.columnDOCUMENT_CURRENCY_SYMBOL.MaxLength = 4
            Me.columnHOME_CURRENCY.MaxLength = 12
            Me.columnCURRENCY_REPORT.ReadOnly = true
            Me.columnCURRENCY_REPORT.MaxLength = 1
            Me.columnPAYMENT_TERM.MaxLength = 255
            Me.columnTERMS_MESSAGE.ReadOnly = true
            Me.columnTERMS_MESSAGE.MaxLength = 40
            Me.columnTRANSPORT_MESSAGE.ReadOnly = true
            Me.columnTRANSPORT_MESSAGE.MaxLength = 40
            Me.columnTRANSACTION_TYPE.MaxLength = 2
            Me.columnADDRESS_NAME.MaxLength = 50
            Me.columnADDRESS1.MaxLength = 50
            Me.columnADDRESS2.MaxLength = 50
            Me.columnADDRESS3.MaxLength = 50
            Me.columnCOUNTY.MaxLength = 40
            Me.columnPOST_TOWN.MaxLength = 40
            Me.columnPOST_CODE.MaxLength = 12
            Me.columnCOUNTRY.MaxLength = 40
            Me.columnDELY_ADDRESS_NAME.MaxLength = 50
            Me.columnDELY_ADDRESS1.MaxLength = 50
            Me.columnDELY_ADDRESS2.MaxLength = 50
            Me.columnDELY_ADDRESS3.MaxLength = 50
            Me.columnDELY_POST_TOWN.MaxLength = 40
            Me.columnDELY_COUNTY.MaxLength = 40
            Me.columnDELY_POST_CODE.MaxLength = 12
            Me.columnDELY_COUNTRY.MaxLength = 40
            Me.columnINV_ADDRESS_NAME.MaxLength = 50
            Me.columnINV_ADDRESS1.MaxLength = 50
            Me.columnINV_ADDRESS2.MaxLength = 50
            Me.columnINV_ADDRESS3.MaxLength = 50
            Me.columnINV_POST_TOWN.MaxLength = 40
            Me.columnINV_COUNTY.MaxLength = 40
            Me.columnINV_POST_CODE.MaxLength = 12
            Me.columnINV_COUNTRY.MaxLength = 40
            Me.columnITEM_COMPANY.AllowDBNull = false
            Me.columnITEM_COMPANY.MaxLength = 12
            Me.columnITEM_ID.AllowDBNull = false
            Me.columnITEM_ID.MaxLength = 40
            Me.columnREPLICA_ITEM_SEQ.AllowDBNull = false
            Me.columnDESCRIPTION.AllowDBNull = false
            Me.columnDESCRIPTION.MaxLength = 100
            Me.columnPRINT_DESCRIPTION.ReadOnly = true
            Me.columnPRINT_DESCRIPTION.MaxLength = 100
            Me.columnITEM_COMMENTS.MaxLength = 250
            Me.columnITEM_INTERNAL_COMMENTS.MaxLength = 250
            Me.columnITEM_REFERENCE.MaxLength = 40
            Me.columnACCOUNT1.MaxLength = 30
            Me.columnL3_ACCOUNT.MaxLength = 30
            Me.columnITEM_NOMINAL.MaxLength = 30
            Me.columnITEM_STATUS.AllowDBNull = false
            Me.columnITEM_STATUS.MaxLength = 2
            Me.columnITEM_INVOICE_STATUS.ReadOnly = true
            Me.columnITEM_INVOICE_STATUS.MaxLength = 1
            Me.columnDOCUMENT_QTY.ReadOnly = true
            Me.columnORIGINAL_GROSS_PRICE.ReadOnly = true
            Me.columnTRADE_COMMISSION.ReadOnly = true
            Me.columnITEM_TAX_CODE.MaxLength = 12
            Me.columnDOC_ITEM_UOM_CODE.MaxLength = 4
            Me.columnUOM_CODE.MaxLength = 3
            Me.columnUOM_SYMBOL.MaxLength = 15
            Me.columnUOM_DESCRIPTION.MaxLength = 25
            Me.columnMODULE.MaxLength = 2
            Me.columnITEM_UOM_CODE.ReadOnly = true
            Me.columnITEM_UOM_CODE.MaxLength = 4
            Me.columnEXTERNAL_ID.MaxLength = 40
            Me.columnTEXT_FIELD_1.ReadOnly = true
            Me.columnTEXT_FIELD_1.MaxLength = 40
            Me.columnTEXT_FIELD_2.ReadOnly = true
            Me.columnTEXT_FIELD_2.MaxLength = 40
            Me.columnTEXT_FIELD_3.ReadOnly = true
            Me.columnTEXT_FIELD_3.MaxLength = 40
            Me.columnTEXT_FIELD_4.ReadOnly = true
            Me.columnTEXT_FIELD_4.MaxLength = 40
            Me.columnTEXT_FIELD_5.ReadOnly = true
            Me.columnTEXT_FIELD_5.MaxLength = 40
            Me.columnTEXT_FIELD_6.ReadOnly = true
            Me.columnTEXT_FIELD_6.MaxLength = 40
            Me.columnSALES_PERSON.AllowDBNull = false
            Me.columnSALES_PERSON.MaxLength = 255
            Me.columnDummyQueryEndField.ReadOnly = true
            Me.columnDummyQueryEndField.MaxLength = 9
            Me.columnCOUNTRY_OF_ORIGIN_NAME.ReadOnly = true
            Me.columnCOUNTRY_OF_ORIGIN_NAME.MaxLength = 30
            Me.columnEU_COUNTRY_NAME.ReadOnly = true
            Me.columnEU_COUNTRY_NAME.MaxLength = 30
        End Sub
        
    End Class
    
End Class
