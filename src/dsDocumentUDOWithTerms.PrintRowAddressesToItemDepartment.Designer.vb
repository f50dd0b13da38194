Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ADDRESS_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ADDRESS_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDRESS_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ADDRESS_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDRESS1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDRESS2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ADDRESS3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ADDRESS3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDRESS3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ADDRESS3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property COUNTY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.COUNTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.COUNTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property POST_TOWN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.POST_TOWNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POST_TOWN' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.POST_TOWNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property POST_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.POST_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'POST_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.POST_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTRY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ADDRESS_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ADDRESS_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ADDRESS_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ADDRESS_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ADDRESS1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ADDRESS2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ADDRESS3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ADDRESS3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ADDRESS3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ADDRESS3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_POST_TOWN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_POST_TOWNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_POST_TOWN' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_POST_TOWNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_COUNTY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_COUNTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_COUNTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_COUNTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_POST_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_POST_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_POST_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_POST_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_COUNTRY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_ADDRESS_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_ADDRESS_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_ADDRESS_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_ADDRESS_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_ADDRESS1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_ADDRESS2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_ADDRESS3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_ADDRESS3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_ADDRESS3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_ADDRESS3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_POST_TOWN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_POST_TOWNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_POST_TOWN' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_POST_TOWNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_COUNTY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_COUNTYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_COUNTY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_COUNTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_POST_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_POST_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_POST_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_POST_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_COUNTRY' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TAG_VALUE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TAG_VALUEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TAG_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TAG_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property INV_TAG_VALUE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.INV_TAG_VALUEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'INV_TAG_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.INV_TAG_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_TAG_VALUE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_TAG_VALUEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_TAG_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_TAG_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PAYMENT_TERM_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PAYMENT_TERM_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_TERM_CODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PAYMENT_TERM_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PAYMENT_TERM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PAYMENT_TERMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAYMENT_TERM' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PAYMENT_TERMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_ID() As String
            Get
                Return CType(Me(Me.tablePrint.ITEM_IDColumn),String)
            End Get
            Set
                Me(Me.tablePrint.ITEM_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property REPLICA_ITEM_SEQ() As Integer
            Get
                Return CType(Me(Me.tablePrint.REPLICA_ITEM_SEQColumn),Integer)
            End Get
            Set
                Me(Me.tablePrint.REPLICA_ITEM_SEQColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LINE_NO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.LINE_NOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LINE_NO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DESCRIPTION() As String
            Get
                Return CType(Me(Me.tablePrint.DESCRIPTIONColumn),String)
            End Get
            Set
                Me(Me.tablePrint.DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRINT_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRINT_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRINT_DESCRIPTION' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRINT_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_DELIVERY_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_DELIVERY_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_DELIVERY_DATE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_DELIVERY_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_COMMENTS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_INTERNAL_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_INTERNAL_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_INTERNAL_COMMENTS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_INTERNAL_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_REFERENCE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_REFERENCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_REFERENCE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_REFERENCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ITEM_DEPARTMENT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ITEM_DEPARTMENTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITEM_DEPARTMENT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ITEM_DEPARTMENTColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
