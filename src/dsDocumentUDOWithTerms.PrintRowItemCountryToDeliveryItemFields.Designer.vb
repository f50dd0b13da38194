Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_COUNTRY_OF_ORIGIN() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_COUNTRY_OF_ORIGINColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_COUNTRY_OF_ORIGIN' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_COUNTRY_OF_ORIGINColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property COMMODITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.COMMODITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMODITY_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.COMMODITY_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property REQUISITIONER1() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.REQUISITIONER1Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REQUISITIONER1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.REQUISITIONER1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property REQUIRED_BY() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.REQUIRED_BYColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REQUIRED_BY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.REQUIRED_BYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PARENT_DOCUMENT_NO1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PARENT_DOCUMENT_NO1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PARENT_DOCUMENT_NO1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PARENT_DOCUMENT_NO1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BATCH_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.BATCH_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BATCH_NO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.BATCH_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MULTIPLE_BATCHES() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.MULTIPLE_BATCHESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MULTIPLE_BATCHES' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.MULTIPLE_BATCHESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EXTERNAL_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.EXTERNAL_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EXTERNAL_ID' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.EXTERNAL_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_4' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_5' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TEXT_FIELD_6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TEXT_FIELD_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TEXT_FIELD_6' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TEXT_FIELD_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RETAIL_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.RETAIL_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RETAIL_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.RETAIL_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GROUP_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.GROUP_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GROUP_ID' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.GROUP_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PARENT_GROUP_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PARENT_GROUP_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PARENT_GROUP_ID' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PARENT_GROUP_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_ITEM_REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_ITEM_REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_ITEM_REFERENCE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_ITEM_REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EFFECTIVE_FROM() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.EFFECTIVE_FROMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EFFECTIVE_FROM' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.EFFECTIVE_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EFFECTIVE_TO() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.EFFECTIVE_TOColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EFFECTIVE_TO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.EFFECTIVE_TOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_PURCH_DOC_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_PURCH_DOC_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_PURCH_DOC_NO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_PURCH_DOC_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_PURCH_SEQ() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_PURCH_SEQColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_PURCH_SEQ' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_PURCH_SEQColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_PURCH_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_PURCH_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_PURCH_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_PURCH_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_SALES_DOC_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_SALES_DOC_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_SALES_DOC_NO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_SALES_DOC_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_SALES_SEQ() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_SALES_SEQColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_SALES_SEQ' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_SALES_SEQColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_SALES_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_SALES_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_SALES_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_SALES_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ZERO_VALUE_REASON() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ZERO_VALUE_REASONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ZERO_VALUE_REASON' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ZERO_VALUE_REASONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TARGET_ITEM_DELY_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TARGET_ITEM_DELY_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TARGET_ITEM_DELY_DATE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TARGET_ITEM_DELY_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SUPPLYING_LEDGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.SUPPLYING_LEDGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUPPLYING_LEDGER' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.SUPPLYING_LEDGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SUPPLYING_ACCOUNT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.SUPPLYING_ACCOUNTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUPPLYING_ACCOUNT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.SUPPLYING_ACCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SUPPLYING_ACC_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.SUPPLYING_ACC_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUPPLYING_ACC_TITLE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.SUPPLYING_ACC_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF4' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF5' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF5Column) = value
            End Set
        End Property
        
    End Class
    
End Class
