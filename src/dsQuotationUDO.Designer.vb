'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("dsQuotationUDO"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class dsQuotationUDO
    Inherits Global.System.Data.DataSet
    
    Private tablePrint As PrintDataTable
    
    Private tableClauses As ClausesDataTable
    
    Private tableComments As CommentsDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Print")) Is Nothing) Then
                MyBase.Tables.Add(New PrintDataTable(ds.Tables("Print")))
            End If
            If (Not (ds.Tables("Clauses")) Is Nothing) Then
                MyBase.Tables.Add(New ClausesDataTable(ds.Tables("Clauses")))
            End If
            If (Not (ds.Tables("Comments")) Is Nothing) Then
                MyBase.Tables.Add(New CommentsDataTable(ds.Tables("Comments")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Print() As PrintDataTable
        Get
            Return Me.tablePrint
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Clauses() As ClausesDataTable
        Get
            Return Me.tableClauses
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Comments() As CommentsDataTable
        Get
            Return Me.tableComments
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsQuotationUDO = CType(MyBase.Clone,dsQuotationUDO)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("Print")) Is Nothing) Then
                MyBase.Tables.Add(New PrintDataTable(ds.Tables("Print")))
            End If
            If (Not (ds.Tables("Clauses")) Is Nothing) Then
                MyBase.Tables.Add(New ClausesDataTable(ds.Tables("Clauses")))
            End If
            If (Not (ds.Tables("Comments")) Is Nothing) Then
                MyBase.Tables.Add(New CommentsDataTable(ds.Tables("Comments")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablePrint = CType(MyBase.Tables("Print"),PrintDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePrint) Is Nothing) Then
                Me.tablePrint.InitVars
            End If
        End If
        Me.tableClauses = CType(MyBase.Tables("Clauses"),ClausesDataTable)
        If (initTable = true) Then
            If (Not (Me.tableClauses) Is Nothing) Then
                Me.tableClauses.InitVars
            End If
        End If
        Me.tableComments = CType(MyBase.Tables("Comments"),CommentsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableComments) Is Nothing) Then
                Me.tableComments.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "dsQuotationUDO"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsQuotationUDO.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablePrint = New PrintDataTable
        MyBase.Tables.Add(Me.tablePrint)
        Me.tableClauses = New ClausesDataTable
        MyBase.Tables.Add(Me.tableClauses)
        Me.tableComments = New CommentsDataTable
        MyBase.Tables.Add(Me.tableComments)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializePrint() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeClauses() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeComments() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As dsQuotationUDO = New dsQuotationUDO
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)
        
        Private columnQUOTATION_ID As Global.System.Data.DataColumn
        
        Private columnQUOTATION_ITEM_ID As Global.System.Data.DataColumn
        
        Private columnSUMMARYSEQ As Global.System.Data.DataColumn
        
        Private columnCOMPANY As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_NO As Global.System.Data.DataColumn
        
        Private columnREVISION_NO As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_TYPE As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_TITLE As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_DATE As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_DELIVERY_DATE As Global.System.Data.DataColumn
        
        Private columnDEPARTMENT As Global.System.Data.DataColumn
        
        Private columnDEPARTMENT_NAME As Global.System.Data.DataColumn
        
        Private columnDIVISION As Global.System.Data.DataColumn
        
        Private columnDIVISION_NAME As Global.System.Data.DataColumn
        
        Private columnREFERENCE As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_1 As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_2 As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_3 As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_4 As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_5 As Global.System.Data.DataColumn
        
        Private columnDOCUMENTS_REFERENCE_6 As Global.System.Data.DataColumn
        
        Private columnDELIVERY_REFERENCE As Global.System.Data.DataColumn
        
        Private columnSTART_DATE As Global.System.Data.DataColumn
        
        Private columnEND_DATE As Global.System.Data.DataColumn
        
        Private columnEXTERNAL_COMMENTS As Global.System.Data.DataColumn
        
        Private columnINTERNAL_COMMENTS As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_STATUS As Global.System.Data.DataColumn
        
        Private columnCREATOR_ID As Global.System.Data.DataColumn
        
        Private columnCREATOR_NAME As Global.System.Data.DataColumn
        
        Private columnAUTH_ID As Global.System.Data.DataColumn
        
        Private columnAUTH_NAME As Global.System.Data.DataColumn
        
        Private columnLEDGER As Global.System.Data.DataColumn
        
        Private columnNOMINAL As Global.System.Data.DataColumn
        
        Private columnACCOUNT As Global.System.Data.DataColumn
        
        Private columnACCOUNT_TITLE As Global.System.Data.DataColumn
        
        Private columnCONTACT As Global.System.Data.DataColumn
        
        Private columnTAXCTRYCODE As Global.System.Data.DataColumn
        
        Private columnTAXNUMBER As Global.System.Data.DataColumn
        
        Private columnTELEPHONE As Global.System.Data.DataColumn
        
        Private columnFAXNO As Global.System.Data.DataColumn
        
        Private columnACCOUNT_COMMENTS As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_1 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_2 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_3 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_4 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_5 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_6 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_7 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_REFERENCE_8 As Global.System.Data.DataColumn
        
        Private columnACCOUNT_URL As Global.System.Data.DataColumn
        
        Private columnHOME_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnDOC_TRADE_DISCOUNT As Global.System.Data.DataColumn
        
        Private columnVAT_CODE_RATE1 As Global.System.Data.DataColumn
        
        Private columnVAT_CODE_RATE2 As Global.System.Data.DataColumn
        
        Private columnVAT_CODE_RATE3 As Global.System.Data.DataColumn
        
        Private columnVAT_TOTAL_RATE1 As Global.System.Data.DataColumn
        
        Private columnVAT_TOTAL_RATE2 As Global.System.Data.DataColumn
        
        Private columnVAT_TOTAL_RATE3 As Global.System.Data.DataColumn
        
        Private columnHOME_VAT_VALUE As Global.System.Data.DataColumn
        
        Private columnHOME_GROSS_VALUE As Global.System.Data.DataColumn
        
        Private columnORIGINAL_TOTAL_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnCALC_HOME_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnTOTAL_MASS As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_CURRENCY As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_VAT_TOTAL_RATE1 As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_VAT_TOTAL_RATE2 As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_VAT_TOTAL_RATE3 As Global.System.Data.DataColumn
        
        Private columnHOME_CURRENCY_TITLE As Global.System.Data.DataColumn
        
        Private columnHOME_CURRENCY_SYMBOL As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_CURRENCY_TITLE As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_CURRENCY_SYMBOL As Global.System.Data.DataColumn
        
        Private columnHOME_CURRENCY As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_EXCH_RATE As Global.System.Data.DataColumn
        
        Private columnCURRENCY_REPORT As Global.System.Data.DataColumn
        
        Private columnPAYMENT_TERM As Global.System.Data.DataColumn
        
        Private columnDELIVERY_TERMS As Global.System.Data.DataColumn
        
        Private columnTERMS_MESSAGE As Global.System.Data.DataColumn
        
        Private columnTRANSPORT As Global.System.Data.DataColumn
        
        Private columnTRANSPORT_MESSAGE As Global.System.Data.DataColumn
        
        Private columnTRANSACTION_TYPE As Global.System.Data.DataColumn
        
        Private columnCOUNTRY_OF_ORIGIN As Global.System.Data.DataColumn
        
        Private columnCOPIES_PRINTED As Global.System.Data.DataColumn
        
        Private columnADDRESS_NAME As Global.System.Data.DataColumn
        
        Private columnADDRESS1 As Global.System.Data.DataColumn
        
        Private columnADDRESS2 As Global.System.Data.DataColumn
        
        Private columnADDRESS3 As Global.System.Data.DataColumn
        
        Private columnCOUNTY As Global.System.Data.DataColumn
        
        Private columnPOST_TOWN As Global.System.Data.DataColumn
        
        Private columnPOST_CODE As Global.System.Data.DataColumn
        
        Private columnCOUNTRY As Global.System.Data.DataColumn
        
        Private columnDELY_ADDRESS_NAME As Global.System.Data.DataColumn
        
        Private columnDELY_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnDELY_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnDELY_ADDRESS3 As Global.System.Data.DataColumn
        
        Private columnDELY_POST_TOWN As Global.System.Data.DataColumn
        
        Private columnDELY_COUNTY As Global.System.Data.DataColumn
        
        Private columnDELY_POST_CODE As Global.System.Data.DataColumn
        
        Private columnDELY_COUNTRY As Global.System.Data.DataColumn
        
        Private columnINV_ADDRESS_NAME As Global.System.Data.DataColumn
        
        Private columnINV_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnINV_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnINV_ADDRESS3 As Global.System.Data.DataColumn
        
        Private columnINV_POST_TOWN As Global.System.Data.DataColumn
        
        Private columnINV_COUNTY As Global.System.Data.DataColumn
        
        Private columnINV_POST_CODE As Global.System.Data.DataColumn
        
        Private columnINV_COUNTRY As Global.System.Data.DataColumn
        
        Private columnITEM_COMPANY As Global.System.Data.DataColumn
        
        Private columnITEM_ID As Global.System.Data.DataColumn
        
        Private columnREPLICA_ITEM_SEQ As Global.System.Data.DataColumn
        
        Private columnLINE_NO As Global.System.Data.DataColumn
        
        Private columnDESCRIPTION As Global.System.Data.DataColumn
        
        Private columnPRINT_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnITEM_DELIVERY_DATE As Global.System.Data.DataColumn
        
        Private columnITEM_COMMENTS As Global.System.Data.DataColumn
        
        Private columnITEM_INTERNAL_COMMENTS As Global.System.Data.DataColumn
        
        Private columnITEM_REFERENCE As Global.System.Data.DataColumn
        
        Private columnACCOUNT1 As Global.System.Data.DataColumn
        
        Private columnL3_ACCOUNT As Global.System.Data.DataColumn
        
        Private columnITEM_NOMINAL As Global.System.Data.DataColumn
        
        Private columnITEM_STATUS As Global.System.Data.DataColumn
        
        Private columnITEM_INVOICE_STATUS As Global.System.Data.DataColumn
        
        Private columnQUANTITY As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_QTY As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_PRICE As Global.System.Data.DataColumn
        
        Private columnITEM_PRICE As Global.System.Data.DataColumn
        
        Private columnORIGINAL_ITEM_PRICE As Global.System.Data.DataColumn
        
        Private columnORIGINAL_GROSS_PRICE As Global.System.Data.DataColumn
        
        Private columnTRADE_DISCOUNT As Global.System.Data.DataColumn
        
        Private columnTRADE_COMMISSION As Global.System.Data.DataColumn
        
        Private columnITEM_HOME_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnITEM_DOCUMENT_NET_VALUE As Global.System.Data.DataColumn
        
        Private columnITEM_TAX_CODE As Global.System.Data.DataColumn
        
        Private columnITEM_TAX_RATE As Global.System.Data.DataColumn
        
        Private columnITEM_VAT_VALUE As Global.System.Data.DataColumn
        
        Private columnDOCUMENT_VAT_VALUE As Global.System.Data.DataColumn
        
        Private columnDOC_ITEM_UOM_CODE As Global.System.Data.DataColumn
        
        Private columnUOM_CODE As Global.System.Data.DataColumn
        
        Private columnUOM_SYMBOL As Global.System.Data.DataColumn
        
        Private columnUOM_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnMODULE As Global.System.Data.DataColumn
        
        Private columnITEM_UOM_CODE As Global.System.Data.DataColumn
        
        Private columnMASS As Global.System.Data.DataColumn
        
        Private columnEXTERNAL_ID As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_1 As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_2 As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_3 As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_4 As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_5 As Global.System.Data.DataColumn
        
        Private columnTEXT_FIELD_6 As Global.System.Data.DataColumn
        
        Private columnGROUP_ID As Global.System.Data.DataColumn
        
        Private columnPARENT_GROUP_ID As Global.System.Data.DataColumn
        
        Private columnSALES_PERSON As Global.System.Data.DataColumn
        
        Private columnVALIDITY_DAYS As Global.System.Data.DataColumn
        
        Private columnPROJECT_ID As Global.System.Data.DataColumn
        
        Private columnDummyQueryEndField As Global.System.Data.DataColumn
        
        Private columnCOUNTRY_OF_ORIGIN_NAME As Global.System.Data.DataColumn
        
        Private columnEU_COUNTRY As Global.System.Data.DataColumn
        
        Private columnEU_COUNTRY_NAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Print"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property QUOTATION_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQUOTATION_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property QUOTATION_ITEM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQUOTATION_ITEM_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SUMMARYSEQColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUMMARYSEQ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property COMPANYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOMPANY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DOCUMENT_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property REVISION_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREVISION_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DOCUMENT_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DOCUMENT_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DOCUMENT_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENT_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DOCUMENTS_DELIVERY_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCUMENTS_DELIVERY_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DEPARTMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPARTMENT
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event PrintRowChanging As PrintRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event PrintRowChanged As PrintRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event PrintRowDeleting As PrintRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event PrintRowDeleted As PrintRowChangeEventHandler
        
    End Class
    
End Class
