Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class MedicalHistoryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnMEDICAL_HISTORY_ID = MyBase.Columns("MEDICAL_HISTORY_ID")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnMEDICAL_HISTORY_YEAR = MyBase.Columns("MEDICAL_HISTORY_YEAR")
            Me.columnMEDICAL_HISTORY_DATE_RECORDED = MyBase.Columns("MEDICAL_HISTORY_DATE_RECORDED")
            Me.columnMEDICAL_HISTORY_DATE_OF_PROBLEM = MyBase.Columns("MEDICAL_HISTORY_DATE_OF_PROBLEM")
            Me.columnMEDICAL_HISTORY_PERIOD = MyBase.Columns("MEDICAL_HISTORY_PERIOD")
            Me.columnMEDICAL_HISTORY_AGE = MyBase.Columns("MEDICAL_HISTORY_AGE")
            Me.columnMEDICAL_HISTORY_SIDE = MyBase.Columns("MEDICAL_HISTORY_SIDE")
            Me.columnMEDICAL_HISTORY_PROBLEMS = MyBase.Columns("MEDICAL_HISTORY_PROBLEMS")
            Me.columnMEDICAL_HISTORY_HEREDITARY = MyBase.Columns("MEDICAL_HISTORY_HEREDITARY")
            Me.columnMEDICAL_HISTORY_CONFIDENTIAL = MyBase.Columns("MEDICAL_HISTORY_CONFIDENTIAL")
            Me.columnMEDICAL_HISTORY_IS_SURGICAL = MyBase.Columns("MEDICAL_HISTORY_IS_SURGICAL")
            Me.columnMEDICAL_HISTORY_IS_FAMILY = MyBase.Columns("MEDICAL_HISTORY_IS_FAMILY")
            Me.columnMEDICAL_HISTORY_IS_ACTIVE = MyBase.Columns("MEDICAL_HISTORY_IS_ACTIVE")
            Me.columnMEDICAL_HISTORY_NOTES = MyBase.Columns("MEDICAL_HISTORY_NOTES")
            Me.columnMEDICAL_HISTORY_FAMILY_DETAILS = MyBase.Columns("MEDICAL_HISTORY_FAMILY_DETAILS")
            Me.columnMEDICAL_HISTORY_MEDICAL = MyBase.Columns("MEDICAL_HISTORY_MEDICAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnMEDICAL_HISTORY_ID = New Global.System.Data.DataColumn("MEDICAL_HISTORY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_ID)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnMEDICAL_HISTORY_YEAR = New Global.System.Data.DataColumn("MEDICAL_HISTORY_YEAR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_YEAR)
            Me.columnMEDICAL_HISTORY_DATE_RECORDED = New Global.System.Data.DataColumn("MEDICAL_HISTORY_DATE_RECORDED", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_DATE_RECORDED)
            Me.columnMEDICAL_HISTORY_DATE_OF_PROBLEM = New Global.System.Data.DataColumn("MEDICAL_HISTORY_DATE_OF_PROBLEM", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_DATE_OF_PROBLEM)
            Me.columnMEDICAL_HISTORY_PERIOD = New Global.System.Data.DataColumn("MEDICAL_HISTORY_PERIOD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_PERIOD)
            Me.columnMEDICAL_HISTORY_AGE = New Global.System.Data.DataColumn("MEDICAL_HISTORY_AGE", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_AGE)
            Me.columnMEDICAL_HISTORY_SIDE = New Global.System.Data.DataColumn("MEDICAL_HISTORY_SIDE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_SIDE)
            Me.columnMEDICAL_HISTORY_PROBLEMS = New Global.System.Data.DataColumn("MEDICAL_HISTORY_PROBLEMS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_PROBLEMS)
            Me.columnMEDICAL_HISTORY_HEREDITARY = New Global.System.Data.DataColumn("MEDICAL_HISTORY_HEREDITARY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_HEREDITARY)
            Me.columnMEDICAL_HISTORY_CONFIDENTIAL = New Global.System.Data.DataColumn("MEDICAL_HISTORY_CONFIDENTIAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_CONFIDENTIAL)
            Me.columnMEDICAL_HISTORY_IS_SURGICAL = New Global.System.Data.DataColumn("MEDICAL_HISTORY_IS_SURGICAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_IS_SURGICAL)
            Me.columnMEDICAL_HISTORY_IS_FAMILY = New Global.System.Data.DataColumn("MEDICAL_HISTORY_IS_FAMILY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_IS_FAMILY)
            Me.columnMEDICAL_HISTORY_IS_ACTIVE = New Global.System.Data.DataColumn("MEDICAL_HISTORY_IS_ACTIVE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_IS_ACTIVE)
            Me.columnMEDICAL_HISTORY_NOTES = New Global.System.Data.DataColumn("MEDICAL_HISTORY_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_NOTES)
            Me.columnMEDICAL_HISTORY_FAMILY_DETAILS = New Global.System.Data.DataColumn("MEDICAL_HISTORY_FAMILY_DETAILS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_FAMILY_DETAILS)
            Me.columnMEDICAL_HISTORY_MEDICAL = New Global.System.Data.DataColumn("MEDICAL_HISTORY_MEDICAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMEDICAL_HISTORY_MEDICAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewMedicalHistoryRow() As MedicalHistoryRow
            Return CType(Me.NewRow,MedicalHistoryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MedicalHistoryRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MedicalHistoryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent MedicalHistoryRowChanged(Me, New MedicalHistoryRowChangeEvent(CType(e.Row,MedicalHistoryRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent MedicalHistoryRowChanging(Me, New MedicalHistoryRowChangeEvent(CType(e.Row,MedicalHistoryRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent MedicalHistoryRowDeleted(Me, New MedicalHistoryRowChangeEvent(CType(e.Row,MedicalHistoryRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent MedicalHistoryRowDeleting(Me, New MedicalHistoryRowChangeEvent(CType(e.Row,MedicalHistoryRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveMedicalHistoryRow(ByVal row As MedicalHistoryRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSuper = New DSSuper()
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
            attribute2.FixedValue = "MedicalHistoryDataTable"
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
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class FamilyHistoryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnFAMILY_HISTORY_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_YEAR As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_DATE_RECORDED As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_DATE_OF_PROBLEM As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_PERIOD As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_AGE As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_SIDE As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_PROBLEMS As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_HEREDITARY As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_CONFIDENTIAL As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_IS_SURGICAL As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_IS_ACTIVE As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_NOTES As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_FAMILY_DETAILS As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_MEDICAL As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_PATERNAL As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_MATERNAL As Global.System.Data.DataColumn
        
        Private columnFAMILY_HISTORY_SIBLING As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "FamilyHistory"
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
        Public ReadOnly Property FAMILY_HISTORY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_YEARColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_YEAR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_DATE_RECORDEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_DATE_RECORDED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_DATE_OF_PROBLEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_DATE_OF_PROBLEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_PERIODColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_PERIOD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_AGEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_AGE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_SIDEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_SIDE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_PROBLEMSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_PROBLEMS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_HEREDITARYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_HEREDITARY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_CONFIDENTIALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_CONFIDENTIAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_IS_SURGICALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_IS_SURGICAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_IS_ACTIVEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_IS_ACTIVE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_NOTES
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_FAMILY_DETAILSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_FAMILY_DETAILS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_MEDICALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_MEDICAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_PATERNALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_PATERNAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_MATERNALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_MATERNAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_HISTORY_SIBLINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_HISTORY_SIBLING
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As FamilyHistoryRow
            Get
                Return CType(Me.Rows(index),FamilyHistoryRow)
            End Get
        End Property
        
        Public Event FamilyHistoryRowChanging As FamilyHistoryRowChangeEventHandler
        
        Public Event FamilyHistoryRowChanged As FamilyHistoryRowChangeEventHandler
        
        Public Event FamilyHistoryRowDeleting As FamilyHistoryRowChangeEventHandler
        
        Public Event FamilyHistoryRowDeleted As FamilyHistoryRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddFamilyHistoryRow(ByVal row As FamilyHistoryRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddFamilyHistoryRow( _
                    ByVal FAMILY_HISTORY_ID As Integer,  _
                    ByVal PATIENT_ID As Integer,  _
                    ByVal FAMILY_HISTORY_YEAR As String,  _
                    ByVal FAMILY_HISTORY_DATE_RECORDED As Date,  _
                    ByVal FAMILY_HISTORY_DATE_OF_PROBLEM As Date,  _
                    ByVal FAMILY_HISTORY_PERIOD As String,  _
                    ByVal FAMILY_HISTORY_AGE As Short,  _
                    ByVal FAMILY_HISTORY_SIDE As Integer,  _
                    ByVal FAMILY_HISTORY_PROBLEMS As String,  _
                    ByVal FAMILY_HISTORY_HEREDITARY As String,  _
                    ByVal FAMILY_HISTORY_CONFIDENTIAL As String,  _
                    ByVal FAMILY_HISTORY_IS_SURGICAL As String,  _
                    ByVal FAMILY_HISTORY_IS_ACTIVE As String,  _
                    ByVal FAMILY_HISTORY_NOTES As String,  _
                    ByVal FAMILY_HISTORY_FAMILY_DETAILS As String,  _
                    ByVal FAMILY_HISTORY_MEDICAL As String,  _
                    ByVal FAMILY_HISTORY_PATERNAL As String,  _
                    ByVal FAMILY_HISTORY_MATERNAL As String,  _
                    ByVal FAMILY_HISTORY_SIBLING As String) As FamilyHistoryRow
            Dim rowFamilyHistoryRow As FamilyHistoryRow = CType(Me.NewRow,FamilyHistoryRow)
            Dim columnValuesArray() As Object = New Object() {FAMILY_HISTORY_ID, PATIENT_ID, FAMILY_HISTORY_YEAR, FAMILY_HISTORY_DATE_RECORDED, FAMILY_HISTORY_DATE_OF_PROBLEM, FAMILY_HISTORY_PERIOD, FAMILY_HISTORY_AGE, FAMILY_HISTORY_SIDE, FAMILY_HISTORY_PROBLEMS, FAMILY_HISTORY_HEREDITARY, FAMILY_HISTORY_CONFIDENTIAL, FAMILY_HISTORY_IS_SURGICAL, FAMILY_HISTORY_IS_ACTIVE, FAMILY_HISTORY_NOTES, FAMILY_HISTORY_FAMILY_DETAILS, FAMILY_HISTORY_MEDICAL, FAMILY_HISTORY_PATERNAL, FAMILY_HISTORY_MATERNAL, FAMILY_HISTORY_SIBLING}
            rowFamilyHistoryRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowFamilyHistoryRow)
            Return rowFamilyHistoryRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As FamilyHistoryDataTable = CType(MyBase.Clone,FamilyHistoryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New FamilyHistoryDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnFAMILY_HISTORY_ID = MyBase.Columns("FAMILY_HISTORY_ID")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnFAMILY_HISTORY_YEAR = MyBase.Columns("FAMILY_HISTORY_YEAR")
            Me.columnFAMILY_HISTORY_DATE_RECORDED = MyBase.Columns("FAMILY_HISTORY_DATE_RECORDED")
            Me.columnFAMILY_HISTORY_DATE_OF_PROBLEM = MyBase.Columns("FAMILY_HISTORY_DATE_OF_PROBLEM")
            Me.columnFAMILY_HISTORY_PERIOD = MyBase.Columns("FAMILY_HISTORY_PERIOD")
            Me.columnFAMILY_HISTORY_AGE = MyBase.Columns("FAMILY_HISTORY_AGE")
            Me.columnFAMILY_HISTORY_SIDE = MyBase.Columns("FAMILY_HISTORY_SIDE")
            Me.columnFAMILY_HISTORY_PROBLEMS = MyBase.Columns("FAMILY_HISTORY_PROBLEMS")
            Me.columnFAMILY_HISTORY_HEREDITARY = MyBase.Columns("FAMILY_HISTORY_HEREDITARY")
            Me.columnFAMILY_HISTORY_CONFIDENTIAL = MyBase.Columns("FAMILY_HISTORY_CONFIDENTIAL")
            Me.columnFAMILY_HISTORY_IS_SURGICAL = MyBase.Columns("FAMILY_HISTORY_IS_SURGICAL")
            Me.columnFAMILY_HISTORY_IS_ACTIVE = MyBase.Columns("FAMILY_HISTORY_IS_ACTIVE")
            Me.columnFAMILY_HISTORY_NOTES = MyBase.Columns("FAMILY_HISTORY_NOTES")
            Me.columnFAMILY_HISTORY_FAMILY_DETAILS = MyBase.Columns("FAMILY_HISTORY_FAMILY_DETAILS")
            Me.columnFAMILY_HISTORY_MEDICAL = MyBase.Columns("FAMILY_HISTORY_MEDICAL")
            Me.columnFAMILY_HISTORY_PATERNAL = MyBase.Columns("FAMILY_HISTORY_PATERNAL")
            Me.columnFAMILY_HISTORY_MATERNAL = MyBase.Columns("FAMILY_HISTORY_MATERNAL")
            Me.columnFAMILY_HISTORY_SIBLING = MyBase.Columns("FAMILY_HISTORY_SIBLING")
        End Sub
        
    End Class
    
End Class
