Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DSHIC"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Public Class DSHIC
    Inherits Global.System.Data.DataSet
    
    Private tablePastPaymentSummaryHIC As PastPaymentSummaryHICDataTable
    
    Private tableCurrPaymentSummaryHIC As CurrPaymentSummaryHICDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PastPaymentSummaryHIC")) Is Nothing) Then
                MyBase.Tables.Add(New PastPaymentSummaryHICDataTable(ds.Tables("PastPaymentSummaryHIC")))
            End If
            If (Not (ds.Tables("CurrPaymentSummaryHIC")) Is Nothing) Then
                MyBase.Tables.Add(New CurrPaymentSummaryHICDataTable(ds.Tables("CurrPaymentSummaryHIC")))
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
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PastPaymentSummaryHIC() As PastPaymentSummaryHICDataTable
        Get
            Return Me.tablePastPaymentSummaryHIC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CurrPaymentSummaryHIC() As CurrPaymentSummaryHICDataTable
        Get
            Return Me.tableCurrPaymentSummaryHIC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DSHIC = CType(MyBase.Clone,DSHIC)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PastPaymentSummaryHIC")) Is Nothing) Then
                MyBase.Tables.Add(New PastPaymentSummaryHICDataTable(ds.Tables("PastPaymentSummaryHIC")))
            End If
            If (Not (ds.Tables("CurrPaymentSummaryHIC")) Is Nothing) Then
                MyBase.Tables.Add(New CurrPaymentSummaryHICDataTable(ds.Tables("CurrPaymentSummaryHIC")))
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablePastPaymentSummaryHIC = CType(MyBase.Tables("PastPaymentSummaryHIC"),PastPaymentSummaryHICDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePastPaymentSummaryHIC) Is Nothing) Then
                Me.tablePastPaymentSummaryHIC.InitVars
            End If
        End If
        Me.tableCurrPaymentSummaryHIC = CType(MyBase.Tables("CurrPaymentSummaryHIC"),CurrPaymentSummaryHICDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCurrPaymentSummaryHIC) Is Nothing) Then
                Me.tableCurrPaymentSummaryHIC.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSHIC"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablePastPaymentSummaryHIC = New PastPaymentSummaryHICDataTable()
        MyBase.Tables.Add(Me.tablePastPaymentSummaryHIC)
        Me.tableCurrPaymentSummaryHIC = New CurrPaymentSummaryHICDataTable()
        MyBase.Tables.Add(Me.tableCurrPaymentSummaryHIC)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePastPaymentSummaryHIC() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeCurrPaymentSummaryHIC() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DSHIC = New DSHIC()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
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
    
    Public Delegate Sub PastPaymentSummaryHICRowChangeEventHandler(ByVal sender As Object, ByVal e As PastPaymentSummaryHICRowChangeEvent)
    
    Public Delegate Sub CurrPaymentSummaryHICRowChangeEventHandler(ByVal sender As Object, ByVal e As CurrPaymentSummaryHICRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class PastPaymentSummaryHICDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_CASH As Global.System.Data.DataColumn
        
        Private columnV_EFTPOS As Global.System.Data.DataColumn
        
        Private columnV_CHEQUE As Global.System.Data.DataColumn
        
        Private columnV_CC As Global.System.Data.DataColumn
        
        Private columnV_ONLINE As Global.System.Data.DataColumn
        
        Private columnV_OTHER As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PastPaymentSummaryHIC"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILLED_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILLED_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CASHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CASH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_EFTPOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_EFTPOS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CHEQUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_ONLINEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_ONLINE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_OTHERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_OTHER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_TOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PastPaymentSummaryHICRow
            Get
                Return CType(Me.Rows(index),PastPaymentSummaryHICRow)
            End Get
        End Property
        
        Public Event PastPaymentSummaryHICRowChanging As PastPaymentSummaryHICRowChangeEventHandler
        
        Public Event PastPaymentSummaryHICRowChanged As PastPaymentSummaryHICRowChangeEventHandler
        
        Public Event PastPaymentSummaryHICRowDeleting As PastPaymentSummaryHICRowChangeEventHandler
        
        Public Event PastPaymentSummaryHICRowDeleted As PastPaymentSummaryHICRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPastPaymentSummaryHICRow(ByVal row As PastPaymentSummaryHICRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPastPaymentSummaryHICRow(ByVal V_BILLED_FROM As String, ByVal V_CASH As Decimal, ByVal V_EFTPOS As Decimal, ByVal V_CHEQUE As Decimal, ByVal V_CC As Decimal, ByVal V_ONLINE As Decimal, ByVal V_OTHER As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As PastPaymentSummaryHICRow
            Dim rowPastPaymentSummaryHICRow As PastPaymentSummaryHICRow = CType(Me.NewRow,PastPaymentSummaryHICRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_CASH, V_EFTPOS, V_CHEQUE, V_CC, V_ONLINE, V_OTHER, V_GST, V_TOTAL}
            rowPastPaymentSummaryHICRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPastPaymentSummaryHICRow)
            Return rowPastPaymentSummaryHICRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PastPaymentSummaryHICDataTable = CType(MyBase.Clone,PastPaymentSummaryHICDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PastPaymentSummaryHICDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_CASH = MyBase.Columns("V_CASH")
            Me.columnV_EFTPOS = MyBase.Columns("V_EFTPOS")
            Me.columnV_CHEQUE = MyBase.Columns("V_CHEQUE")
            Me.columnV_CC = MyBase.Columns("V_CC")
            Me.columnV_ONLINE = MyBase.Columns("V_ONLINE")
            Me.columnV_OTHER = MyBase.Columns("V_OTHER")
            Me.columnV_GST = MyBase.Columns("V_GST")
            Me.columnV_TOTAL = MyBase.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_CASH = New Global.System.Data.DataColumn("V_CASH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CASH)
            Me.columnV_EFTPOS = New Global.System.Data.DataColumn("V_EFTPOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_EFTPOS)
            Me.columnV_CHEQUE = New Global.System.Data.DataColumn("V_CHEQUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CHEQUE)
            Me.columnV_CC = New Global.System.Data.DataColumn("V_CC", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CC)
            Me.columnV_ONLINE = New Global.System.Data.DataColumn("V_ONLINE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_ONLINE)
            Me.columnV_OTHER = New Global.System.Data.DataColumn("V_OTHER", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_OTHER)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPastPaymentSummaryHICRow() As PastPaymentSummaryHICRow
            Return CType(Me.NewRow,PastPaymentSummaryHICRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PastPaymentSummaryHICRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PastPaymentSummaryHICRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PastPaymentSummaryHICRowChangedEvent) Is Nothing) Then
                RaiseEvent PastPaymentSummaryHICRowChanged(Me, New PastPaymentSummaryHICRowChangeEvent(CType(e.Row,PastPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PastPaymentSummaryHICRowChangingEvent) Is Nothing) Then
                RaiseEvent PastPaymentSummaryHICRowChanging(Me, New PastPaymentSummaryHICRowChangeEvent(CType(e.Row,PastPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PastPaymentSummaryHICRowDeletedEvent) Is Nothing) Then
                RaiseEvent PastPaymentSummaryHICRowDeleted(Me, New PastPaymentSummaryHICRowChangeEvent(CType(e.Row,PastPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PastPaymentSummaryHICRowDeletingEvent) Is Nothing) Then
                RaiseEvent PastPaymentSummaryHICRowDeleting(Me, New PastPaymentSummaryHICRowChangeEvent(CType(e.Row,PastPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePastPaymentSummaryHICRow(ByVal row As PastPaymentSummaryHICRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSHIC = New DSHIC()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "PastPaymentSummaryHICDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class CurrPaymentSummaryHICDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_CASH As Global.System.Data.DataColumn
        
        Private columnV_EFTPOS As Global.System.Data.DataColumn
        
        Private columnV_CHEQUE As Global.System.Data.DataColumn
        
        Private columnV_CC As Global.System.Data.DataColumn
        
        Private columnV_ONLINE As Global.System.Data.DataColumn
        
        Private columnV_OTHER As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "CurrPaymentSummaryHIC"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILLED_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILLED_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CASHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CASH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_EFTPOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_EFTPOS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CHEQUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_ONLINEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_ONLINE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_OTHERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_OTHER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_TOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As CurrPaymentSummaryHICRow
            Get
                Return CType(Me.Rows(index),CurrPaymentSummaryHICRow)
            End Get
        End Property
        
        Public Event CurrPaymentSummaryHICRowChanging As CurrPaymentSummaryHICRowChangeEventHandler
        
        Public Event CurrPaymentSummaryHICRowChanged As CurrPaymentSummaryHICRowChangeEventHandler
        
        Public Event CurrPaymentSummaryHICRowDeleting As CurrPaymentSummaryHICRowChangeEventHandler
        
        Public Event CurrPaymentSummaryHICRowDeleted As CurrPaymentSummaryHICRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddCurrPaymentSummaryHICRow(ByVal row As CurrPaymentSummaryHICRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddCurrPaymentSummaryHICRow(ByVal V_BILLED_FROM As String, ByVal V_CASH As Decimal, ByVal V_EFTPOS As Decimal, ByVal V_CHEQUE As Decimal, ByVal V_CC As Decimal, ByVal V_ONLINE As Decimal, ByVal V_OTHER As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As CurrPaymentSummaryHICRow
            Dim rowCurrPaymentSummaryHICRow As CurrPaymentSummaryHICRow = CType(Me.NewRow,CurrPaymentSummaryHICRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_CASH, V_EFTPOS, V_CHEQUE, V_CC, V_ONLINE, V_OTHER, V_GST, V_TOTAL}
            rowCurrPaymentSummaryHICRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCurrPaymentSummaryHICRow)
            Return rowCurrPaymentSummaryHICRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CurrPaymentSummaryHICDataTable = CType(MyBase.Clone,CurrPaymentSummaryHICDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CurrPaymentSummaryHICDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_CASH = MyBase.Columns("V_CASH")
            Me.columnV_EFTPOS = MyBase.Columns("V_EFTPOS")
            Me.columnV_CHEQUE = MyBase.Columns("V_CHEQUE")
            Me.columnV_CC = MyBase.Columns("V_CC")
            Me.columnV_ONLINE = MyBase.Columns("V_ONLINE")
            Me.columnV_OTHER = MyBase.Columns("V_OTHER")
            Me.columnV_GST = MyBase.Columns("V_GST")
            Me.columnV_TOTAL = MyBase.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_CASH = New Global.System.Data.DataColumn("V_CASH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CASH)
            Me.columnV_EFTPOS = New Global.System.Data.DataColumn("V_EFTPOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_EFTPOS)
            Me.columnV_CHEQUE = New Global.System.Data.DataColumn("V_CHEQUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CHEQUE)
            Me.columnV_CC = New Global.System.Data.DataColumn("V_CC", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CC)
            Me.columnV_ONLINE = New Global.System.Data.DataColumn("V_ONLINE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_ONLINE)
            Me.columnV_OTHER = New Global.System.Data.DataColumn("V_OTHER", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_OTHER)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewCurrPaymentSummaryHICRow() As CurrPaymentSummaryHICRow
            Return CType(Me.NewRow,CurrPaymentSummaryHICRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CurrPaymentSummaryHICRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CurrPaymentSummaryHICRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CurrPaymentSummaryHICRowChangedEvent) Is Nothing) Then
                RaiseEvent CurrPaymentSummaryHICRowChanged(Me, New CurrPaymentSummaryHICRowChangeEvent(CType(e.Row,CurrPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CurrPaymentSummaryHICRowChangingEvent) Is Nothing) Then
                RaiseEvent CurrPaymentSummaryHICRowChanging(Me, New CurrPaymentSummaryHICRowChangeEvent(CType(e.Row,CurrPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CurrPaymentSummaryHICRowDeletedEvent) Is Nothing) Then
                RaiseEvent CurrPaymentSummaryHICRowDeleted(Me, New CurrPaymentSummaryHICRowChangeEvent(CType(e.Row,CurrPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CurrPaymentSummaryHICRowDeletingEvent) Is Nothing) Then
                RaiseEvent CurrPaymentSummaryHICRowDeleting(Me, New CurrPaymentSummaryHICRowChangeEvent(CType(e.Row,CurrPaymentSummaryHICRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveCurrPaymentSummaryHICRow(ByVal row As CurrPaymentSummaryHICRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSHIC = New DSHIC()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "CurrPaymentSummaryHICDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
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
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class PastPaymentSummaryHICRow
        Inherits Global.System.Data.DataRow
        
        Private tablePastPaymentSummaryHIC As PastPaymentSummaryHICDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePastPaymentSummaryHIC = CType(Me.Table,PastPaymentSummaryHICDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablePastPaymentSummaryHIC.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'PastPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePastPaymentSummaryHIC.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tablePastPaymentSummaryHIC.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tablePastPaymentSummaryHIC.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tablePastPaymentSummaryHIC.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tablePastPaymentSummaryHIC.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tablePastPaymentSummaryHIC.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tablePastPaymentSummaryHIC.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tablePastPaymentSummaryHIC.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tablePastPaymentSummaryHIC.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tablePastPaymentSummaryHIC.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tablePastPaymentSummaryHIC.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class CurrPaymentSummaryHICRow
        Inherits Global.System.Data.DataRow
        
        Private tableCurrPaymentSummaryHIC As CurrPaymentSummaryHICDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCurrPaymentSummaryHIC = CType(Me.Table,CurrPaymentSummaryHICDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'CurrPaymentSummaryHIC' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CASH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_CASHColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CASH' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_CASHColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_EFTPOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_EFTPOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_EFTPOS' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_EFTPOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CHEQUE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_CHEQUEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CHEQUE' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_CHEQUEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_CC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_CCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_CC' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_CCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_ONLINE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_ONLINEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_ONLINE' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_ONLINEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_OTHER() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_OTHERColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_OTHER' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_OTHERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCurrPaymentSummaryHIC.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'CurrPaymentSummaryHIC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCurrPaymentSummaryHIC.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CASHNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_CASHColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CASHNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_CASHColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_EFTPOSNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_EFTPOSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_EFTPOSNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_EFTPOSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_CHEQUEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CHEQUENull()
            Me(Me.tableCurrPaymentSummaryHIC.V_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_CCNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_CCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_CCNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_CCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_ONLINENull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_ONLINEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_ONLINENull()
            Me(Me.tableCurrPaymentSummaryHIC.V_ONLINEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_OTHERNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_OTHERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_OTHERNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_OTHERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_GSTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_GSTNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_GSTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableCurrPaymentSummaryHIC.V_TOTALColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_TOTALNull()
            Me(Me.tableCurrPaymentSummaryHIC.V_TOTALColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class PastPaymentSummaryHICRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As PastPaymentSummaryHICRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As PastPaymentSummaryHICRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As PastPaymentSummaryHICRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class CurrPaymentSummaryHICRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As CurrPaymentSummaryHICRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As CurrPaymentSummaryHICRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As CurrPaymentSummaryHICRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
