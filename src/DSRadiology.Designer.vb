Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DSRadiology"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Private tableRD_REQUEST As RD_REQUESTDataTable
    
    Private tableRD_REQUEST_ISSUED As RD_REQUEST_ISSUEDDataTable
    
    Private tableRD_REQUEST_COPIED As RD_REQUEST_COPIEDDataTable
    
    Private tablePatient As PatientDataTable
    
    Private tableAddressbook As AddressbookDataTable
    
    Private tablestaff As staffDataTable
    
    Private tablepractice As practiceDataTable
    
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
        Dim strSchema As String
        Dim ds As Global.System.Data.DataSet
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        strSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ds = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("RD_REQUEST")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUESTDataTable(ds.Tables("RD_REQUEST")))
            If (Not (ds.Tables("RD_REQUEST_ISSUED")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUEST_ISSUEDDataTable(ds.Tables("RD_REQUEST_ISSUED")))
            If (Not (ds.Tables("RD_REQUEST_COPIED")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUEST_COPIEDDataTable(ds.Tables("RD_REQUEST_COPIED")))
            If (Not (ds.Tables("Patient")) Is Nothing) Then MyBase.Tables.Add(New PatientDataTable(ds.Tables("Patient")))
            If (Not (ds.Tables("Addressbook")) Is Nothing) Then MyBase.Tables.Add(New AddressbookDataTable(ds.Tables("Addressbook")))
            If (Not (ds.Tables("staff")) Is Nothing) Then MyBase.Tables.Add(New staffDataTable(ds.Tables("staff")))
            If (Not (ds.Tables("practice")) Is Nothing) Then MyBase.Tables.Add(New practiceDataTable(ds.Tables("practice")))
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
    Public ReadOnly Property RD_REQUEST() As RD_REQUESTDataTable
        Get
            Return Me.tableRD_REQUEST
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RD_REQUEST_ISSUED() As RD_REQUEST_ISSUEDDataTable
        Get
            Return Me.tableRD_REQUEST_ISSUED
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RD_REQUEST_COPIED() As RD_REQUEST_COPIEDDataTable
        Get
            Return Me.tableRD_REQUEST_COPIED
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Patient() As PatientDataTable
        Get
            Return Me.tablePatient
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Addressbook() As AddressbookDataTable
        Get
            Return Me.tableAddressbook
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property staff() As staffDataTable
        Get
            Return Me.tablestaff
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property practice() As practiceDataTable
        Get
            Return Me.tablepractice
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(true),  _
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
        Dim cln As DSRadiology = CType(MyBase.Clone,DSRadiology)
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
            If (Not (ds.Tables("RD_REQUEST")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUESTDataTable(ds.Tables("RD_REQUEST")))
            If (Not (ds.Tables("RD_REQUEST_ISSUED")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUEST_ISSUEDDataTable(ds.Tables("RD_REQUEST_ISSUED")))
            If (Not (ds.Tables("RD_REQUEST_COPIED")) Is Nothing) Then MyBase.Tables.Add(New RD_REQUEST_COPIEDDataTable(ds.Tables("RD_REQUEST_COPIED")))
            If (Not (ds.Tables("Patient")) Is Nothing) Then MyBase.Tables.Add(New PatientDataTable(ds.Tables("Patient")))
            If (Not (ds.Tables("Addressbook")) Is Nothing) Then MyBase.Tables.Add(New AddressbookDataTable(ds.Tables("Addressbook")))
            If (Not (ds.Tables("staff")) Is Nothing) Then MyBase.Tables.Add(New staffDataTable(ds.Tables("staff")))
            If (Not (ds.Tables("practice")) Is Nothing) Then MyBase.Tables.Add(New practiceDataTable(ds.Tables("practice")))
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
        Me.tableRD_REQUEST = CType(MyBase.Tables("RD_REQUEST"),RD_REQUESTDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRD_REQUEST) Is Nothing) Then
                Me.tableRD_REQUEST.InitVars
            End If
        End If
        Me.tableRD_REQUEST_ISSUED = CType(MyBase.Tables("RD_REQUEST_ISSUED"),RD_REQUEST_ISSUEDDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRD_REQUEST_ISSUED) Is Nothing) Then
                Me.tableRD_REQUEST_ISSUED.InitVars
            End If
        End If
        Me.tableRD_REQUEST_COPIED = CType(MyBase.Tables("RD_REQUEST_COPIED"),RD_REQUEST_COPIEDDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRD_REQUEST_COPIED) Is Nothing) Then
                Me.tableRD_REQUEST_COPIED.InitVars
            End If
        End If
        Me.tablePatient = CType(MyBase.Tables("Patient"),PatientDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePatient) Is Nothing) Then
                Me.tablePatient.InitVars
            End If
        End If
        Me.tableAddressbook = CType(MyBase.Tables("Addressbook"),AddressbookDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAddressbook) Is Nothing) Then
                Me.tableAddressbook.InitVars
            End If
        End If
        Me.tablestaff = CType(MyBase.Tables("staff"),staffDataTable)
        If (initTable = true) Then
            If (Not (Me.tablestaff) Is Nothing) Then
                Me.tablestaff.InitVars
            End If
        End If
        Me.tablepractice = CType(MyBase.Tables("practice"),practiceDataTable)
        If (initTable = true) Then
            If (Not (Me.tablepractice) Is Nothing) Then
                Me.tablepractice.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSRadiology"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableRD_REQUEST = New RD_REQUESTDataTable()
        MyBase.Tables.Add(Me.tableRD_REQUEST)
        Me.tableRD_REQUEST_ISSUED = New RD_REQUEST_ISSUEDDataTable()
        MyBase.Tables.Add(Me.tableRD_REQUEST_ISSUED)
        Me.tableRD_REQUEST_COPIED = New RD_REQUEST_COPIEDDataTable()
        MyBase.Tables.Add(Me.tableRD_REQUEST_COPIED)
        Me.tablePatient = New PatientDataTable
        MyBase.Tables.Add(Me.tablePatient)
        Me.tableAddressbook = New AddressbookDataTable
        MyBase.Tables.Add(Me.tableAddressbook)
        Me.tablestaff = New staffDataTable
        MyBase.Tables.Add(Me.tablestaff)
        Me.tablepractice = New practiceDataTable
        MyBase.Tables.Add(Me.tablepractice)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRD_REQUEST() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRD_REQUEST_ISSUED() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRD_REQUEST_COPIED() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePatient() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAddressbook() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializestaff() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializepractice() As Boolean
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
        Dim ds As DSRadiology = New DSRadiology()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RD_REQUESTDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnRD_REQUEST_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DATE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_TIME As Global.System.Data.DataColumn
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_TITLE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_LNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_FNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_MNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_MEDICARE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_PATIENT_MEDICARE_EXT As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_NOTES As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_CODE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_TITLE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_LNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_FNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_MNAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_CODE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_NAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_SUBURB As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_STATE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_PCODE As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_COUNTRY As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_RADIOLOGY_PHONE1 As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_IS_URGENT As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_DOCTOR_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_TEXT_REQUEST As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "RD_REQUEST"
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
        Public ReadOnly Property RD_REQUEST_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_TIMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_TIME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_MNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_MNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_MEDICAREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_MEDICARE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_PATIENT_MEDICARE_EXTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_PATIENT_MEDICARE_EXT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_NOTES
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_MNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_MNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_RADIOLOGY_PHONE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_RADIOLOGY_PHONE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_IS_URGENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_IS_URGENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_DOCTOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_DOCTOR_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_TEXT_REQUESTColumn() As Global.System.Data.DataColumn
            Get
                Return columnRD_REQUEST_TEXT_REQUEST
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As RD_REQUESTRow
            Get
                Return CType(Me.Rows(index),RD_REQUESTRow)
            End Get
        End Property
        
        Public Event RD_REQUESTRowChanging As RD_REQUESTRowChangeEventHandler
        
        Public Event RD_REQUESTRowChanged As RD_REQUESTRowChangeEventHandler
        
        Public Event RD_REQUESTRowDeleting As RD_REQUESTRowChangeEventHandler
        
    End Class
    
End Class
