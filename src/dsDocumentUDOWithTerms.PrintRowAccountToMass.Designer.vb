Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property L3_ACCOUNT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.L3_ACCOUNTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'L3_ACCOUNT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.L3_ACCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_NOMINAL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_NOMINALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_NOMINAL' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_NOMINALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_STATUS() As String
            Get
                Return CType(Me(Me.tablePrint.ITEM_STATUSColumn),String)
            End Get
            Set
                Me(Me.tablePrint.ITEM_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_INVOICE_STATUS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_INVOICE_STATUSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_INVOICE_STATUS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_INVOICE_STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property QUANTITY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.QUANTITYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'QUANTITY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.QUANTITYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DOCUMENT_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DOCUMENT_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCUMENT_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DOCUMENT_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELIVERED_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELIVERED_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELIVERED_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELIVERED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property OUTSTANDING_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.OUTSTANDING_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OUTSTANDING_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.OUTSTANDING_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property STOCKTAKE_QTY() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.STOCKTAKE_QTYColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STOCKTAKE_QTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.STOCKTAKE_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PARENT_UNDELIVERED() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PARENT_UNDELIVEREDColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PARENT_UNDELIVERED' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PARENT_UNDELIVEREDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DOCUMENT_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DOCUMENT_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCUMENT_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DOCUMENT_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ORIGINAL_ITEM_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ORIGINAL_ITEM_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ORIGINAL_ITEM_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ORIGINAL_ITEM_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ORIGINAL_GROSS_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ORIGINAL_GROSS_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ORIGINAL_GROSS_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ORIGINAL_GROSS_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TRADE_DISCOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TRADE_DISCOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRADE_DISCOUNT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TRADE_DISCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TRADE_COMMISSION() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TRADE_COMMISSIONColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRADE_COMMISSION' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TRADE_COMMISSIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NET_RETAIL_PRICE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.NET_RETAIL_PRICEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NET_RETAIL_PRICE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.NET_RETAIL_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_HOME_NET_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_HOME_NET_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_HOME_NET_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_HOME_NET_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_DOCUMENT_NET_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_DOCUMENT_NET_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_DOCUMENT_NET_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_DOCUMENT_NET_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_TAX_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_TAX_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_TAX_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_TAX_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_TAX_RATE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_TAX_RATEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_TAX_RATE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_TAX_RATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_VAT_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_VAT_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_VAT_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_VAT_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DOCUMENT_VAT_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DOCUMENT_VAT_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOCUMENT_VAT_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DOCUMENT_VAT_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DOC_ITEM_UOM_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DOC_ITEM_UOM_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOC_ITEM_UOM_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DOC_ITEM_UOM_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property UOM_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.UOM_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UOM_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.UOM_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property UOM_SYMBOL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.UOM_SYMBOLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UOM_SYMBOL' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.UOM_SYMBOLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property UOM_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.UOM_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UOM_DESCRIPTION' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.UOM_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property _MODULE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.MODULEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MODULE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.MODULEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_UOM_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_UOM_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_UOM_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_UOM_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property STOCK_SUBLOCATION1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.STOCK_SUBLOCATION1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STOCK_SUBLOCATION1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.STOCK_SUBLOCATION1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TRANSF_FROM_SUBLOC1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TRANSF_FROM_SUBLOC1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRANSF_FROM_SUBLOC1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TRANSF_FROM_SUBLOC1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_LOCATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_LOCATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_LOCATION' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_LOCATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TF_ITEM_LOCATION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TF_ITEM_LOCATIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TF_ITEM_LOCATION' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TF_ITEM_LOCATIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property OBJECTS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.OBJECTS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBJECTS1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.OBJECTS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SPEC_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.SPEC_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SPEC_ID' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.SPEC_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MASS() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.MASSColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MASS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.MASSColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
