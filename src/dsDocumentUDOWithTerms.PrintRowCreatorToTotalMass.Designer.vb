Option Strict Off
Option Explicit On

Partial Public Class dsDocumentUDOWithTerms
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        Private tablePrint As PrintDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CREATOR_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CREATOR_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CREATOR_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CREATOR_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AUTH_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.AUTH_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AUTH_ID' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.AUTH_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AUTH_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.AUTH_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AUTH_NAME' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.AUTH_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LEDGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.LEDGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LEDGER' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.LEDGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NOMINAL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.NOMINALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMINAL' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.NOMINALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_TITLE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CONTACT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CONTACTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONTACT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CONTACTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TAXCTRYCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TAXCTRYCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TAXCTRYCODE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TAXCTRYCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TAXNUMBER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TAXNUMBERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TAXNUMBER' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TAXNUMBERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TELEPHONE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TELEPHONEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TELEPHONE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TELEPHONEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FAXNO() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.FAXNOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FAXNO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.FAXNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_COMMENTS() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_COMMENTSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_COMMENTS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_COMMENTSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_4() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_4' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_5() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_5' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_6() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_6' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_6Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_7() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_7' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_REFERENCE_8() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_REFERENCE_8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_REFERENCE_8' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_REFERENCE_8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ACCOUNT_URL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ACCOUNT_URLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT_URL' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ACCOUNT_URLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property HOME_NET_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.HOME_NET_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HOME_NET_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.HOME_NET_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NET_RETAIL_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.NET_RETAIL_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NET_RETAIL_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.NET_RETAIL_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DOC_TRADE_DISCOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePrint.DOC_TRADE_DISCOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DOC_TRADE_DISCOUNT' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.DOC_TRADE_DISCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SETTLEMENT_SEQNO() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.SETTLEMENT_SEQNOColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SETTLEMENT_SEQNO' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.SETTLEMENT_SEQNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_CODE_RATE1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_CODE_RATE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_CODE_RATE1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_CODE_RATE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_CODE_RATE2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_CODE_RATE2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_CODE_RATE2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_CODE_RATE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_CODE_RATE3() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_CODE_RATE3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_CODE_RATE3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_CODE_RATE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_TOTAL_RATE1() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_TOTAL_RATE1Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_TOTAL_RATE1' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_TOTAL_RATE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_TOTAL_RATE2() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_TOTAL_RATE2Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_TOTAL_RATE2' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_TOTAL_RATE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property VAT_TOTAL_RATE3() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.VAT_TOTAL_RATE3Column),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VAT_TOTAL_RATE3' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.VAT_TOTAL_RATE3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property HOME_VAT_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.HOME_VAT_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HOME_VAT_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.HOME_VAT_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property HOME_GROSS_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.HOME_GROSS_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HOME_GROSS_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.HOME_GROSS_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ORIGINAL_TOTAL_NET_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.ORIGINAL_TOTAL_NET_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ORIGINAL_TOTAL_NET_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.ORIGINAL_TOTAL_NET_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CALC_HOME_NET_VALUE() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.CALC_HOME_NET_VALUEColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_HOME_NET_VALUE' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.CALC_HOME_NET_VALUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TOTAL_MASS() As Double
            Get
                Try 
                    Return CType(Me(Me.tablePrint.TOTAL_MASSColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOTAL_MASS' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.TOTAL_MASSColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
