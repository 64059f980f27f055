<System.Serializable(),  _
 System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute("DSTransaction"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.ComponentModel.ToolboxItem(true)>  _
Partial Public Class DSTransaction
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Each typed table field mirrors the entry of Tables with the same name, and InitVars keeps
    ''' the two in step.
    ''' </summary>
    Private tableTRANSACTION_DETAIL As TRANSACTION_DETAILDataTable
    
    Private tableSummary As SummaryDataTable
    
    Private tableHICPayments As HICPaymentsDataTable
    
    Private tableBankingDetails As BankingDetailsDataTable
    
    Private tableBanking As BankingDataTable
    
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema that the deserializing
    ''' constructor and ReadXmlSerializable expect.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        ' Table creation is bracketed by BeginInit/EndInit, and the schema handler is attached
        ' before EndInit.
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing false stops the base from building the schema out of info; this constructor
        ' rebuilds it below so the typed table classes are used instead of plain DataTable.
        MyBase.New(info, context, false)
        ' In the binary format the tables come back already typed, and each one's own
        ' deserialization constructor has bound its columns, so InitVars(false) rebinds only the
        ' dataset fields.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is carried as an XML string under the key XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema goes into a plain DataSet first, so each known table can be wrapped in
            ' its typed class before columns and rows are merged in.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' A table absent from the stream is skipped, and its typed property returns Nothing
            ' afterwards.
            If (Not (ds.Tables("TRANSACTION_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New TRANSACTION_DETAILDataTable(ds.Tables("TRANSACTION_DETAIL")))
            End If
            If (Not (ds.Tables("Summary")) Is Nothing) Then
                MyBase.Tables.Add(New SummaryDataTable(ds.Tables("Summary")))
            End If
            If (Not (ds.Tables("HICPayments")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentsDataTable(ds.Tables("HICPayments")))
            End If
            If (Not (ds.Tables("BankingDetails")) Is Nothing) Then
                MyBase.Tables.Add(New BankingDetailsDataTable(ds.Tables("BankingDetails")))
            End If
            If (Not (ds.Tables("Banking")) Is Nothing) Then
                MyBase.Tables.Add(New BankingDataTable(ds.Tables("Banking")))
            End If
            ' Dataset-level settings are taken from the stream, because this constructor does not
            ' call InitClass.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in the columns, constraints, relations and
            ' any tables not named above. The typed tables created above carry only names and
            ' properties.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            ' Binds the typed fields to the tables now in the collection.
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are read only after the schema is in place, since data needs its columns to exist.
        Me.GetSerializationData(info, context)
        ' Handlers are attached in every construction path, so later table or relation removals
        ' rebind the typed fields.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property TRANSACTION_DETAIL() As TRANSACTION_DETAILDataTable
        Get
            Return Me.tableTRANSACTION_DETAIL
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Summary() As SummaryDataTable
        Get
            Return Me.tableSummary
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property HICPayments() As HICPaymentsDataTable
        Get
            Return Me.tableHICPayments
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BankingDetails() As BankingDetailsDataTable
        Get
            Return Me.tableBankingDetails
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Banking() As BankingDataTable
        Get
            Return Me.tableBanking
        End Get
    End Property
    
    ''' <summary>
    ''' Overridden so the value lives in _schemaSerializationMode. Serialization checks it to decide
    ''' whether the schema is written alongside the data.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the five standard tables inside BeginInit/EndInit, as the public constructor
        ' does.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' InitVars points the clone's fields at its own tables, so its typed properties return the
        ' clone's tables and not this instance's.
        Dim cln As DSTransaction = CType(MyBase.Clone,DSTransaction)
        cln.InitVars
        ' The mode is kept in a field of this class, not in base state, so Clone has to copy it
        ' explicitly.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps component serialization from persisting the collections, because
        ' InitClass recreates the tables.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset drops the current tables and relations, so the incoming schema replaces the
            ' existing one instead of adding to it.
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ' ReadXml on the plain DataSet reads both the inline schema and the rows.
            ds.ReadXml(reader)
            If (Not (ds.Tables("TRANSACTION_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New TRANSACTION_DETAILDataTable(ds.Tables("TRANSACTION_DETAIL")))
            End If
            If (Not (ds.Tables("Summary")) Is Nothing) Then
                MyBase.Tables.Add(New SummaryDataTable(ds.Tables("Summary")))
            End If
            If (Not (ds.Tables("HICPayments")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentsDataTable(ds.Tables("HICPayments")))
            End If
            If (Not (ds.Tables("BankingDetails")) Is Nothing) Then
                MyBase.Tables.Add(New BankingDetailsDataTable(ds.Tables("BankingDetails")))
            End If
            If (Not (ds.Tables("Banking")) Is Nothing) Then
                MyBase.Tables.Add(New BankingDataTable(ds.Tables("Banking")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' As in the deserialization constructor, Merge supplies columns and rows for the
            ' wrapped tables and adds anything else it finds.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an embedded schema the existing typed tables receive the data directly, and
            ' the fields are rebound afterwards.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewind before reading; otherwise the reader starts at the end of the stream and finds no
        ' schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' With initTable False only the dataset fields are rebound; with True each table that is
    ''' present also runs its own InitVars.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by table name. A missing table yields Nothing, and a table of that name
        ' that is not a TRANSACTION_DETAILDataTable makes the cast throw InvalidCastException.
        Me.tableTRANSACTION_DETAIL = CType(MyBase.Tables("TRANSACTION_DETAIL"),TRANSACTION_DETAILDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTRANSACTION_DETAIL) Is Nothing) Then
                Me.tableTRANSACTION_DETAIL.InitVars
            End If
        End If
        Me.tableSummary = CType(MyBase.Tables("Summary"),SummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSummary) Is Nothing) Then
                Me.tableSummary.InitVars
            End If
        End If
        Me.tableHICPayments = CType(MyBase.Tables("HICPayments"),HICPaymentsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableHICPayments) Is Nothing) Then
                Me.tableHICPayments.InitVars
            End If
        End If
        Me.tableBankingDetails = CType(MyBase.Tables("BankingDetails"),BankingDetailsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBankingDetails) Is Nothing) Then
                Me.tableBankingDetails.InitVars
            End If
        End If
        Me.tableBanking = CType(MyBase.Tables("Banking"),BankingDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBanking) Is Nothing) Then
                Me.tableBanking.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSTransaction"
        Me.Prefix = ""
        ' The locale is fixed to en-AU whatever the machine culture is, which governs
        ' culture-sensitive string comparison and sorting in this dataset.
        Me.Locale = New System.Globalization.CultureInfo("en-AU")
        ' Constraints are enforced from the start, so a load that violates them fails unless
        ' EnforceConstraints is turned off first.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' Tables are added in this order, which becomes their index order in Tables.
        Me.tableTRANSACTION_DETAIL = New TRANSACTION_DETAILDataTable()
        MyBase.Tables.Add(Me.tableTRANSACTION_DETAIL)
        Me.tableSummary = New SummaryDataTable()
        MyBase.Tables.Add(Me.tableSummary)
        Me.tableHICPayments = New HICPaymentsDataTable()
        MyBase.Tables.Add(Me.tableHICPayments)
        Me.tableBankingDetails = New BankingDetailsDataTable()
        MyBase.Tables.Add(Me.tableBankingDetails)
        Me.tableBanking = New BankingDataTable()
        MyBase.Tables.Add(Me.tableBanking)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeTRANSACTION_DETAIL() As Boolean
        ' Same rule as ShouldSerializeTables: the typed table properties are not persisted by
        ' component serialization.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeSummary() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeHICPayments() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBankingDetails() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBanking() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter. A removed table must not stay reachable through its typed
        ' property, and InitVars resets a field to Nothing when its name is no longer found.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DSTransaction = New DSTransaction()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        ' The returned type only wraps an xs:any in the dataset's namespace; the actual table
        ' definitions are in dsSchema, which is added to xs.
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' The schema is added to xs only when no byte-identical schema with the same target
        ' namespace is already there, so repeated calls do not register it twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' Truncating s2 makes it hold only the current candidate's bytes before each
                    ' comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different length cannot be identical, so the byte-by-byte walk
                    ' runs only when the lengths agree.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Steps both streams together and stops at the first differing byte, so
                        ' reaching the end of s1 means every byte matched.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Runs after the early Return too, so both streams are closed on every path.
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
    <System.Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class TRANSACTION_DETAILDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        Private columnHCLMD_TBL_REF As System.Data.DataColumn
        
        Private columnID As System.Data.DataColumn
        
        Private columnINVOICE_NO As System.Data.DataColumn
        
        Private columnBILL_DATE As System.Data.DataColumn
        
        Private columnRCVD_DATE As System.Data.DataColumn
        
        Private columnBILL_STATUS As System.Data.DataColumn
        
        Private columnBILL_TO_AGENCY_CODE As System.Data.DataColumn
        
        Private columnBILL_PAID As System.Data.DataColumn
        
        Private columnBILL_FOR_LNAME As System.Data.DataColumn
        
        Private columnBILL_FOR_FNAME As System.Data.DataColumn
        
        Private columnBILL_PATIENT_ID As System.Data.DataColumn
        
        Private columnBILL_DOCTOR_ID As System.Data.DataColumn
        
        Private columnBILL_IND_FAMILY_AGENCY As System.Data.DataColumn
        
        Private columnSTAFF_CODE As System.Data.DataColumn
        
        Private columnBILL_DRAWN_BY_CODE As System.Data.DataColumn
        
        Private columnBILL_ITEM_SUBTOTAL As System.Data.DataColumn
        
        Private columnBILL_ITEM_GST As System.Data.DataColumn
        
        Private columnBILL_ITEM_TOTAL As System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID As System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID_AMOUNT As System.Data.DataColumn
        
        Private columnBILL_ITEM_SERVICE_CODE As System.Data.DataColumn
        
        Private columnBILL_ITEM_GST_APPL As System.Data.DataColumn
        
        Private columnHCLMD_PAY_RUN_NUM As System.Data.DataColumn
        
        Private columnITYPE As System.Data.DataColumn
        
        Private columnINVDT As System.Data.DataColumn
        
        Private columnHCLMD_PMS_CLAIM_ID As System.Data.DataColumn
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "TRANSACTION_DETAIL"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' A property is copied only where the source table overrides its dataset, so a table
            ' that inherits a setting keeps inheriting it from the dataset it joins.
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
            ' No columns are copied here; Merge adds them afterwards.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base restores columns and rows, and InitVars then binds the column fields to
            ' them.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_TBL_REFColumn() As System.Data.DataColumn
            Get
                Return Me.columnHCLMD_TBL_REF
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property INVOICE_NOColumn() As System.Data.DataColumn
            Get
                Return Me.columnINVOICE_NO
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DATEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_DATE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RCVD_DATEColumn() As System.Data.DataColumn
            Get
                Return Me.columnRCVD_DATE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_STATUSColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_STATUS
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_AGENCY_CODEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_AGENCY_CODE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PAIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_PAID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_LNAMEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_LNAME
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_FNAMEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_FNAME
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PATIENT_IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_PATIENT_ID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DOCTOR_IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_DOCTOR_ID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_IND_FAMILY_AGENCYColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_IND_FAMILY_AGENCY
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CODEColumn() As System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CODE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DRAWN_BY_CODEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_DRAWN_BY_CODE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SUBTOTALColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SUBTOTAL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GSTColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_TOTALColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_TOTAL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_PAIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_PAID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_PAID_AMOUNTColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_PAID_AMOUNT
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SERVICE_CODEColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SERVICE_CODE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GST_APPLColumn() As System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST_APPL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PAY_RUN_NUMColumn() As System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_RUN_NUM
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ITYPEColumn() As System.Data.DataColumn
            Get
                Return Me.columnITYPE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property INVDTColumn() As System.Data.DataColumn
            Get
                Return Me.columnINVDT
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PMS_CLAIM_IDColumn() As System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PMS_CLAIM_ID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As TRANSACTION_DETAILRow
            Get
                ' Throws IndexOutOfRangeException for an index outside 0 to Count - 1.
                Return CType(Me.Rows(index),TRANSACTION_DETAILRow)
            End Get
        End Property
        
        Public Event TRANSACTION_DETAILRowChanging As TRANSACTION_DETAILRowChangeEventHandler
        
        Public Event TRANSACTION_DETAILRowChanged As TRANSACTION_DETAILRowChangeEventHandler
        
        Public Event TRANSACTION_DETAILRowDeleting As TRANSACTION_DETAILRowChangeEventHandler
        
        Public Event TRANSACTION_DETAILRowDeleted As TRANSACTION_DETAILRowChangeEventHandler
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddTRANSACTION_DETAILRow(ByVal row As TRANSACTION_DETAILRow)
            ' The row must come from this table's NewRow and must not already be in a table, or
            ' Rows.Add throws.
            Me.Rows.Add(row)
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddTRANSACTION_DETAILRow( _
                    ByVal HCLMD_TBL_REF As String,  _
                    ByVal ID As Integer,  _
                    ByVal INVOICE_NO As String,  _
                    ByVal BILL_DATE As Date,  _
                    ByVal RCVD_DATE As Date,  _
                    ByVal BILL_STATUS As String,  _
                    ByVal BILL_TO_AGENCY_CODE As String,  _
                    ByVal BILL_PAID As String,  _
                    ByVal BILL_FOR_LNAME As String,  _
                    ByVal BILL_FOR_FNAME As String,  _
                    ByVal BILL_PATIENT_ID As Integer,  _
                    ByVal BILL_DOCTOR_ID As Integer,  _
                    ByVal BILL_IND_FAMILY_AGENCY As String,  _
                    ByVal STAFF_CODE As String,  _
                    ByVal BILL_DRAWN_BY_CODE As String,  _
                    ByVal BILL_ITEM_SUBTOTAL As Decimal,  _
                    ByVal BILL_ITEM_GST As Decimal,  _
                    ByVal BILL_ITEM_TOTAL As Decimal,  _
                    ByVal BILL_ITEM_PAID As String,  _
                    ByVal BILL_ITEM_PAID_AMOUNT As Decimal,  _
                    ByVal BILL_ITEM_SERVICE_CODE As String,  _
                    ByVal BILL_ITEM_GST_APPL As String,  _
                    ByVal HCLMD_PAY_RUN_NUM As String,  _
                    ByVal ITYPE As String,  _
                    ByVal INVDT As Date,  _
                    ByVal HCLMD_PMS_CLAIM_ID As String) As TRANSACTION_DETAILRow
            Dim rowTRANSACTION_DETAILRow As TRANSACTION_DETAILRow = CType(Me.NewRow,TRANSACTION_DETAILRow)
            ' Values are assigned by position, so this order must match the table's column order:
            ' 26 values, with HCLMD_TBL_REF first and HCLMD_PMS_CLAIM_ID last.
            Dim columnValuesArray() As Object = New Object() {HCLMD_TBL_REF, ID, INVOICE_NO, BILL_DATE, RCVD_DATE, BILL_STATUS, BILL_TO_AGENCY_CODE, BILL_PAID, BILL_FOR_LNAME, BILL_FOR_FNAME, BILL_PATIENT_ID, BILL_DOCTOR_ID, BILL_IND_FAMILY_AGENCY, STAFF_CODE, BILL_DRAWN_BY_CODE, BILL_ITEM_SUBTOTAL, BILL_ITEM_GST, BILL_ITEM_TOTAL, BILL_ITEM_PAID, BILL_ITEM_PAID_AMOUNT, BILL_ITEM_SERVICE_CODE, BILL_ITEM_GST_APPL, HCLMD_PAY_RUN_NUM, ITYPE, INVDT, HCLMD_PMS_CLAIM_ID}
            rowTRANSACTION_DETAILRow.ItemArray = columnValuesArray
            ' Adding throws if the row breaks a constraint of the table while constraints are
            ' enforced.
            Me.Rows.Add(rowTRANSACTION_DETAILRow)
            Return rowTRANSACTION_DETAILRow
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Enumerates the underlying DataRow objects, deleted rows included.
            Return Me.Rows.GetEnumerator
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As TRANSACTION_DETAILDataTable = CType(MyBase.Clone,TRANSACTION_DETAILDataTable)
            ' Rebinds the clone's column fields so its typed accessors refer to its own columns.
            cln.InitVars
            Return cln
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            ' Base Clone and Copy call this so the copy is a TRANSACTION_DETAILDataTable and not a
            ' plain DataTable.
            Return New TRANSACTION_DETAILDataTable()
        End Function
        
    End Class
    
End Class
