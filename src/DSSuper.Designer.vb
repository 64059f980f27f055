Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Serializable(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 System.ComponentModel.ToolboxItem(true),  _
 System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 System.Xml.Serialization.XmlRootAttribute("DSSuper"),  _
 System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DSSuper
    Inherits DataSet
    
    Private tableMedicalHistory As MedicalHistoryDataTable
    
    Private tableFamilyHistory As FamilyHistoryDataTable
    
    Private tableAllergy As AllergyDataTable
    
    Private tablePatient As PatientDataTable
    
    Private tableMIMS_CURRENT_MEDICATION As MIMS_CURRENT_MEDICATIONDataTable
    
    Private tablePatient_s_a_habit As Patient_s_a_habitDataTable
    
    Private tableRecalls As RecallsDataTable
    
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not (ds.Tables("MedicalHistory") Is Nothing) Then
                MyBase.Tables.Add(New MedicalHistoryDataTable(ds.Tables("MedicalHistory")))
            End If
            If Not (ds.Tables("FamilyHistory") Is Nothing) Then
                MyBase.Tables.Add(New FamilyHistoryDataTable(ds.Tables("FamilyHistory")))
            End If
            If Not (ds.Tables("Allergy") Is Nothing) Then
                MyBase.Tables.Add(New AllergyDataTable(ds.Tables("Allergy")))
            End If
            If Not (ds.Tables("Patient") Is Nothing) Then
                MyBase.Tables.Add(New PatientDataTable(ds.Tables("Patient")))
            End If
            If Not (ds.Tables("MIMS_CURRENT_MEDICATION") Is Nothing) Then
                MyBase.Tables.Add(New MIMS_CURRENT_MEDICATIONDataTable(ds.Tables("MIMS_CURRENT_MEDICATION")))
            End If
            If Not (ds.Tables("Patient_s_a_habit") Is Nothing) Then
                MyBase.Tables.Add(New Patient_s_a_habitDataTable(ds.Tables("Patient_s_a_habit")))
            End If
            If Not (ds.Tables("Recalls") Is Nothing) Then
                MyBase.Tables.Add(New RecallsDataTable(ds.Tables("Recalls")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MedicalHistory() As MedicalHistoryDataTable
        Get
            Return Me.tableMedicalHistory
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property FamilyHistory() As FamilyHistoryDataTable
        Get
            Return Me.tableFamilyHistory
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Allergy() As AllergyDataTable
        Get
            Return Me.tableAllergy
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Patient() As PatientDataTable
        Get
            Return Me.tablePatient
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MIMS_CURRENT_MEDICATION() As MIMS_CURRENT_MEDICATIONDataTable
        Get
            Return Me.tableMIMS_CURRENT_MEDICATION
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Patient_s_a_habit() As Patient_s_a_habitDataTable
        Get
            Return Me.tablePatient_s_a_habit
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Recalls() As RecallsDataTable
        Get
            Return Me.tableRecalls
        End Get
    End Property
    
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
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As DataSet
        Dim cln As DSSuper = CType(MyBase.Clone,DSSuper)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("MedicalHistory") Is Nothing) Then
                MyBase.Tables.Add(New MedicalHistoryDataTable(ds.Tables("MedicalHistory")))
            End If
            If Not (ds.Tables("FamilyHistory") Is Nothing) Then
                MyBase.Tables.Add(New FamilyHistoryDataTable(ds.Tables("FamilyHistory")))
            End If
            If Not (ds.Tables("Allergy") Is Nothing) Then
                MyBase.Tables.Add(New AllergyDataTable(ds.Tables("Allergy")))
            End If
            If Not (ds.Tables("Patient") Is Nothing) Then
                MyBase.Tables.Add(New PatientDataTable(ds.Tables("Patient")))
            End If
            If Not (ds.Tables("MIMS_CURRENT_MEDICATION") Is Nothing) Then
                MyBase.Tables.Add(New MIMS_CURRENT_MEDICATIONDataTable(ds.Tables("MIMS_CURRENT_MEDICATION")))
            End If
            If Not (ds.Tables("Patient_s_a_habit") Is Nothing) Then
                MyBase.Tables.Add(New Patient_s_a_habitDataTable(ds.Tables("Patient_s_a_habit")))
            End If
            If Not (ds.Tables("Recalls") Is Nothing) Then
                MyBase.Tables.Add(New RecallsDataTable(ds.Tables("Recalls")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableMedicalHistory = CType(MyBase.Tables("MedicalHistory"),MedicalHistoryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMedicalHistory) Is Nothing) Then
                Me.tableMedicalHistory.InitVars
            End If
        End If
        Me.tableFamilyHistory = CType(MyBase.Tables("FamilyHistory"),FamilyHistoryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFamilyHistory) Is Nothing) Then
                Me.tableFamilyHistory.InitVars
            End If
        End If
        Me.tableAllergy = CType(MyBase.Tables("Allergy"),AllergyDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAllergy) Is Nothing) Then
                Me.tableAllergy.InitVars
            End If
        End If
        Me.tablePatient = CType(MyBase.Tables("Patient"),PatientDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePatient) Is Nothing) Then
                Me.tablePatient.InitVars
            End If
        End If
        Me.tableMIMS_CURRENT_MEDICATION = CType(MyBase.Tables("MIMS_CURRENT_MEDICATION"),MIMS_CURRENT_MEDICATIONDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMIMS_CURRENT_MEDICATION) Is Nothing) Then
                Me.tableMIMS_CURRENT_MEDICATION.InitVars
            End If
        End If
        Me.tablePatient_s_a_habit = CType(MyBase.Tables("Patient_s_a_habit"),Patient_s_a_habitDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePatient_s_a_habit) Is Nothing) Then
                Me.tablePatient_s_a_habit.InitVars
            End If
        End If
        Me.tableRecalls = CType(MyBase.Tables("Recalls"),RecallsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRecalls) Is Nothing) Then
                Me.tableRecalls.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSSuper"
        Me.Prefix = ""
        Me.Locale = New System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableMedicalHistory = New MedicalHistoryDataTable()
        MyBase.Tables.Add(Me.tableMedicalHistory)
        Me.tableFamilyHistory = New FamilyHistoryDataTable()
        MyBase.Tables.Add(Me.tableFamilyHistory)
        Me.tableAllergy = New AllergyDataTable()
        MyBase.Tables.Add(Me.tableAllergy)
        Me.tablePatient = New PatientDataTable()
        MyBase.Tables.Add(Me.tablePatient)
        Me.tableMIMS_CURRENT_MEDICATION = New MIMS_CURRENT_MEDICATIONDataTable()
        MyBase.Tables.Add(Me.tableMIMS_CURRENT_MEDICATION)
        Me.tablePatient_s_a_habit = New Patient_s_a_habitDataTable()
        MyBase.Tables.Add(Me.tablePatient_s_a_habit)
        Me.tableRecalls = New RecallsDataTable()
        MyBase.Tables.Add(Me.tableRecalls)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMedicalHistory() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFamilyHistory() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAllergy() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePatient() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMIMS_CURRENT_MEDICATION() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePatient_s_a_habit() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeRecalls() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DSSuper = New DSSuper()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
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
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class MedicalHistoryDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable
        
        Private columnMEDICAL_HISTORY_ID As DataColumn
        
        Private columnPATIENT_ID As DataColumn
        
        Private columnMEDICAL_HISTORY_YEAR As DataColumn
        
        Private columnMEDICAL_HISTORY_DATE_RECORDED As DataColumn
        
        Private columnMEDICAL_HISTORY_DATE_OF_PROBLEM As DataColumn
        
        Private columnMEDICAL_HISTORY_PERIOD As DataColumn
        
        Private columnMEDICAL_HISTORY_AGE As DataColumn
        
        Private columnMEDICAL_HISTORY_SIDE As DataColumn
        
        Private columnMEDICAL_HISTORY_PROBLEMS As DataColumn
        
        Private columnMEDICAL_HISTORY_HEREDITARY As DataColumn
        
        Private columnMEDICAL_HISTORY_CONFIDENTIAL As DataColumn
        
        Private columnMEDICAL_HISTORY_IS_SURGICAL As DataColumn
        
        Private columnMEDICAL_HISTORY_IS_FAMILY As DataColumn
        
        Private columnMEDICAL_HISTORY_IS_ACTIVE As DataColumn
        
        Private columnMEDICAL_HISTORY_NOTES As DataColumn
        
        Private columnMEDICAL_HISTORY_FAMILY_DETAILS As DataColumn
        
        Private columnMEDICAL_HISTORY_MEDICAL As DataColumn
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "MedicalHistory"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As DataTable)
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
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_IDColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_ID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IDColumn() As DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_YEARColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_YEAR
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_DATE_RECORDEDColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_DATE_RECORDED
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_DATE_OF_PROBLEMColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_DATE_OF_PROBLEM
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_PERIODColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_PERIOD
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_AGEColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_AGE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_SIDEColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_SIDE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_PROBLEMSColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_PROBLEMS
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_HEREDITARYColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_HEREDITARY
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_CONFIDENTIALColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_CONFIDENTIAL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_IS_SURGICALColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_IS_SURGICAL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_IS_FAMILYColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_IS_FAMILY
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_IS_ACTIVEColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_IS_ACTIVE
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_NOTESColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_NOTES
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_FAMILY_DETAILSColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_FAMILY_DETAILS
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MEDICAL_HISTORY_MEDICALColumn() As DataColumn
            Get
                Return Me.columnMEDICAL_HISTORY_MEDICAL
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As MedicalHistoryRow
            Get
                Return CType(Me.Rows(index),MedicalHistoryRow)
            End Get
        End Property
        
        Public Event MedicalHistoryRowChanging As MedicalHistoryRowChangeEventHandler
        
        Public Event MedicalHistoryRowChanged As MedicalHistoryRowChangeEventHandler
        
        Public Event MedicalHistoryRowDeleting As MedicalHistoryRowChangeEventHandler
        
        Public Event MedicalHistoryRowDeleted As MedicalHistoryRowChangeEventHandler
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddMedicalHistoryRow(ByVal row As MedicalHistoryRow)
            Me.Rows.Add(row)
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddMedicalHistoryRow( _
                    ByVal MEDICAL_HISTORY_ID As Integer,  _
                    ByVal PATIENT_ID As Integer,  _
                    ByVal MEDICAL_HISTORY_YEAR As String,  _
                    ByVal MEDICAL_HISTORY_DATE_RECORDED As System.DateTime,  _
                    ByVal MEDICAL_HISTORY_DATE_OF_PROBLEM As System.DateTime,  _
                    ByVal MEDICAL_HISTORY_PERIOD As String,  _
                    ByVal MEDICAL_HISTORY_AGE As Short,  _
                    ByVal MEDICAL_HISTORY_SIDE As Integer,  _
                    ByVal MEDICAL_HISTORY_PROBLEMS As String,  _
                    ByVal MEDICAL_HISTORY_HEREDITARY As String,  _
                    ByVal MEDICAL_HISTORY_CONFIDENTIAL As String,  _
                    ByVal MEDICAL_HISTORY_IS_SURGICAL As String,  _
                    ByVal MEDICAL_HISTORY_IS_FAMILY As String,  _
                    ByVal MEDICAL_HISTORY_IS_ACTIVE As String,  _
                    ByVal MEDICAL_HISTORY_NOTES As String,  _
                    ByVal MEDICAL_HISTORY_FAMILY_DETAILS As String,  _
                    ByVal MEDICAL_HISTORY_MEDICAL As String) As MedicalHistoryRow
            Dim rowMedicalHistoryRow As MedicalHistoryRow = CType(Me.NewRow,MedicalHistoryRow)
            Dim columnValuesArray() As Object = New Object() {MEDICAL_HISTORY_ID, PATIENT_ID, MEDICAL_HISTORY_YEAR, MEDICAL_HISTORY_DATE_RECORDED, MEDICAL_HISTORY_DATE_OF_PROBLEM, MEDICAL_HISTORY_PERIOD, MEDICAL_HISTORY_AGE, MEDICAL_HISTORY_SIDE, MEDICAL_HISTORY_PROBLEMS, MEDICAL_HISTORY_HEREDITARY, MEDICAL_HISTORY_CONFIDENTIAL, MEDICAL_HISTORY_IS_SURGICAL, MEDICAL_HISTORY_IS_FAMILY, MEDICAL_HISTORY_IS_ACTIVE, MEDICAL_HISTORY_NOTES, MEDICAL_HISTORY_FAMILY_DETAILS, MEDICAL_HISTORY_MEDICAL}
            rowMedicalHistoryRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMedicalHistoryRow)
            Return rowMedicalHistoryRow
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As DataTable
            Dim cln As MedicalHistoryDataTable = CType(MyBase.Clone,MedicalHistoryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As DataTable
            Return New MedicalHistoryDataTable()
        End Function
        
    End Class
    
End Class
