Option Strict Off
Option Explicit On

Partial Public Class dsQuotationUDO
    Inherits Global.System.Data.DataSet

    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)

        Public ReadOnly Property DIVISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDIVISION
            End Get
        End Property

        Public ReadOnly Property DIVISION_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDIVISION_NAME
            End Get
        End Property

        Public ReadOnly Property REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREFERENCE
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_1
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_2
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_3
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_4
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_5
            End Get
        End Property

        Public ReadOnly Property DOCUMENTS_REFERENCE_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_REFERENCE_6
            End Get
        End Property

        Public ReadOnly Property DELIVERY_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDELIVERY_REFERENCE
            End Get
        End Property

        Public ReadOnly Property START_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTART_DATE
            End Get
        End Property

        Public ReadOnly Property END_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEND_DATE
            End Get
        End Property

        Public ReadOnly Property EXTERNAL_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEXTERNAL_COMMENTS
            End Get
        End Property

        Public ReadOnly Property INTERNAL_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINTERNAL_COMMENTS
            End Get
        End Property

        Public ReadOnly Property DOCUMENT_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_STATUS
            End Get
        End Property

        Public ReadOnly Property CREATOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCREATOR_ID
            End Get
        End Property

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

        Public ReadOnly Property DOC_TRADE_DISCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOC_TRADE_DISCOUNT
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

        Public ReadOnly Property PAYMENT_TERMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_TERM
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

        Public ReadOnly Property COPIES_PRINTEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOPIES_PRINTED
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

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PrintRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PrintRow)
        End Function

        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As dsQuotationUDO = New dsQuotationUDO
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

    Partial Public Class ClausesDataTable
        Inherits Global.System.Data.TypedTableBase(Of ClausesRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "Clauses"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add("CLAUSE_SEQ", GetType(Integer))
            MyBase.Columns.Add("CLAUSE_TEXT", GetType(String))
        End Sub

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

        Friend Sub InitVars()
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ClausesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ClausesRow)
        End Function
    End Class

    Partial Public Class CommentsDataTable
        Inherits Global.System.Data.TypedTableBase(Of CommentsRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "Comments"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add("COMMENT", GetType(String))
        End Sub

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

        Friend Sub InitVars()
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CommentsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CommentsRow)
        End Function
    End Class

    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePrint = CType(Me.Table,PrintDataTable)
        End Sub
    End Class

    Partial Public Class ClausesRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Partial Public Class CommentsRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Delegate Sub PrintRowChangeEventHandler(ByVal sender As Object, ByVal e As PrintRowChangeEvent)

    Public Class PrintRowChangeEvent
        Inherits Global.System.EventArgs
    End Class
End Class
