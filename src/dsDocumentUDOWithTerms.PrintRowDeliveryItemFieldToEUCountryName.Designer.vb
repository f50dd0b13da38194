Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DELY_ITEM_TF6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DELY_ITEM_TF6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DELY_ITEM_TF6' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DELY_ITEM_TF6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CONFIRMATION_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CONFIRMATION_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONFIRMATION_DATE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CONFIRMATION_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CONSIGNOR_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CONSIGNOR_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONSIGNOR_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CONSIGNOR_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CONSIGNMENT_NOTE_NO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CONSIGNMENT_NOTE_NOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONSIGNMENT_NOTE_NO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CONSIGNMENT_NOTE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CONSIGNMENT_PACKAGES() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CONSIGNMENT_PACKAGESColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONSIGNMENT_PACKAGES' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CONSIGNMENT_PACKAGESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CORPORATE_EVENT_PERFORMANCE_DATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CORPORATE_EVENT_PERFORMANCE_DATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CORPORATE_EVENT_PERFORMANCE_DATE' in table 'Print' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CORPORATE_EVENT_PERFORMANCE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CORPORATE_EVENT_PACKAGE_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CORPORATE_EVENT_PACKAGE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CORPORATE_EVENT_PACKAGE_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CORPORATE_EVENT_PACKAGE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_4' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_5' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_6' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_7() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_7' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_8() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_8' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_9() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_9' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_9Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_10() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_10' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_11() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_11Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_11' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_12() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_12' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_13() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_13' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_14() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_14' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_15() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_15' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_TEXT_16() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_16Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_TEXT_16' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_TEXT_16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_4' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_5' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_6' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_7() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_7' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PRODUCT_DETAILS_BIT_8() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.PRODUCT_DETAILS_BIT_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_DETAILS_BIT_8' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.PRODUCT_DETAILS_BIT_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DummyQueryEndField() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DummyQueryEndFieldColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DummyQueryEndField' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DummyQueryEndFieldColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property COUNTRY_OF_ORIGIN_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.COUNTRY_OF_ORIGIN_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTRY_OF_ORIGIN_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.COUNTRY_OF_ORIGIN_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EU_COUNTRY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.EU_COUNTRY_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EU_COUNTRY_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.EU_COUNTRY_NAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
