Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet

    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)

        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Public ReadOnly Property CREATOR_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCREATOR_NAME
            End Get
        End Property

        Public ReadOnly Property AUTH_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAUTH_ID
            End Get
        End Property

        Public ReadOnly Property AUTH_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAUTH_NAME
            End Get
        End Property

        Public ReadOnly Property LEDGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLEDGER
            End Get
        End Property

        Public ReadOnly Property NOMINALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMINAL
            End Get
        End Property

        Public ReadOnly Property ACCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_TITLE
            End Get
        End Property

        Public ReadOnly Property CONTACTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONTACT
            End Get
        End Property

        Public ReadOnly Property TAXCTRYCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTAXCTRYCODE
            End Get
        End Property

        Public ReadOnly Property TAXNUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTAXNUMBER
            End Get
        End Property

        Public ReadOnly Property TELEPHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTELEPHONE
            End Get
        End Property

        Public ReadOnly Property FAXNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAXNO
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_COMMENTS
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_1
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_2
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_3
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_4
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_5
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_6
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_7
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_REFERENCE_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_REFERENCE_8
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_URLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_URL
            End Get
        End Property

        Public ReadOnly Property HOME_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property NET_RETAIL_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNET_RETAIL_VALUE
            End Get
        End Property

        Public ReadOnly Property DOC_TRADE_DISCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOC_TRADE_DISCOUNT
            End Get
        End Property

        Public ReadOnly Property SETTLEMENT_SEQNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSETTLEMENT_SEQNO
            End Get
        End Property

        Public ReadOnly Property VAT_CODE_RATE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_CODE_RATE1
            End Get
        End Property

        Public ReadOnly Property VAT_CODE_RATE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_CODE_RATE2
            End Get
        End Property

        Public ReadOnly Property VAT_CODE_RATE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_CODE_RATE3
            End Get
        End Property

        Public ReadOnly Property VAT_TOTAL_RATE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_TOTAL_RATE1
            End Get
        End Property

        Public ReadOnly Property VAT_TOTAL_RATE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_TOTAL_RATE2
            End Get
        End Property

        Public ReadOnly Property VAT_TOTAL_RATE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_TOTAL_RATE3
            End Get
        End Property

        Public ReadOnly Property HOME_VAT_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_VAT_VALUE
            End Get
        End Property

        Public ReadOnly Property HOME_GROSS_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_GROSS_VALUE
            End Get
        End Property

        Public ReadOnly Property ORIGINAL_TOTAL_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnORIGINAL_TOTAL_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property CALC_HOME_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALC_HOME_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property TOTAL_MASSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL_MASS
            End Get
        End Property

        Public ReadOnly Property TOTAL_NET_VALUE_EX_CARRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL_NET_VALUE_EX_CARR
            End Get
        End Property

        Public ReadOnly Property TOTAL_NET_VALUE_CARRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL_NET_VALUE_CARR
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_NET_VALUE_EX_CARRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_NET_VALUE_EX_CARR
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_NET_VALUE_CARRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_NET_VALUE_CARR
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_CURRENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_CURRENCY
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_VAT_TOTAL_RATE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_VAT_TOTAL_RATE1
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_VAT_TOTAL_RATE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_VAT_TOTAL_RATE2
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_VAT_TOTAL_RATE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_VAT_TOTAL_RATE3
            End Get
        End Property

        Public ReadOnly Property HOME_CURRENCY_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_CURRENCY_TITLE
            End Get
        End Property

        Public ReadOnly Property HOME_CURRENCY_SYMBOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_CURRENCY_SYMBOL
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_CURRENCY_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_CURRENCY_TITLE
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_CURRENCY_SYMBOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_CURRENCY_SYMBOL
            End Get
        End Property

        Public ReadOnly Property HOME_CURRENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHOME_CURRENCY
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_EXCH_RATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_EXCH_RATE
            End Get
        End Property

        Public ReadOnly Property CURRENCY_REPORTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCURRENCY_REPORT
            End Get
        End Property

        Public ReadOnly Property STOCK_LOCATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTOCK_LOCATION
            End Get
        End Property

        Public ReadOnly Property STOCK_SUBLOCATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTOCK_SUBLOCATION
            End Get
        End Property

        Public ReadOnly Property TRANSF_FROM_LOCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSF_FROM_LOC
            End Get
        End Property

        Public ReadOnly Property TRANSF_FROM_SUBLOCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSF_FROM_SUBLOC
            End Get
        End Property

        Public ReadOnly Property OBJECTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBJECTS
            End Get
        End Property

        Public ReadOnly Property DELIVERY_TERMSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELIVERY_TERMS
            End Get
        End Property

        Public ReadOnly Property TERMS_MESSAGEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTERMS_MESSAGE
            End Get
        End Property

        Public ReadOnly Property TRANSPORTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSPORT
            End Get
        End Property

        Public ReadOnly Property TRANSPORT_MESSAGEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSPORT_MESSAGE
            End Get
        End Property

        Public ReadOnly Property TRANSACTION_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSACTION_TYPE
            End Get
        End Property

        Public ReadOnly Property COUNTRY_OF_ORIGINColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTRY_OF_ORIGIN
            End Get
        End Property

        Public ReadOnly Property EU_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEU_COUNTRY
            End Get
        End Property

        Public ReadOnly Property PACKED_WITH_DOCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPACKED_WITH_DOC
            End Get
        End Property

        Public ReadOnly Property REQUISITIONERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREQUISITIONER
            End Get
        End Property

        Public ReadOnly Property PARENT_DOCUMENT_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPARENT_DOCUMENT_NO
            End Get
        End Property

        Public ReadOnly Property REPLACES_DOC_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREPLACES_DOC_NO
            End Get
        End Property

        Public ReadOnly Property COPIES_PRINTEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOPIES_PRINTED
            End Get
        End Property

        Public ReadOnly Property PROJECT1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPROJECT1
            End Get
        End Property

        Public ReadOnly Property PROJECT2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPROJECT2
            End Get
        End Property

        Public ReadOnly Property PROJECT3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPROJECT3
            End Get
        End Property

        Public ReadOnly Property ADDRESS_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDRESS_NAME
            End Get
        End Property

        Public ReadOnly Property ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDRESS1
            End Get
        End Property

        Public ReadOnly Property ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDRESS2
            End Get
        End Property

        Public ReadOnly Property ADDRESS3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDRESS3
            End Get
        End Property

        Public ReadOnly Property COUNTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTY
            End Get
        End Property

        Public ReadOnly Property POST_TOWNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOST_TOWN
            End Get
        End Property

        Public ReadOnly Property POST_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOST_CODE
            End Get
        End Property

        Public ReadOnly Property COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTRY
            End Get
        End Property

        Public ReadOnly Property DELY_ADDRESS_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ADDRESS_NAME
            End Get
        End Property

        Public ReadOnly Property DELY_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ADDRESS1
            End Get
        End Property

        Public ReadOnly Property DELY_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ADDRESS2
            End Get
        End Property

        Public ReadOnly Property DELY_ADDRESS3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ADDRESS3
            End Get
        End Property

        Public ReadOnly Property DELY_POST_TOWNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_POST_TOWN
            End Get
        End Property

        Public ReadOnly Property DELY_COUNTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_COUNTY
            End Get
        End Property

        Public ReadOnly Property DELY_POST_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_POST_CODE
            End Get
        End Property

        Public ReadOnly Property DELY_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_COUNTRY
            End Get
        End Property

        Public ReadOnly Property INV_ADDRESS_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_ADDRESS_NAME
            End Get
        End Property

        Public ReadOnly Property INV_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_ADDRESS1
            End Get
        End Property

        Public ReadOnly Property INV_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_ADDRESS2
            End Get
        End Property

        Public ReadOnly Property INV_ADDRESS3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_ADDRESS3
            End Get
        End Property

        Public ReadOnly Property INV_POST_TOWNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_POST_TOWN
            End Get
        End Property

        Public ReadOnly Property INV_COUNTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_COUNTY
            End Get
        End Property

        Public ReadOnly Property INV_POST_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_POST_CODE
            End Get
        End Property

        Public ReadOnly Property INV_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_COUNTRY
            End Get
        End Property

        Public ReadOnly Property TAG_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTAG_VALUE
            End Get
        End Property

        Public ReadOnly Property INV_TAG_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINV_TAG_VALUE
            End Get
        End Property

        Public ReadOnly Property DELY_TAG_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_TAG_VALUE
            End Get
        End Property

        Public ReadOnly Property PAYMENT_TERM_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_TERM_CODE
            End Get
        End Property

        Public ReadOnly Property PAYMENT_TERMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_TERM
            End Get
        End Property

        Public ReadOnly Property ITEM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_ID
            End Get
        End Property

        Public ReadOnly Property REPLICA_ITEM_SEQColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREPLICA_ITEM_SEQ
            End Get
        End Property

        Public ReadOnly Property LINE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLINE_NO
            End Get
        End Property

        Public ReadOnly Property DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPTION
            End Get
        End Property

        Public ReadOnly Property PRINT_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRINT_DESCRIPTION
            End Get
        End Property

        Public ReadOnly Property ITEM_DELIVERY_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_DELIVERY_DATE
            End Get
        End Property

        Public ReadOnly Property ITEM_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_COMMENTS
            End Get
        End Property

        Public ReadOnly Property ITEM_INTERNAL_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_INTERNAL_COMMENTS
            End Get
        End Property

        Public ReadOnly Property ITEM_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_REFERENCE
            End Get
        End Property

        Public ReadOnly Property ITEM_DEPARTMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_DEPARTMENT
            End Get
        End Property

        Public ReadOnly Property ACCOUNT1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT1
            End Get
        End Property

        Public ReadOnly Property L3_ACCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnL3_ACCOUNT
            End Get
        End Property

        Public ReadOnly Property ITEM_NOMINALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_NOMINAL
            End Get
        End Property

        Public ReadOnly Property ITEM_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_STATUS
            End Get
        End Property

        Public ReadOnly Property ITEM_INVOICE_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_INVOICE_STATUS
            End Get
        End Property

        Public ReadOnly Property QUANTITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQUANTITY
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_QTY
            End Get
        End Property

        Public ReadOnly Property DELIVERED_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELIVERED_QTY
            End Get
        End Property

        Public ReadOnly Property OUTSTANDING_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOUTSTANDING_QTY
            End Get
        End Property

        Public ReadOnly Property STOCKTAKE_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTOCKTAKE_QTY
            End Get
        End Property

        Public ReadOnly Property PARENT_UNDELIVEREDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPARENT_UNDELIVERED
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_PRICE
            End Get
        End Property

        Public ReadOnly Property ITEM_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_PRICE
            End Get
        End Property

        Public ReadOnly Property ORIGINAL_ITEM_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnORIGINAL_ITEM_PRICE
            End Get
        End Property

        Public ReadOnly Property ORIGINAL_GROSS_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnORIGINAL_GROSS_PRICE
            End Get
        End Property

        Public ReadOnly Property TRADE_DISCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRADE_DISCOUNT
            End Get
        End Property

        Public ReadOnly Property TRADE_COMMISSIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRADE_COMMISSION
            End Get
        End Property

        Public ReadOnly Property NET_RETAIL_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNET_RETAIL_PRICE
            End Get
        End Property

        Public ReadOnly Property ITEM_HOME_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_HOME_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property ITEM_DOCUMENT_NET_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_DOCUMENT_NET_VALUE
            End Get
        End Property

        Public ReadOnly Property ITEM_TAX_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_TAX_CODE
            End Get
        End Property

        Public ReadOnly Property ITEM_TAX_RATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_TAX_RATE
            End Get
        End Property

        Public ReadOnly Property ITEM_VAT_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_VAT_VALUE
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_VAT_VALUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_VAT_VALUE
            End Get
        End Property

        Public ReadOnly Property DOC_ITEM_UOM_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOC_ITEM_UOM_CODE
            End Get
        End Property

        Public ReadOnly Property UOM_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUOM_CODE
            End Get
        End Property

        Public ReadOnly Property UOM_SYMBOLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUOM_SYMBOL
            End Get
        End Property

        Public ReadOnly Property UOM_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUOM_DESCRIPTION
            End Get
        End Property

        Public ReadOnly Property MODULEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMODULE
            End Get
        End Property

        Public ReadOnly Property ITEM_UOM_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_UOM_CODE
            End Get
        End Property

        Public ReadOnly Property STOCK_SUBLOCATION1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTOCK_SUBLOCATION1
            End Get
        End Property

        Public ReadOnly Property TRANSF_FROM_SUBLOC1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTRANSF_FROM_SUBLOC1
            End Get
        End Property

        Public ReadOnly Property ITEM_LOCATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_LOCATION
            End Get
        End Property

        Public ReadOnly Property TF_ITEM_LOCATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTF_ITEM_LOCATION
            End Get
        End Property

        Public ReadOnly Property OBJECTS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBJECTS1
            End Get
        End Property

        Public ReadOnly Property SPEC_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSPEC_ID
            End Get
        End Property

        Public ReadOnly Property MASSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMASS
            End Get
        End Property

        Public ReadOnly Property ITEM_COUNTRY_OF_ORIGINColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITEM_COUNTRY_OF_ORIGIN
            End Get
        End Property

        Public ReadOnly Property COMMODITY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOMMODITY_CODE
            End Get
        End Property

        Public ReadOnly Property REQUISITIONER1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnREQUISITIONER1
            End Get
        End Property

        Public ReadOnly Property REQUIRED_BYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREQUIRED_BY
            End Get
        End Property

        Public ReadOnly Property PARENT_DOCUMENT_NO1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPARENT_DOCUMENT_NO1
            End Get
        End Property

        Public ReadOnly Property BATCH_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBATCH_NO
            End Get
        End Property

        Public ReadOnly Property MULTIPLE_BATCHESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMULTIPLE_BATCHES
            End Get
        End Property

        Public ReadOnly Property EXTERNAL_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEXTERNAL_ID
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_1
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_2
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_3
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_4
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_5
            End Get
        End Property

        Public ReadOnly Property TEXT_FIELD_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnTEXT_FIELD_6
            End Get
        End Property

        Public ReadOnly Property RETAIL_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRETAIL_PRICE
            End Get
        End Property

        Public ReadOnly Property GROUP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGROUP_ID
            End Get
        End Property

        Public ReadOnly Property PARENT_GROUP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPARENT_GROUP_ID
            End Get
        End Property

        Public ReadOnly Property ACCOUNT_ITEM_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnACCOUNT_ITEM_REFERENCE
            End Get
        End Property

        Public ReadOnly Property EFFECTIVE_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEFFECTIVE_FROM
            End Get
        End Property

        Public ReadOnly Property EFFECTIVE_TOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEFFECTIVE_TO
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_PURCH_DOC_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_PURCH_DOC_NO
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_PURCH_SEQColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_PURCH_SEQ
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_PURCH_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_PURCH_QTY
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_SALES_DOC_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_SALES_DOC_NO
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_SALES_SEQColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_SALES_SEQ
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_SALES_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_SALES_QTY
            End Get
        End Property

        Public ReadOnly Property ZERO_VALUE_REASONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnZERO_VALUE_REASON
            End Get
        End Property

        Public ReadOnly Property TARGET_ITEM_DELY_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTARGET_ITEM_DELY_DATE
            End Get
        End Property

        Public ReadOnly Property SUPPLYING_LEDGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUPPLYING_LEDGER
            End Get
        End Property

        Public ReadOnly Property SUPPLYING_ACCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUPPLYING_ACCOUNT
            End Get
        End Property

        Public ReadOnly Property SUPPLYING_ACC_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUPPLYING_ACC_TITLE
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF1
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF2
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF3
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF4
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF5
            End Get
        End Property

        Public ReadOnly Property DELY_ITEM_TF6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELY_ITEM_TF6
            End Get
        End Property

        Public ReadOnly Property CONFIRMATION_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONFIRMATION_DATE
            End Get
        End Property

        Public ReadOnly Property CONSIGNOR_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONSIGNOR_NAME
            End Get
        End Property

        Public ReadOnly Property CONSIGNMENT_NOTE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONSIGNMENT_NOTE_NO
            End Get
        End Property

        Public ReadOnly Property CONSIGNMENT_PACKAGESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONSIGNMENT_PACKAGES
            End Get
        End Property

        Public ReadOnly Property CORPORATE_EVENT_PERFORMANCE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCORPORATE_EVENT_PERFORMANCE_DATE
            End Get
        End Property

        Public ReadOnly Property CORPORATE_EVENT_PACKAGE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCORPORATE_EVENT_PACKAGE_NAME
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_1
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_2
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_3
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_4
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_5
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_6
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_7
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_8
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_9
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_10
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_11
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_12
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_13
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_14
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_15
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_TEXT_16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_TEXT_16
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_1
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_2
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_3
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_4
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_5
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_6
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_7
            End Get
        End Property

        Public ReadOnly Property PRODUCT_DETAILS_BIT_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRODUCT_DETAILS_BIT_8
            End Get
        End Property

        Public ReadOnly Property DummyQueryEndFieldColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDummyQueryEndField
            End Get
        End Property

        Public ReadOnly Property COUNTRY_OF_ORIGIN_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTRY_OF_ORIGIN_NAME
            End Get
        End Property

        Public ReadOnly Property EU_COUNTRY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEU_COUNTRY_NAME
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PrintRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PrintRow)
        End Function

        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As dsDocumentUDOWithTerms = New dsDocumentUDOWithTerms
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "PrintDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class

    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePrint = CType(Me.Table,PrintDataTable)
        End Sub
    End Class

    Public Delegate Sub PrintRowChangeEventHandler(ByVal sender As Object, ByVal e As PrintRowChangeEvent)

    Public Class PrintRowChangeEvent
        Inherits Global.System.EventArgs
    End Class
End Class
