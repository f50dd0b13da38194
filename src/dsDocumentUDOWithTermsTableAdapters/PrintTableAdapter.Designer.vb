Namespace dsDocumentUDOWithTermsTableAdapters

    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
        Global.System.ComponentModel.ToolboxItem(True), _
        Global.System.ComponentModel.DataObjectAttribute(True), _
        Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner" & _
            ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"), _
        Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class PrintTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter

        Private _connection As Global.System.Data.SqlClient.SqlConnection

        Private _transaction As Global.System.Data.SqlClient.SqlTransaction

        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand

        Private _clearBeforeFill As Boolean

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Public Sub New()
            MyBase.New()
            Me.ClearBeforeFill = True
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.SqlClient.SqlConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i), Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Friend Property Transaction() As Global.System.Data.SqlClient.SqlTransaction
            Get
                Return Me._transaction
            End Get
            Set(value As Global.System.Data.SqlClient.SqlTransaction)
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing) _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "Print"
            tableMapping.ColumnMappings.Add("SUMMARYSEQ", "SUMMARYSEQ")
            tableMapping.ColumnMappings.Add("COMPANY", "COMPANY")
            tableMapping.ColumnMappings.Add("DOCUMENT_NO", "DOCUMENT_NO")
            tableMapping.ColumnMappings.Add("DOCUMENT_TYPE", "DOCUMENT_TYPE")
            tableMapping.ColumnMappings.Add("DOCUMENT_TITLE", "DOCUMENT_TITLE")
            tableMapping.ColumnMappings.Add("DOCUMENT_DATE", "DOCUMENT_DATE")
            tableMapping.ColumnMappings.Add("DOCUMENTS_DELIVERY_DATE", "DOCUMENTS_DELIVERY_DATE")
            tableMapping.ColumnMappings.Add("DEPARTMENT", "DEPARTMENT")
            tableMapping.ColumnMappings.Add("DEPARTMENT_NAME", "DEPARTMENT_NAME")
            tableMapping.ColumnMappings.Add("DIVISION", "DIVISION")
            tableMapping.ColumnMappings.Add("DIVISION_NAME", "DIVISION_NAME")
            tableMapping.ColumnMappings.Add("REFERENCE", "REFERENCE")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_1", "DOCUMENTS_REFERENCE_1")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_2", "DOCUMENTS_REFERENCE_2")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_3", "DOCUMENTS_REFERENCE_3")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_4", "DOCUMENTS_REFERENCE_4")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_5", "DOCUMENTS_REFERENCE_5")
            tableMapping.ColumnMappings.Add("DOCUMENTS_REFERENCE_6", "DOCUMENTS_REFERENCE_6")
            tableMapping.ColumnMappings.Add("DELIVERY_REFERENCE", "DELIVERY_REFERENCE")
            tableMapping.ColumnMappings.Add("START_DATE", "START_DATE")
            tableMapping.ColumnMappings.Add("END_DATE", "END_DATE")
            tableMapping.ColumnMappings.Add("CONTRACT_START", "CONTRACT_START")
            tableMapping.ColumnMappings.Add("CONTRACT_END", "CONTRACT_END")
            tableMapping.ColumnMappings.Add("DOCUMENT_COMMENTS", "DOCUMENT_COMMENTS")
            tableMapping.ColumnMappings.Add("INTERNAL_COMMENTS", "INTERNAL_COMMENTS")
            tableMapping.ColumnMappings.Add("DOCUMENT_STATUS", "DOCUMENT_STATUS")
            tableMapping.ColumnMappings.Add("INVOICE_STATUS", "INVOICE_STATUS")
            tableMapping.ColumnMappings.Add("POSTED_DATE", "POSTED_DATE")
            tableMapping.ColumnMappings.Add("DUE_DATE", "DUE_DATE")
            tableMapping.ColumnMappings.Add("CREATOR_ID", "CREATOR_ID")
            tableMapping.ColumnMappings.Add("CREATOR_NAME", "CREATOR_NAME")
            tableMapping.ColumnMappings.Add("AUTH_ID", "AUTH_ID")
            tableMapping.ColumnMappings.Add("AUTH_NAME", "AUTH_NAME")
            tableMapping.ColumnMappings.Add("LEDGER", "LEDGER")
            tableMapping.ColumnMappings.Add("NOMINAL", "NOMINAL")
            tableMapping.ColumnMappings.Add("ACCOUNT", "ACCOUNT")
            tableMapping.ColumnMappings.Add("ACCOUNT_TITLE", "ACCOUNT_TITLE")
            tableMapping.ColumnMappings.Add("CONTACT", "CONTACT")
            tableMapping.ColumnMappings.Add("TAXCTRYCODE", "TAXCTRYCODE")
            tableMapping.ColumnMappings.Add("TAXNUMBER", "TAXNUMBER")
            tableMapping.ColumnMappings.Add("TELEPHONE", "TELEPHONE")
            tableMapping.ColumnMappings.Add("FAXNO", "FAXNO")
            tableMapping.ColumnMappings.Add("ACCOUNT_COMMENTS", "ACCOUNT_COMMENTS")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_1", "ACCOUNT_REFERENCE_1")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_2", "ACCOUNT_REFERENCE_2")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_3", "ACCOUNT_REFERENCE_3")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_4", "ACCOUNT_REFERENCE_4")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_5", "ACCOUNT_REFERENCE_5")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_6", "ACCOUNT_REFERENCE_6")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_7", "ACCOUNT_REFERENCE_7")
            tableMapping.ColumnMappings.Add("ACCOUNT_REFERENCE_8", "ACCOUNT_REFERENCE_8")
            tableMapping.ColumnMappings.Add("ACCOUNT_URL", "ACCOUNT_URL")
            tableMapping.ColumnMappings.Add("HOME_NET_VALUE", "HOME_NET_VALUE")
            tableMapping.ColumnMappings.Add("NET_RETAIL_VALUE", "NET_RETAIL_VALUE")
            tableMapping.ColumnMappings.Add("DOC_TRADE_DISCOUNT", "DOC_TRADE_DISCOUNT")
            tableMapping.ColumnMappings.Add("SETTLEMENT_SEQNO", "SETTLEMENT_SEQNO")
            tableMapping.ColumnMappings.Add("VAT_CODE_RATE1", "VAT_CODE_RATE1")
            tableMapping.ColumnMappings.Add("VAT_CODE_RATE2", "VAT_CODE_RATE2")
            tableMapping.ColumnMappings.Add("VAT_CODE_RATE3", "VAT_CODE_RATE3")
            tableMapping.ColumnMappings.Add("VAT_TOTAL_RATE1", "VAT_TOTAL_RATE1")
            tableMapping.ColumnMappings.Add("VAT_TOTAL_RATE2", "VAT_TOTAL_RATE2")
            tableMapping.ColumnMappings.Add("VAT_TOTAL_RATE3", "VAT_TOTAL_RATE3")
            tableMapping.ColumnMappings.Add("HOME_VAT_VALUE", "HOME_VAT_VALUE")
            tableMapping.ColumnMappings.Add("HOME_GROSS_VALUE", "HOME_GROSS_VALUE")
            tableMapping.ColumnMappings.Add("ORIGINAL_TOTAL_NET_VALUE", "ORIGINAL_TOTAL_NET_VALUE")
            tableMapping.ColumnMappings.Add("CALC_HOME_NET_VALUE", "CALC_HOME_NET_VALUE")
            tableMapping.ColumnMappings.Add("TOTAL_MASS", "TOTAL_MASS")
            tableMapping.ColumnMappings.Add("TOTAL_NET_VALUE_EX_CARR", "TOTAL_NET_VALUE_EX_CARR")
            tableMapping.ColumnMappings.Add("TOTAL_NET_VALUE_CARR", "TOTAL_NET_VALUE_CARR")
            tableMapping.ColumnMappings.Add("DOCUMENT_NET_VALUE_EX_CARR", "DOCUMENT_NET_VALUE_EX_CARR")
            tableMapping.ColumnMappings.Add("DOCUMENT_NET_VALUE_CARR", "DOCUMENT_NET_VALUE_CARR")
            tableMapping.ColumnMappings.Add("DOCUMENT_NET_VALUE", "DOCUMENT_NET_VALUE")
            tableMapping.ColumnMappings.Add("DOCUMENT_CURRENCY", "DOCUMENT_CURRENCY")
            tableMapping.ColumnMappings.Add("DOCUMENT_VAT_TOTAL_RATE1", "DOCUMENT_VAT_TOTAL_RATE1")
            tableMapping.ColumnMappings.Add("DOCUMENT_VAT_TOTAL_RATE2", "DOCUMENT_VAT_TOTAL_RATE2")
            tableMapping.ColumnMappings.Add("DOCUMENT_VAT_TOTAL_RATE3", "DOCUMENT_VAT_TOTAL_RATE3")
            tableMapping.ColumnMappings.Add("HOME_CURRENCY_TITLE", "HOME_CURRENCY_TITLE")
            tableMapping.ColumnMappings.Add("HOME_CURRENCY_SYMBOL", "HOME_CURRENCY_SYMBOL")
            tableMapping.ColumnMappings.Add("DOCUMENT_CURRENCY_TITLE", "DOCUMENT_CURRENCY_TITLE")
            tableMapping.ColumnMappings.Add("DOCUMENT_CURRENCY_SYMBOL", "DOCUMENT_CURRENCY_SYMBOL")
            tableMapping.ColumnMappings.Add("HOME_CURRENCY", "HOME_CURRENCY")
            tableMapping.ColumnMappings.Add("DOCUMENT_EXCH_RATE", "DOCUMENT_EXCH_RATE")
            tableMapping.ColumnMappings.Add("CURRENCY_REPORT", "CURRENCY_REPORT")
            tableMapping.ColumnMappings.Add("STOCK_LOCATION", "STOCK_LOCATION")
            tableMapping.ColumnMappings.Add("STOCK_SUBLOCATION", "STOCK_SUBLOCATION")
            tableMapping.ColumnMappings.Add("TRANSF_FROM_LOC", "TRANSF_FROM_LOC")
            tableMapping.ColumnMappings.Add("TRANSF_FROM_SUBLOC", "TRANSF_FROM_SUBLOC")
            tableMapping.ColumnMappings.Add("OBJECTS", "OBJECTS")
            tableMapping.ColumnMappings.Add("DELIVERY_TERMS", "DELIVERY_TERMS")
            tableMapping.ColumnMappings.Add("TERMS_MESSAGE", "TERMS_MESSAGE")
            tableMapping.ColumnMappings.Add("TRANSPORT", "TRANSPORT")
            tableMapping.ColumnMappings.Add("TRANSPORT_MESSAGE", "TRANSPORT_MESSAGE")
            tableMapping.ColumnMappings.Add("TRANSACTION_TYPE", "TRANSACTION_TYPE")
            tableMapping.ColumnMappings.Add("COUNTRY_OF_ORIGIN", "COUNTRY_OF_ORIGIN")
            tableMapping.ColumnMappings.Add("EU_COUNTRY", "EU_COUNTRY")
            tableMapping.ColumnMappings.Add("PACKED_WITH_DOC", "PACKED_WITH_DOC")
            tableMapping.ColumnMappings.Add("REQUISITIONER", "REQUISITIONER")
            tableMapping.ColumnMappings.Add("PARENT_DOCUMENT_NO", "PARENT_DOCUMENT_NO")
            tableMapping.ColumnMappings.Add("REPLACES_DOC_NO", "REPLACES_DOC_NO")
            tableMapping.ColumnMappings.Add("COPIES_PRINTED", "COPIES_PRINTED")
            tableMapping.ColumnMappings.Add("PROJECT1", "PROJECT1")
            tableMapping.ColumnMappings.Add("PROJECT2", "PROJECT2")
            tableMapping.ColumnMappings.Add("PROJECT3", "PROJECT3")
            tableMapping.ColumnMappings.Add("ADDRESS_NAME", "ADDRESS_NAME")
            tableMapping.ColumnMappings.Add("ADDRESS1", "ADDRESS1")
            tableMapping.ColumnMappings.Add("ADDRESS2", "ADDRESS2")
            tableMapping.ColumnMappings.Add("ADDRESS3", "ADDRESS3")
            tableMapping.ColumnMappings.Add("COUNTY", "COUNTY")
            tableMapping.ColumnMappings.Add("POST_TOWN", "POST_TOWN")
            tableMapping.ColumnMappings.Add("POST_CODE", "POST_CODE")
            tableMapping.ColumnMappings.Add("COUNTRY", "COUNTRY")
            tableMapping.ColumnMappings.Add("DELY_ADDRESS_NAME", "DELY_ADDRESS_NAME")
            tableMapping.ColumnMappings.Add("DELY_ADDRESS1", "DELY_ADDRESS1")
            tableMapping.ColumnMappings.Add("DELY_ADDRESS2", "DELY_ADDRESS2")
            tableMapping.ColumnMappings.Add("DELY_ADDRESS3", "DELY_ADDRESS3")
            tableMapping.ColumnMappings.Add("DELY_POST_TOWN", "DELY_POST_TOWN")
            tableMapping.ColumnMappings.Add("DELY_COUNTY", "DELY_COUNTY")
            tableMapping.ColumnMappings.Add("DELY_POST_CODE", "DELY_POST_CODE")
            tableMapping.ColumnMappings.Add("DELY_COUNTRY", "DELY_COUNTRY")
            tableMapping.ColumnMappings.Add("INV_ADDRESS_NAME", "INV_ADDRESS_NAME")
            tableMapping.ColumnMappings.Add("INV_ADDRESS1", "INV_ADDRESS1")
            tableMapping.ColumnMappings.Add("INV_ADDRESS2", "INV_ADDRESS2")
            tableMapping.ColumnMappings.Add("INV_ADDRESS3", "INV_ADDRESS3")
            tableMapping.ColumnMappings.Add("INV_POST_TOWN", "INV_POST_TOWN")
            tableMapping.ColumnMappings.Add("INV_COUNTY", "INV_COUNTY")
            tableMapping.ColumnMappings.Add("INV_POST_CODE", "INV_POST_CODE")
            tableMapping.ColumnMappings.Add("INV_COUNTRY", "INV_COUNTRY")
            tableMapping.ColumnMappings.Add("TAG_VALUE", "TAG_VALUE")
            tableMapping.ColumnMappings.Add("INV_TAG_VALUE", "INV_TAG_VALUE")
            tableMapping.ColumnMappings.Add("DELY_TAG_VALUE", "DELY_TAG_VALUE")
            tableMapping.ColumnMappings.Add("PAYMENT_TERM_CODE", "PAYMENT_TERM_CODE")
            tableMapping.ColumnMappings.Add("PAYMENT_TERM", "PAYMENT_TERM")
            tableMapping.ColumnMappings.Add("ITEM_ID", "ITEM_ID")
            tableMapping.ColumnMappings.Add("REPLICA_ITEM_SEQ", "REPLICA_ITEM_SEQ")
            tableMapping.ColumnMappings.Add("LINE_NO", "LINE_NO")
            tableMapping.ColumnMappings.Add("DESCRIPTION", "DESCRIPTION")
            tableMapping.ColumnMappings.Add("PRINT_DESCRIPTION", "PRINT_DESCRIPTION")
            tableMapping.ColumnMappings.Add("ITEM_DELIVERY_DATE", "ITEM_DELIVERY_DATE")
            tableMapping.ColumnMappings.Add("ITEM_COMMENTS", "ITEM_COMMENTS")
            tableMapping.ColumnMappings.Add("ITEM_INTERNAL_COMMENTS", "ITEM_INTERNAL_COMMENTS")
            tableMapping.ColumnMappings.Add("ITEM_REFERENCE", "ITEM_REFERENCE")
            tableMapping.ColumnMappings.Add("ITEM_DEPARTMENT", "ITEM_DEPARTMENT")
            tableMapping.ColumnMappings.Add("ACCOUNT1", "ACCOUNT1")
            tableMapping.ColumnMappings.Add("L3_ACCOUNT", "L3_ACCOUNT")
            tableMapping.ColumnMappings.Add("ITEM_NOMINAL", "ITEM_NOMINAL")
            tableMapping.ColumnMappings.Add("ITEM_STATUS", "ITEM_STATUS")
            tableMapping.ColumnMappings.Add("ITEM_INVOICE_STATUS", "ITEM_INVOICE_STATUS")
            tableMapping.ColumnMappings.Add("QUANTITY", "QUANTITY")
            tableMapping.ColumnMappings.Add("DOCUMENT_QTY", "DOCUMENT_QTY")
            tableMapping.ColumnMappings.Add("DELIVERED_QTY", "DELIVERED_QTY")
            tableMapping.ColumnMappings.Add("OUTSTANDING_QTY", "OUTSTANDING_QTY")
            tableMapping.ColumnMappings.Add("STOCKTAKE_QTY", "STOCKTAKE_QTY")
            tableMapping.ColumnMappings.Add("PARENT_UNDELIVERED", "PARENT_UNDELIVERED")
            tableMapping.ColumnMappings.Add("DOCUMENT_PRICE", "DOCUMENT_PRICE")
            tableMapping.ColumnMappings.Add("ITEM_PRICE", "ITEM_PRICE")
            tableMapping.ColumnMappings.Add("ORIGINAL_ITEM_PRICE", "ORIGINAL_ITEM_PRICE")
            tableMapping.ColumnMappings.Add("ORIGINAL_GROSS_PRICE", "ORIGINAL_GROSS_PRICE")
            tableMapping.ColumnMappings.Add("TRADE_DISCOUNT", "TRADE_DISCOUNT")
            tableMapping.ColumnMappings.Add("TRADE_COMMISSION", "TRADE_COMMISSION")
            tableMapping.ColumnMappings.Add("NET_RETAIL_PRICE", "NET_RETAIL_PRICE")
            tableMapping.ColumnMappings.Add("ITEM_HOME_NET_VALUE", "ITEM_HOME_NET_VALUE")
            tableMapping.ColumnMappings.Add("ITEM_DOCUMENT_NET_VALUE", "ITEM_DOCUMENT_NET_VALUE")
            tableMapping.ColumnMappings.Add("ITEM_TAX_CODE", "ITEM_TAX_CODE")
            tableMapping.ColumnMappings.Add("ITEM_TAX_RATE", "ITEM_TAX_RATE")
            tableMapping.ColumnMappings.Add("ITEM_VAT_VALUE", "ITEM_VAT_VALUE")
            tableMapping.ColumnMappings.Add("DOCUMENT_VAT_VALUE", "DOCUMENT_VAT_VALUE")
            tableMapping.ColumnMappings.Add("DOC_ITEM_UOM_CODE", "DOC_ITEM_UOM_CODE")
            tableMapping.ColumnMappings.Add("UOM_CODE", "UOM_CODE")
            tableMapping.ColumnMappings.Add("UOM_SYMBOL", "UOM_SYMBOL")
            tableMapping.ColumnMappings.Add("UOM_DESCRIPTION", "UOM_DESCRIPTION")
            tableMapping.ColumnMappings.Add("MODULE", "MODULE")
            tableMapping.ColumnMappings.Add("ITEM_UOM_CODE", "ITEM_UOM_CODE")
            tableMapping.ColumnMappings.Add("STOCK_SUBLOCATION1", "STOCK_SUBLOCATION1")
            tableMapping.ColumnMappings.Add("TRANSF_FROM_SUBLOC1", "TRANSF_FROM_SUBLOC1")
            tableMapping.ColumnMappings.Add("ITEM_LOCATION", "ITEM_LOCATION")
            tableMapping.ColumnMappings.Add("TF_ITEM_LOCATION", "TF_ITEM_LOCATION")
            tableMapping.ColumnMappings.Add("OBJECTS1", "OBJECTS1")
            tableMapping.ColumnMappings.Add("SPEC_ID", "SPEC_ID")
            tableMapping.ColumnMappings.Add("MASS", "MASS")
            tableMapping.ColumnMappings.Add("ITEM_COUNTRY_OF_ORIGIN", "ITEM_COUNTRY_OF_ORIGIN")
            tableMapping.ColumnMappings.Add("COMMODITY_CODE", "COMMODITY_CODE")
            tableMapping.ColumnMappings.Add("REQUISITIONER1", "REQUISITIONER1")
            tableMapping.ColumnMappings.Add("REQUIRED_BY", "REQUIRED_BY")
            tableMapping.ColumnMappings.Add("PARENT_DOCUMENT_NO1", "PARENT_DOCUMENT_NO1")
            tableMapping.ColumnMappings.Add("BATCH_NO", "BATCH_NO")
            tableMapping.ColumnMappings.Add("MULTIPLE_BATCHES", "MULTIPLE_BATCHES")
            tableMapping.ColumnMappings.Add("EXTERNAL_ID", "EXTERNAL_ID")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_1", "TEXT_FIELD_1")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_2", "TEXT_FIELD_2")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_3", "TEXT_FIELD_3")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_4", "TEXT_FIELD_4")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_5", "TEXT_FIELD_5")
            tableMapping.ColumnMappings.Add("TEXT_FIELD_6", "TEXT_FIELD_6")
            tableMapping.ColumnMappings.Add("RETAIL_PRICE", "RETAIL_PRICE")
            tableMapping.ColumnMappings.Add("GROUP_ID", "GROUP_ID")
            tableMapping.ColumnMappings.Add("PARENT_GROUP_ID", "PARENT_GROUP_ID")
            tableMapping.ColumnMappings.Add("ACCOUNT_ITEM_REFERENCE", "ACCOUNT_ITEM_REFERENCE")
            tableMapping.ColumnMappings.Add("EFFECTIVE_FROM", "EFFECTIVE_FROM")
            tableMapping.ColumnMappings.Add("EFFECTIVE_TO", "EFFECTIVE_TO")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_PURCH_DOC_NO", "TARGET_ITEM_PURCH_DOC_NO")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_PURCH_SEQ", "TARGET_ITEM_PURCH_SEQ")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_PURCH_QTY", "TARGET_ITEM_PURCH_QTY")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_SALES_DOC_NO", "TARGET_ITEM_SALES_DOC_NO")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_SALES_SEQ", "TARGET_ITEM_SALES_SEQ")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_SALES_QTY", "TARGET_ITEM_SALES_QTY")
            tableMapping.ColumnMappings.Add("ZERO_VALUE_REASON", "ZERO_VALUE_REASON")
            tableMapping.ColumnMappings.Add("TARGET_ITEM_DELY_DATE", "TARGET_ITEM_DELY_DATE")
            tableMapping.ColumnMappings.Add("SUPPLYING_LEDGER", "SUPPLYING_LEDGER")
            tableMapping.ColumnMappings.Add("SUPPLYING_ACCOUNT", "SUPPLYING_ACCOUNT")
            tableMapping.ColumnMappings.Add("SUPPLYING_ACC_TITLE", "SUPPLYING_ACC_TITLE")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF1", "DELY_ITEM_TF1")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF2", "DELY_ITEM_TF2")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF3", "DELY_ITEM_TF3")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF4", "DELY_ITEM_TF4")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF5", "DELY_ITEM_TF5")
            tableMapping.ColumnMappings.Add("DELY_ITEM_TF6", "DELY_ITEM_TF6")
            tableMapping.ColumnMappings.Add("CONFIRMATION_DATE", "CONFIRMATION_DATE")
            tableMapping.ColumnMappings.Add("CONSIGNOR_NAME", "CONSIGNOR_NAME")
            tableMapping.ColumnMappings.Add("CONSIGNMENT_NOTE_NO", "CONSIGNMENT_NOTE_NO")
            tableMapping.ColumnMappings.Add("CONSIGNMENT_PACKAGES", "CONSIGNMENT_PACKAGES")
            tableMapping.ColumnMappings.Add("CORPORATE_EVENT_PERFORMANCE_DATE", "CORPORATE_EVENT_PERFORMANCE_DATE")
            tableMapping.ColumnMappings.Add("CORPORATE_EVENT_PACKAGE_NAME", "CORPORATE_EVENT_PACKAGE_NAME")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_1", "PRODUCT_DETAILS_TEXT_1")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_2", "PRODUCT_DETAILS_TEXT_2")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_3", "PRODUCT_DETAILS_TEXT_3")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_4", "PRODUCT_DETAILS_TEXT_4")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_5", "PRODUCT_DETAILS_TEXT_5")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_6", "PRODUCT_DETAILS_TEXT_6")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_7", "PRODUCT_DETAILS_TEXT_7")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_8", "PRODUCT_DETAILS_TEXT_8")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_9", "PRODUCT_DETAILS_TEXT_9")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_10", "PRODUCT_DETAILS_TEXT_10")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_11", "PRODUCT_DETAILS_TEXT_11")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_12", "PRODUCT_DETAILS_TEXT_12")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_13", "PRODUCT_DETAILS_TEXT_13")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_14", "PRODUCT_DETAILS_TEXT_14")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_15", "PRODUCT_DETAILS_TEXT_15")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_TEXT_16", "PRODUCT_DETAILS_TEXT_16")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_1", "PRODUCT_DETAILS_BIT_1")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_2", "PRODUCT_DETAILS_BIT_2")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_3", "PRODUCT_DETAILS_BIT_3")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_4", "PRODUCT_DETAILS_BIT_4")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_5", "PRODUCT_DETAILS_BIT_5")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_6", "PRODUCT_DETAILS_BIT_6")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_7", "PRODUCT_DETAILS_BIT_7")
            tableMapping.ColumnMappings.Add("PRODUCT_DETAILS_BIT_8", "PRODUCT_DETAILS_BIT_8")
            tableMapping.ColumnMappings.Add("DummyQueryEndField", "DummyQueryEndField")
            tableMapping.ColumnMappings.Add("COUNTRY_OF_ORIGIN_NAME", "COUNTRY_OF_ORIGIN_NAME")
            tableMapping.ColumnMappings.Add("EU_COUNTRY_NAME", "EU_COUNTRY_NAME")
            tableMapping.ColumnMappings.Add("COMBINED_DELIVERY_DATE", "COMBINED_DELIVERY_DATE")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = My.MySettings.Default.SUDDENConnectionString
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT 0 as SUMMARYSEQ,
D.COMPANY,
D.DOCUMENT_NO,
D.DOCUMENT_TYPE,
D.DOCUMENT_TITLE,
D.DOCUMENT_DATE,
D.DELIVERY_DATE as DOCUMENTS_DELIVERY_DATE,
--Contoso x 4:
ISNULL(D.DEPARTMENT,'') AS DEPARTMENT,
(SELECT ISNULL((SELECT DESCRIPTION FROM DSDBA.DEPARTMENTS WHERE DEPARTMENT = D.DEPARTMENT AND COMPANY = D.COMPANY),'')) AS DEPARTMENT_NAME,
ISNULL(D.DIVISION,'') AS DIVISION,
(SELECT ISNULL((SELECT DESCRIPTION FROM DSDBA.DIVISIONS WHERE DIVISION = D.DIVISION AND COMPANY = D.COMPANY),'')) AS DIVISION_NAME,
D.REFERENCE,
D.REFERENCE_1 AS DOCUMENTS_REFERENCE_1,
D.REFERENCE_2 AS DOCUMENTS_REFERENCE_2,
D.REFERENCE_3 AS DOCUMENTS_REFERENCE_3,
D.REFERENCE_4 AS DOCUMENTS_REFERENCE_4,
D.REFERENCE_5 AS DOCUMENTS_REFERENCE_5,
D.REFERENCE_6 AS DOCUMENTS_REFERENCE_6,
D.DELIVERY_REFERENCE,
D.START_DATE,
D.END_DATE,
D.CONTRACT_START,
D.CONTRACT_END,
D.COMMENTS as DOCUMENT_COMMENTS,
D.INTERNAL_COMMENTS,
D.STATUS as DOCUMENT_STATUS,
D.INVOICE_STATUS,
D.POSTED_DATE,
D.DUE_DATE,
--Users:
D.CREATOR AS CREATOR_ID,
U.TITLE as CREATOR_NAME,
D.AUTHORISOR AS AUTH_ID,
U2.TITLE as AUTH_NAME,
--Account:
D.LEDGER,
D.NOMINAL,
D.ACCOUNT,
D.ACCOUNT_TITLE,
NA.CONTACT,
--Contoso:
ISNULL(NA.TAXCTRYCODE,'No') AS TAXCTRYCODE,
NA.TAXNUMBER,
NA.TELEPHONE,
NA.FAXNO,
A.COMMENTS as ACCOUNT_COMMENTS,
A.REFERENCE_1 AS ACCOUNT_REFERENCE_1,
A.REFERENCE_2 AS ACCOUNT_REFERENCE_2,
A.REFERENCE_3 AS ACCOUNT_REFERENCE_3,
A.REFERENCE_4 AS ACCOUNT_REFERENCE_4,
A.REFERENCE_5 AS ACCOUNT_REFERENCE_5,
A.REFERENCE_6 AS ACCOUNT_REFERENCE_6,
A.REFERENCE_7 AS ACCOUNT_REFERENCE_7,
A.REFERENCE_8 AS ACCOUNT_REFERENCE_8,
A.URL as ACCOUNT_URL,
--Values/Discount:
D.HOME_NET_VALUE,
ISNULL(D.NET_RETAIL_VALUE,0) AS NET_RETAIL_VALUE,
D.TRADE_DISCOUNT AS DOC_TRADE_DISCOUNT,
D.SETTLEMENT_SEQNO,
--Header VAT:
D.VAT_CODE_RATE1,
D.VAT_CODE_RATE2,
D.VAT_CODE_RATE3,
D.VAT_TOTAL_RATE1,
D.VAT_TOTAL_RATE2,
D.VAT_TOTAL_RATE3,
--Header Value summaries:
ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_VAT_VALUE,
D.HOME_NET_VALUE + ISNULL(D.VAT_TOTAL_RATE1,0) + ISNULL(D.VAT_TOTAL_RATE2,0) + ISNULL(D.VAT_TOTAL_RATE3,0) AS HOME_GROSS_VALUE,
(SELECT SUM(ISNULL(ORIGINAL_NET_PRICE,0)) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS ORIGINAL_TOTAL_NET_VALUE,
(SELECT SUM((ISNULL(PRICE,0)*ISNULL(DELIVERED_QUANTITY,0))) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS CALC_HOME_NET_VALUE,
(SELECT SUM(ISNULL(MASS,0)) FROM DSDBA.DOCUMENT_ITEMS WHERE DOCUMENT_NO = D.DOCUMENT_NO) AS TOTAL_MASS,
--Carriage and non-carriage totals (Fabrikam):
(SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)
FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI
ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID
AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))
WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)
AS TOTAL_NET_VALUE_EX_CARR,
(SELECT ISNULL(SUM(ISNULL(SDI.PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)
FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI
ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID
AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))
WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)
AS TOTAL_NET_VALUE_CARR,
(SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)
FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI
ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID
AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'N' AND SI.ITEM_ID NOT IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS WHERE INTRASTAT_CODE IS NOT NULL))
WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)
AS DOCUMENT_NET_VALUE_EX_CARR,
(SELECT ISNULL(SUM(ISNULL(SDI.DOCUMENT_PRICE,0) * ISNULL(SDI.QUANTITY,0)),0)
FROM DSDBA.DOCUMENT_ITEMS SDI INNER JOIN DSDBA.ITEMS SI
ON SDI.COMPANY = SI.COMPANY AND SDI.ITEM_ID = SI.ITEM_ID
AND (ISNULL(SI.CARRIAGE_ITEM,'N') = 'Y' OR SI.ITEM_ID IN (SELECT INTRASTAT_CODE FROM DSDBA.DELIVERY_MSGS))
WHERE SDI.DOCUMENT_NO = D.DOCUMENT_NO)
AS DOCUMENT_NET_VALUE_CARR,
--Currency:
D.DOCUMENT_NET_VALUE,
D.DOCUMENT_CURRENCY,
D.DOCUMENT_VAT_TOTAL_RATE1,
D.DOCUMENT_VAT_TOTAL_RATE2,
D.DOCUMENT_VAT_TOTAL_RATE3,
C1.TITLE AS HOME_CURRENCY_TITLE,
COALESCE(HC.SYMBOL,C1.SYMBOL) AS HOME_CURRENCY_SYMBOL,
C2.TITLE AS DOCUMENT_CURRENCY_TITLE,
COALESCE(C2.SYMBOL,HC.SYMBOL,C1.SYMBOL) AS DOCUMENT_CURRENCY_SYMBOL,
D.HOME_CURRENCY,
D.DOCUMENT_EXCH_RATE,
'N' AS CURRENCY_REPORT,
--Document Stock, Objects, Terms, Intrsatat, Parent, Project
D.STOCK_LOCATION,
D.STOCK_SUBLOCATION,
D.TRANSF_FROM_LOC,
D.TRANSF_FROM_SUBLOC,
D.OBJECTS,
--Contoso x 2:
ISNULL(D.DELIVERY_TERMS,'') AS DELIVERY_TERMS,
ISNULL(DM.MESSAGE,'') AS TERMS_MESSAGE,
ISNULL(D.TRANSPORT,'') AS TRANSPORT,
ISNULL(TM.MESSAGE,'') AS TRANSPORT_MESSAGE,
D.TRANSACTION_TYPE,
D.COUNTRY_OF_ORIGIN,
ISNULL(CTRYO.COUNTRY,'') AS COUNTRY_OF_ORIGIN_NAME,
D.EU_COUNTRY,
ISNULL(CTRYD.COUNTRY,'') AS EU_COUNTRY_NAME,
D.PACKED_WITH_DOC,
D.REQUISITIONER,
D.PARENT_DOCUMENT_NO,
D.REPLACES_DOC_NO,
D.COPIES_PRINTED,
D.PROJECT1,
D.PROJECT2,
D.PROJECT3,
--Addresses:
D.ADDRESS_NAME,
D.ADDRESS1,
D.ADDRESS2,
D.ADDRESS3,
D.COUNTY,
D.POST_TOWN,
D.POST_CODE,
D.COUNTRY,
D.DELY_ADDRESS_NAME,
D.DELY_ADDRESS1,
D.DELY_ADDRESS2,
D.DELY_ADDRESS3,
D.DELY_POST_TOWN,
D.DELY_COUNTY,
D.DELY_POST_CODE,
D.DELY_COUNTRY,
D.INV_ADDRESS_NAME,
D.INV_ADDRESS1,
D.INV_ADDRESS2,
D.INV_ADDRESS3,
D.INV_POST_TOWN,
D.INV_COUNTY,
D.INV_POST_CODE,
D.INV_COUNTRY,
A_AD.TAG_VALUE,
I_AD.TAG_VALUE as INV_TAG_VALUE,
D_AD.TAG_VALUE as DELY_TAG_VALUE,
--Contoso:
ISNULL(D.PAYMENT_TERM_CODE,'') AS PAYMENT_TERM_CODE,
(SELECT ISNULL((SELECT PAYMENT_TERM FROM DSDBA.PAYMENT_TERMS WHERE PAYMENT_TERM_CODE = D.PAYMENT_TERM_CODE AND COMPANY = D.COMPANY),'Standard Terms Apply')) AS PAYMENT_TERM,
--Item:
DI.ITEM_ID,
DI.REPLICA_ITEM_SEQ,
DI.LINE_NO,
DI.DESCRIPTION,
ISNULL(DI.PRINT_DESCRIPTION, DI.DESCRIPTION) as PRINT_DESCRIPTION,
DI.DELIVERY_DATE AS ITEM_DELIVERY_DATE,
ISNULL(DI.DELIVERY_DATE, D.DELIVERY_DATE) AS COMBINED_DELIVERY_DATE,
DI.COMMENTS AS ITEM_COMMENTS,
DI.INTERNAL_COMMENTS AS ITEM_INTERNAL_COMMENTS,
DI.REFERENCE AS ITEM_REFERENCE,
DI.DEPARTMENT AS ITEM_DEPARTMENT,
DI.ACCOUNT,
DI.L3_ACCOUNT,
DI.NOMINAL AS ITEM_NOMINAL,
DI.STATUS AS ITEM_STATUS,
DI.INVOICE_STATUS AS ITEM_INVOICE_STATUS,
--Item Quantities:
DI.QUANTITY,
DI.QUANTITY / UOM.CONV_FACTOR As DOCUMENT_QTY,
ISNULL(DI.DELIVERED_QUANTITY,0) AS DELIVERED_QTY,
ISNULL(DI.OUTSTANDING_QTY,0) AS OUTSTANDING_QTY,
ISNULL(DI.STOCKTAKE_QUANTITY,0) AS STOCKTAKE_QTY,
(SELECT QUANTITY - ISNULL(DELIVERED_QUANTITY,0)
FROM DSDBA.DOCUMENT_ITEMS
WHERE DOCUMENT_NO = (SELECT PARENT_DOCUMENT_NO
FROM DSDBA.DOCUMENTS
WHERE DOCUMENT_NO = DI.DOCUMENT_NO
AND ITEM_ID = DI.ITEM_ID
AND REPLICA_ITEM_SEQ = DI.REPLICA_ITEM_SEQ)) AS PARENT_UNDELIVERED,
--Item Prices:
DI.DOCUMENT_PRICE,
DI.PRICE AS ITEM_PRICE,
DI.ORIGINAL_NET_PRICE AS ORIGINAL_ITEM_PRICE,
DI.DOCUMENT_PRICE/NULLIF(100-ISNULL(DI.TRADE_DISCOUNT,0),0)*100 AS ORIGINAL_GROSS_PRICE,
DI.TRADE_DISCOUNT,
(100 - DI.TRADE_DISCOUNT) AS TRADE_COMMISSION,
DI.NET_RETAIL_PRICE,
DI.HOME_NET_VALUE AS ITEM_HOME_NET_VALUE,
DI.DOCUMENT_NET_VALUE AS ITEM_DOCUMENT_NET_VALUE,
--Item VAT:
DI.TAX_CODE AS ITEM_TAX_CODE,
DI.TAX_RATE AS ITEM_TAX_RATE,
DI.VAT_VALUE AS ITEM_VAT_VALUE,
DI.DOCUMENT_VAT_VALUE,
--UoMs:
DI.UOM_CODE AS DOC_ITEM_UOM_CODE,
UOM.CODE AS UOM_CODE,
UOM.SYMBOL AS UOM_SYMBOL,
UOM.DESCRIPTION AS UOM_DESCRIPTION,
DT.MODULE,
CASE DT.MODULE
WHEN 'PU' THEN I.PURCH_UOM
WHEN 'SA' THEN I.SALES_UOM
ELSE I.SKU_UNITS END AS ITEM_UOM_CODE,
--Items Stock, Objects, Intrsatat, Parent:
DI.STOCK_SUBLOCATION,
DI.TRANSF_FROM_SUBLOC,
(SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS
WHERE COMPANY = D.COMPANY
AND STOCK_LOCATION = DI.STOCK_SUBLOCATION) AS ITEM_LOCATION,
(SELECT DESCRIPTION FROM DSDBA.STOCK_LOCATIONS
WHERE COMPANY = D.COMPANY
AND STOCK_LOCATION = DI.TRANSF_FROM_SUBLOC) AS TF_ITEM_LOCATION,
DI.OBJECTS,
DI.SPEC_ID,
DI.MASS,
ISNULL(DI.COUNTRY_OF_ORIGIN,D.COUNTRY_OF_ORIGIN) AS ITEM_COUNTRY_OF_ORIGIN,
ISNULL(DI.COMMODITY_CODE,I.COMMODITY_CODE) AS COMMODITY_CODE,
DI.REQUISITIONER,
DI.REQUIRED_BY,
DI.PARENT_DOCUMENT_NO,
--Batches:
DI.BATCH_NO,
CASE WHEN EXISTS(SELECT 'X'
FROM dsdba.doc_item_batches dib
WHERE(dib.company = d.company)
AND dib.document_no = d.document_no
AND dib.item_id = di.item_id
AND dib.replica_item_seq = di.replica_item_seq
) THEN 'Y' ELSE 'N' END AS MULTIPLE_BATCHES,
--Item Master files:
I.EXTERNAL_ID,
ISNULL(I.TEXT_FIELD_1,'No') AS TEXT_FIELD_1,
ISNULL(I.TEXT_FIELD_2,'No') AS TEXT_FIELD_2,
ISNULL(I.TEXT_FIELD_3,'No') AS TEXT_FIELD_3,
ISNULL(I.TEXT_FIELD_4,'No') AS TEXT_FIELD_4,
ISNULL(I.TEXT_FIELD_5,'No') AS TEXT_FIELD_5,
ISNULL(I.TEXT_FIELD_6,'No') AS TEXT_FIELD_6,
MI.RETAIL_PRICE,
IG.GROUP_ID,
IG.PARENT_GROUP_ID,
AI.ITEM_REFERENCE AS ACCOUNT_ITEM_REFERENCE,
AI.EFFECTIVE_FROM,
AI.EFFECTIVE_TO,
--Carriage Orders (F123):
DII.TARGET_ITEM_PURCH_DOC_NO,
DII.TARGET_ITEM_PURCH_SEQ,
DII.TARGET_ITEM_PURCH_QTY,
DII.TARGET_ITEM_SALES_DOC_NO,
DII.TARGET_ITEM_SALES_SEQ,
DII.TARGET_ITEM_SALES_QTY,
DII.ZERO_VALUE_REASON,
(SELECT DELIVERY_DATE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS TARGET_ITEM_DELY_DATE,
(SELECT LEDGER FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_LEDGER,
(SELECT ACCOUNT FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACCOUNT,
(SELECT ACCOUNT_TITLE FROM DSDBA.DOCUMENTS WHERE DOCUMENT_NO = DII.TARGET_ITEM_PURCH_DOC_NO) AS SUPPLYING_ACC_TITLE,
(SELECT TEXT_FIELD_1 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF1,
(SELECT TEXT_FIELD_2 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF2,
(SELECT TEXT_FIELD_3 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF3,
(SELECT TEXT_FIELD_4 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF4,
(SELECT TEXT_FIELD_5 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF5,
(SELECT TEXT_FIELD_6 FROM DSDBA.ITEMS WHERE ITEM_ID = DII.TARGET_ITEM_ID AND COMPANY = D.COMPANY) AS DELY_ITEM_TF6,
--Delivery Advices (Tailspin):
DCD.CONFIRMATION_DATE,
(SELECT ADDRESSNAME FROM SQSDBA.M_NAMEACCOUNT
WHERE(LEDGER = DCD.CONSIGNOR_LEDGER)
AND ACCOUNT = DCD.CONSIGNOR_ACCOUNT) AS CONSIGNOR_NAME,
DCD.CONSIGNMENT_NOTE_NO,
DCD.NUMBER_OF_PACKAGES AS CONSIGNMENT_PACKAGES,
--Bespoke (Litware):
--(SELECT DATE1 FROM SQSDBA.E_PERFORMANCE WHERE LEDGER = 'PERFORMANCE' AND ACCOUNT = DIPD.PERFORMANCE_CODE) AS CORPORATE_EVENT_PERFORMANCE_DATE,
'' AS CORPORATE_EVENT_PERFORMANCE_DATE,
(SELECT PACKAGE_NAME FROM PCSDBA.M_CORPORATE_PACKAGES WHERE PACKAGE_ID = DIPD.PACKAGE_ID) AS CORPORATE_EVENT_PACKAGE_NAME,
--Worksheet Data (Northwind):
--Only the data fields are required just yet - good guesswork AB!
WSD.PRODUCT_DETAILS_TEXT_1,
WSD.PRODUCT_DETAILS_TEXT_2,
WSD.PRODUCT_DETAILS_TEXT_3,
WSD.PRODUCT_DETAILS_TEXT_4,
WSD.PRODUCT_DETAILS_TEXT_5,
WSD.PRODUCT_DETAILS_TEXT_6,
WSD.PRODUCT_DETAILS_TEXT_7,
WSD.PRODUCT_DETAILS_TEXT_8,
WSD.PRODUCT_DETAILS_TEXT_9,
WSD.PRODUCT_DETAILS_TEXT_10,
WSD.PRODUCT_DETAILS_TEXT_11,
WSD.PRODUCT_DETAILS_TEXT_12,
WSD.PRODUCT_DETAILS_TEXT_13,
WSD.PRODUCT_DETAILS_TEXT_14,
WSD.PRODUCT_DETAILS_TEXT_15,
WSD.PRODUCT_DETAILS_TEXT_16,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_1,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_1,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_2,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_2,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_3,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_3,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_4,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_4,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_5,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_5,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_6,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_6,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_7,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_7,
CASE ISNULL(WSD.PRODUCT_DETAILS_BIT_8,0) WHEN 0 THEN 'N' ELSE 'Y' END AS PRODUCT_DETAILS_BIT_8,
--End query cleanly:
'Something' As DummyQueryEndField
FROM (DSDBA.DOCUMENTS AS D
JOIN DSDBA.DOC_TYPES AS DT ON (DT.DOCUMENT_TYPE = D.DOCUMENT_TYPE)
JOIN DSDBA.DOCUMENT_ITEMS AS DI ON (DI.DOCUMENT_NO = D.DOCUMENT_NO)
JOIN DSDBA.ITEMS AS I ON (I.ITEM_ID = DI.ITEM_ID AND I.COMPANY = DI.COMPANY)
LEFT OUTER JOIN DSDBA.MODULE_ITEMS AS MI ON (MI.ITEM_ID = DI.ITEM_ID AND MI.COMPANY = DI.COMPANY AND MI.MODULE = DT.MODULE)
LEFT OUTER JOIN DSDBA.ITEM_GROUPS AS IG ON (MI.GROUP_ID = IG.GROUP_ID AND MI.COMPANY = IG.COMPANY AND MI.MODULE = IG.MODULE)
LEFT OUTER JOIN DSDBA.DELIVERY_MSGS DM ON D.DELIVERY_TERMS = DM.MESSAGE_CODE
LEFT OUTER JOIN DSDBA.TRANSPORT_MSGS TM ON D.TRANSPORT = TM.MESSAGE_CODE
LEFT OUTER JOIN DSDBA.HOME_CURRENCY AS HC ON (HC.CURRENCY = D.HOME_CURRENCY)
LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C1 ON (C1.CURRENCY = D.HOME_CURRENCY)
LEFT OUTER JOIN SQSDBA.M_CURRENCY AS C2 ON (C2.CURRENCY = D.DOCUMENT_CURRENCY))
LEFT OUTER JOIN SQSDBA.M_NAMEACCOUNT AS NA ON (NA.LEDGER = D.LEDGER AND NA.ACCOUNT = D.ACCOUNT)
LEFT OUTER JOIN DSDBA.USERS AS U ON (U.USERID = D.CREATOR)
LEFT OUTER JOIN DSDBA.USERS AS U2 ON (U2.USERID = D.AUTHORISOR)
LEFT OUTER JOIN DSDBA.UNITS_OF_MEASURE AS UOM ON (UOM.UOM_CODE = DI.UOM_CODE)
LEFT OUTER JOIN DSDBA.ACCOUNTS AS A ON (A.COMPANY = D.COMPANY AND A.LEDGER = D.LEDGER AND A.ACCOUNT = D.ACCOUNT)
LEFT OUTER JOIN DSDBA.COUNTRIES CTRYO ON (CTRYO.COUNTRY_ID = D.COUNTRY_OF_ORIGIN)
LEFT OUTER JOIN DSDBA.COUNTRIES CTRYD ON (CTRYD.COUNTRY_ID = D.EU_COUNTRY)
LEFT OUTER JOIN DSDBA.ACCOUNT_ITEMS AS AI ON (
AI.COMPANY = D.COMPANY AND
AI.LEDGER = D.LEDGER AND
AI.ACCOUNT = D.ACCOUNT AND
AI.ITEM_ID = DI.ITEM_ID AND
AI.EFFECTIVE_FROM = (
SELECT MAX(AI2.EFFECTIVE_FROM)
FROM DSDBA.ACCOUNT_ITEMS AI2
WHERE AI2.LEDGER = AI.LEDGER
AND AI2.ACCOUNT = AI.ACCOUNT
AND AI2.ITEM_ID = AI.ITEM_ID
AND AI2.COMPANY = AI.COMPANY
AND D.DOCUMENT_DATE BETWEEN AI2.EFFECTIVE_FROM AND ISNULL(AI2.EFFECTIVE_TO, DATEADD(YEAR,400,D.DOCUMENT_DATE))
)
)
LEFT OUTER JOIN DSDBA.ADDRESSES AS A_AD ON (A_AD.ADDRESS_ID = D.ADDRESS_ID)
LEFT OUTER JOIN DSDBA.ADDRESSES AS I_AD ON (I_AD.ADDRESS_ID = D.INV_ADDRESS_ID)
LEFT OUTER JOIN DSDBA.ADDRESSES AS D_AD ON (D_AD.ADDRESS_ID = D.DELY_ADDRESS_ID)
LEFT OUTER JOIN DSDBA.PAYMENT_TERMS PT
ON PT.COMPANY = D.COMPANY
AND PT.PAYMENT_TERM_CODE = D.PAYMENT_TERM_CODE
LEFT OUTER JOIN PCSDBA.DOCUMENT_ITEM_INSTRUCTIONS DII
ON (DI.DOCUMENT_NO = DII.DOCUMENT_NO
AND DI.ITEM_ID = DII.ITEM_ID
AND DI.REPLICA_ITEM_SEQ = DII.REPLICA_ITEM_SEQ)
LEFT OUTER JOIN PCSDBA.DOCUMENT_CONSIGNMENT_DETAILS DCD
ON (D.COMPANY = DCD.COMPANY
AND D.DOCUMENT_NO = DCD.DOCUMENT_NO)
LEFT OUTER JOIN PCSDBA.D_DOCUMENT_ITEM_PACKAGE_DETAILS DIPD
ON (DI.DOCUMENT_NO = DIPD.DOCUMENT_NO
AND DI.ITEM_ID = DIPD.ITEM_ID
AND DI.REPLICA_ITEM_SEQ = DIPD.REPLICA_ITEM_SEQ)
LEFT OUTER JOIN PCSDBA.D_DOCUMENT_WORKSHEET_DATA WSD
ON (D.DOCUMENT_NO = WSD.DOCUMENT_LABEL + CAST(WSD.DOCUMENT_NO AS VARCHAR))
WHERE D.DOCUMENT_NO = @DocumentNo
ORDER BY DI.LINE_NO, DI.ITEM_ID, DI.REPLICA_ITEM_SEQ"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@DocumentNo", Global.System.Data.SqlDbType.VarChar, 15, Global.System.Data.ParameterDirection.Input, 0, 0, "document_no", Global.System.Data.DataRowVersion.Current, False, Nothing, "", "", ""))
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"), _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"), _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, True)> _
        Public Overloads Overridable Function Fill(ByVal dataTable As dsDocumentUDOWithTerms.PrintDataTable, ByVal DocumentNo As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (DocumentNo Is Nothing) Then
                Throw New Global.System.ArgumentNullException("DocumentNo")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(DocumentNo, String)
            End If
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function

        Public Sub AssignConnection(ByVal cnNew As SqlClient.SqlConnection)
            Dim strConnection As String = ""
            Me.Connection = cnNew
            Me.Adapter.AcceptChangesDuringUpdate = False
            Me.Adapter.ContinueUpdateOnError = False
        End Sub

    End Class

End Namespace
