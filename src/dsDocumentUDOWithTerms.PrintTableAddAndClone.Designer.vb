Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function AddPrintRow( _
                    ByVal SUMMARYSEQ As Integer,  _
                    ByVal COMPANY As String,  _
                    ByVal DOCUMENT_NO As String,  _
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
                    ByVal CONTRACT_START As Date,  _
                    ByVal CONTRACT_END As Date,  _
                    ByVal DOCUMENT_COMMENTS As String,  _
                    ByVal INTERNAL_COMMENTS As String,  _
                    ByVal DOCUMENT_STATUS As String,  _
                    ByVal INVOICE_STATUS As String,  _
                    ByVal POSTED_DATE As Date,  _
                    ByVal DUE_DATE As Date,  _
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
                    ByVal NET_RETAIL_VALUE As Double,  _
                    ByVal DOC_TRADE_DISCOUNT As Decimal,  _
                    ByVal SETTLEMENT_SEQNO As Integer,  _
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
                    ByVal TOTAL_NET_VALUE_EX_CARR As Double,  _
                    ByVal TOTAL_NET_VALUE_CARR As Double,  _
                    ByVal DOCUMENT_NET_VALUE_EX_CARR As Double,  _
                    ByVal DOCUMENT_NET_VALUE_CARR As Double,  _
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
                    ByVal STOCK_LOCATION As String,  _
                    ByVal STOCK_SUBLOCATION As String,  _
                    ByVal TRANSF_FROM_LOC As String,  _
                    ByVal TRANSF_FROM_SUBLOC As String,  _
                    ByVal OBJECTS As String,  _
                    ByVal DELIVERY_TERMS As Integer,  _
                    ByVal TERMS_MESSAGE As String,  _
                    ByVal TRANSPORT As Integer,  _
                    ByVal TRANSPORT_MESSAGE As String,  _
                    ByVal TRANSACTION_TYPE As String,  _
                    ByVal COUNTRY_OF_ORIGIN As Integer,  _
                    ByVal EU_COUNTRY As Integer,  _
                    ByVal PACKED_WITH_DOC As String,  _
                    ByVal REQUISITIONER As Integer,  _
                    ByVal PARENT_DOCUMENT_NO As String,  _
                    ByVal REPLACES_DOC_NO As String,  _
                    ByVal COPIES_PRINTED As Integer,  _
                    ByVal PROJECT1 As Integer,  _
                    ByVal PROJECT2 As Integer,  _
                    ByVal PROJECT3 As Integer,  _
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
                    ByVal TAG_VALUE As String,  _
                    ByVal INV_TAG_VALUE As String,  _
                    ByVal DELY_TAG_VALUE As String,  _
                    ByVal PAYMENT_TERM_CODE As String,  _
                    ByVal PAYMENT_TERM As String,  _
                    ByVal ITEM_ID As String,  _
                    ByVal REPLICA_ITEM_SEQ As Integer,  _
                    ByVal LINE_NO As Integer,  _
                    ByVal DESCRIPTION As String,  _
                    ByVal PRINT_DESCRIPTION As String,  _
                    ByVal ITEM_DELIVERY_DATE As Date,  _
                    ByVal ITEM_COMMENTS As String,  _
                    ByVal ITEM_INTERNAL_COMMENTS As String,  _
                    ByVal ITEM_REFERENCE As String,  _
                    ByVal ITEM_DEPARTMENT As String,  _
                    ByVal ACCOUNT1 As String,  _
                    ByVal L3_ACCOUNT As String,  _
                    ByVal ITEM_NOMINAL As String,  _
                    ByVal ITEM_STATUS As String,  _
                    ByVal ITEM_INVOICE_STATUS As String,  _
                    ByVal QUANTITY As Double,  _
                    ByVal DOCUMENT_QTY As Double,  _
                    ByVal DELIVERED_QTY As Double,  _
                    ByVal OUTSTANDING_QTY As Double,  _
                    ByVal STOCKTAKE_QTY As Double,  _
                    ByVal PARENT_UNDELIVERED As Double,  _
                    ByVal DOCUMENT_PRICE As Double,  _
                    ByVal ITEM_PRICE As Double,  _
                    ByVal ORIGINAL_ITEM_PRICE As Double,  _
                    ByVal ORIGINAL_GROSS_PRICE As Double,  _
                    ByVal TRADE_DISCOUNT As Decimal,  _
                    ByVal TRADE_COMMISSION As Decimal,  _
                    ByVal NET_RETAIL_PRICE As Double,  _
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
                    ByVal STOCK_SUBLOCATION1 As String,  _
                    ByVal TRANSF_FROM_SUBLOC1 As String,  _
                    ByVal ITEM_LOCATION As String,  _
                    ByVal TF_ITEM_LOCATION As String,  _
                    ByVal OBJECTS1 As String,  _
                    ByVal SPEC_ID As Integer,  _
                    ByVal MASS As Double,  _
                    ByVal ITEM_COUNTRY_OF_ORIGIN As Integer,  _
                    ByVal COMMODITY_CODE As String,  _
                    ByVal REQUISITIONER1 As Integer,  _
                    ByVal REQUIRED_BY As Date,  _
                    ByVal PARENT_DOCUMENT_NO1 As String,  _
                    ByVal BATCH_NO As String,  _
                    ByVal MULTIPLE_BATCHES As String,  _
                    ByVal EXTERNAL_ID As String,  _
                    ByVal TEXT_FIELD_1 As String,  _
                    ByVal TEXT_FIELD_2 As String,  _
                    ByVal TEXT_FIELD_3 As String,  _
                    ByVal TEXT_FIELD_4 As String,  _
                    ByVal TEXT_FIELD_5 As String,  _
                    ByVal TEXT_FIELD_6 As String,  _
                    ByVal RETAIL_PRICE As Double,  _
                    ByVal GROUP_ID As Integer,  _
                    ByVal PARENT_GROUP_ID As Integer,  _
                    ByVal ACCOUNT_ITEM_REFERENCE As String,  _
                    ByVal EFFECTIVE_FROM As Date,  _
                    ByVal EFFECTIVE_TO As Date,  _
                    ByVal TARGET_ITEM_PURCH_DOC_NO As String,  _
                    ByVal TARGET_ITEM_PURCH_SEQ As Integer,  _
                    ByVal TARGET_ITEM_PURCH_QTY As Double,  _
                    ByVal TARGET_ITEM_SALES_DOC_NO As String,  _
                    ByVal TARGET_ITEM_SALES_SEQ As Integer,  _
                    ByVal TARGET_ITEM_SALES_QTY As Double,  _
                    ByVal ZERO_VALUE_REASON As String,  _
                    ByVal TARGET_ITEM_DELY_DATE As Date,  _
                    ByVal SUPPLYING_LEDGER As String,  _
                    ByVal SUPPLYING_ACCOUNT As String,  _
                    ByVal SUPPLYING_ACC_TITLE As String,  _
                    ByVal DELY_ITEM_TF1 As String,  _
                    ByVal DELY_ITEM_TF2 As String,  _
                    ByVal DELY_ITEM_TF3 As String,  _
                    ByVal DELY_ITEM_TF4 As String,  _
                    ByVal DELY_ITEM_TF5 As String,  _
                    ByVal DELY_ITEM_TF6 As String,  _
                    ByVal CONFIRMATION_DATE As Date,  _
                    ByVal CONSIGNOR_NAME As String,  _
                    ByVal CONSIGNMENT_NOTE_NO As String,  _
                    ByVal CONSIGNMENT_PACKAGES As Integer,  _
                    ByVal CORPORATE_EVENT_PERFORMANCE_DATE As String,  _
                    ByVal CORPORATE_EVENT_PACKAGE_NAME As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_1 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_2 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_3 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_4 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_5 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_6 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_7 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_8 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_9 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_10 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_11 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_12 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_13 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_14 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_15 As String,  _
                    ByVal PRODUCT_DETAILS_TEXT_16 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_1 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_2 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_3 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_4 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_5 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_6 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_7 As String,  _
                    ByVal PRODUCT_DETAILS_BIT_8 As String,  _
                    ByVal DummyQueryEndField As String,  _
                    ByVal COUNTRY_OF_ORIGIN_NAME As String,  _
                    ByVal EU_COUNTRY_NAME As String,  _
                    ByVal COMBINED_DELIVERY_DATE As Date) As PrintRow
            Dim rowPrintRow As PrintRow = CType(Me.NewRow,PrintRow)
            Dim columnValuesArray() As Object = New Object() {SUMMARYSEQ, COMPANY, DOCUMENT_NO, DOCUMENT_TYPE, DOCUMENT_TITLE, DOCUMENT_DATE, DOCUMENTS_DELIVERY_DATE, DEPARTMENT, DEPARTMENT_NAME, DIVISION, DIVISION_NAME, REFERENCE, DOCUMENTS_REFERENCE_1, DOCUMENTS_REFERENCE_2, DOCUMENTS_REFERENCE_3, DOCUMENTS_REFERENCE_4, DOCUMENTS_REFERENCE_5, DOCUMENTS_REFERENCE_6, DELIVERY_REFERENCE, START_DATE, END_DATE, CONTRACT_START, CONTRACT_END, DOCUMENT_COMMENTS, INTERNAL_COMMENTS, DOCUMENT_STATUS, INVOICE_STATUS, POSTED_DATE, DUE_DATE, CREATOR_ID, CREATOR_NAME, AUTH_ID, AUTH_NAME, LEDGER, NOMINAL, ACCOUNT, ACCOUNT_TITLE, CONTACT, TAXCTRYCODE, TAXNUMBER, TELEPHONE, FAXNO, ACCOUNT_COMMENTS, ACCOUNT_REFERENCE_1, ACCOUNT_REFERENCE_2, ACCOUNT_REFERENCE_3, ACCOUNT_REFERENCE_4, ACCOUNT_REFERENCE_5, ACCOUNT_REFERENCE_6, ACCOUNT_REFERENCE_7, ACCOUNT_REFERENCE_8, ACCOUNT_URL, HOME_NET_VALUE, NET_RETAIL_VALUE, DOC_TRADE_DISCOUNT, SETTLEMENT_SEQNO, VAT_CODE_RATE1, VAT_CODE_RATE2, VAT_CODE_RATE3, VAT_TOTAL_RATE1, VAT_TOTAL_RATE2, VAT_TOTAL_RATE3, HOME_VAT_VALUE, HOME_GROSS_VALUE, ORIGINAL_TOTAL_NET_VALUE, CALC_HOME_NET_VALUE, TOTAL_MASS, TOTAL_NET_VALUE_EX_CARR, TOTAL_NET_VALUE_CARR, DOCUMENT_NET_VALUE_EX_CARR, DOCUMENT_NET_VALUE_CARR, DOCUMENT_NET_VALUE, DOCUMENT_CURRENCY, DOCUMENT_VAT_TOTAL_RATE1, DOCUMENT_VAT_TOTAL_RATE2, DOCUMENT_VAT_TOTAL_RATE3, HOME_CURRENCY_TITLE, HOME_CURRENCY_SYMBOL, DOCUMENT_CURRENCY_TITLE, DOCUMENT_CURRENCY_SYMBOL, HOME_CURRENCY, DOCUMENT_EXCH_RATE, CURRENCY_REPORT, STOCK_LOCATION, STOCK_SUBLOCATION, TRANSF_FROM_LOC, TRANSF_FROM_SUBLOC, OBJECTS, DELIVERY_TERMS, TERMS_MESSAGE, TRANSPORT, TRANSPORT_MESSAGE, TRANSACTION_TYPE, COUNTRY_OF_ORIGIN, EU_COUNTRY, PACKED_WITH_DOC, REQUISITIONER, PARENT_DOCUMENT_NO, REPLACES_DOC_NO, COPIES_PRINTED, PROJECT1, PROJECT2, PROJECT3, ADDRESS_NAME, ADDRESS1, ADDRESS2, ADDRESS3, COUNTY, POST_TOWN, POST_CODE, COUNTRY, DELY_ADDRESS_NAME, DELY_ADDRESS1, DELY_ADDRESS2, DELY_ADDRESS3, DELY_POST_TOWN, DELY_COUNTY, DELY_POST_CODE, DELY_COUNTRY, INV_ADDRESS_NAME, INV_ADDRESS1, INV_ADDRESS2, INV_ADDRESS3, INV_POST_TOWN, INV_COUNTY, INV_POST_CODE, INV_COUNTRY, TAG_VALUE, INV_TAG_VALUE, DELY_TAG_VALUE, PAYMENT_TERM_CODE, PAYMENT_TERM, ITEM_ID, REPLICA_ITEM_SEQ, LINE_NO, DESCRIPTION, PRINT_DESCRIPTION, ITEM_DELIVERY_DATE, ITEM_COMMENTS, ITEM_INTERNAL_COMMENTS, ITEM_REFERENCE, ITEM_DEPARTMENT, ACCOUNT1, L3_ACCOUNT, ITEM_NOMINAL, ITEM_STATUS, ITEM_INVOICE_STATUS, QUANTITY, DOCUMENT_QTY, DELIVERED_QTY, OUTSTANDING_QTY, STOCKTAKE_QTY, PARENT_UNDELIVERED, DOCUMENT_PRICE, ITEM_PRICE, ORIGINAL_ITEM_PRICE, ORIGINAL_GROSS_PRICE, TRADE_DISCOUNT, TRADE_COMMISSION, NET_RETAIL_PRICE, ITEM_HOME_NET_VALUE, ITEM_DOCUMENT_NET_VALUE, ITEM_TAX_CODE, ITEM_TAX_RATE, ITEM_VAT_VALUE, DOCUMENT_VAT_VALUE, DOC_ITEM_UOM_CODE, UOM_CODE, UOM_SYMBOL, UOM_DESCRIPTION, _MODULE, ITEM_UOM_CODE, STOCK_SUBLOCATION1, TRANSF_FROM_SUBLOC1, ITEM_LOCATION, TF_ITEM_LOCATION, OBJECTS1, SPEC_ID, MASS, ITEM_COUNTRY_OF_ORIGIN, COMMODITY_CODE, REQUISITIONER1, REQUIRED_BY, PARENT_DOCUMENT_NO1, BATCH_NO, MULTIPLE_BATCHES, EXTERNAL_ID, TEXT_FIELD_1, TEXT_FIELD_2, TEXT_FIELD_3, TEXT_FIELD_4, TEXT_FIELD_5, TEXT_FIELD_6, RETAIL_PRICE, GROUP_ID, PARENT_GROUP_ID, ACCOUNT_ITEM_REFERENCE, EFFECTIVE_FROM, EFFECTIVE_TO, TARGET_ITEM_PURCH_DOC_NO, TARGET_ITEM_PURCH_SEQ, TARGET_ITEM_PURCH_QTY, TARGET_ITEM_SALES_DOC_NO, TARGET_ITEM_SALES_SEQ, TARGET_ITEM_SALES_QTY, ZERO_VALUE_REASON, TARGET_ITEM_DELY_DATE, SUPPLYING_LEDGER, SUPPLYING_ACCOUNT, SUPPLYING_ACC_TITLE, DELY_ITEM_TF1, DELY_ITEM_TF2, DELY_ITEM_TF3, DELY_ITEM_TF4, DELY_ITEM_TF5, DELY_ITEM_TF6, CONFIRMATION_DATE, CONSIGNOR_NAME, CONSIGNMENT_NOTE_NO, CONSIGNMENT_PACKAGES, CORPORATE_EVENT_PERFORMANCE_DATE, CORPORATE_EVENT_PACKAGE_NAME, PRODUCT_DETAILS_TEXT_1, PRODUCT_DETAILS_TEXT_2, PRODUCT_DETAILS_TEXT_3, PRODUCT_DETAILS_TEXT_4, PRODUCT_DETAILS_TEXT_5, PRODUCT_DETAILS_TEXT_6, PRODUCT_DETAILS_TEXT_7, PRODUCT_DETAILS_TEXT_8, PRODUCT_DETAILS_TEXT_9, PRODUCT_DETAILS_TEXT_10, PRODUCT_DETAILS_TEXT_11, PRODUCT_DETAILS_TEXT_12, PRODUCT_DETAILS_TEXT_13, PRODUCT_DETAILS_TEXT_14, PRODUCT_DETAILS_TEXT_15, PRODUCT_DETAILS_TEXT_16, PRODUCT_DETAILS_BIT_1, PRODUCT_DETAILS_BIT_2, PRODUCT_DETAILS_BIT_3, PRODUCT_DETAILS_BIT_4, PRODUCT_DETAILS_BIT_5, PRODUCT_DETAILS_BIT_6, PRODUCT_DETAILS_BIT_7, PRODUCT_DETAILS_BIT_8, DummyQueryEndField, COUNTRY_OF_ORIGIN_NAME, EU_COUNTRY_NAME, COMBINED_DELIVERY_DATE}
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
        
    End Class
    
End Class
