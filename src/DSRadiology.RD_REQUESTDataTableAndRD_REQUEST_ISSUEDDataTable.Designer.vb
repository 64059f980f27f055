Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class RD_REQUESTDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event RD_REQUESTRowDeleted As RD_REQUESTRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddRD_REQUESTRow(ByVal row As RD_REQUESTRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddRD_REQUESTRow(ByVal RD_REQUEST_ID As Integer, ByVal RD_REQUEST_DATE As Date, ByVal RD_REQUEST_TIME As Date, ByVal PATIENT_ID As Integer, ByVal RD_REQUEST_PATIENT_TITLE As String, ByVal RD_REQUEST_PATIENT_LNAME As String, ByVal RD_REQUEST_PATIENT_FNAME As String, ByVal RD_REQUEST_PATIENT_MNAME As String, ByVal RD_REQUEST_PATIENT_MEDICARE As String, ByVal RD_REQUEST_PATIENT_MEDICARE_EXT As String, ByVal RD_REQUEST_NOTES As String, ByVal RD_REQUEST_DOCTOR_CODE As String, ByVal RD_REQUEST_DOCTOR_TITLE As String, ByVal RD_REQUEST_DOCTOR_LNAME As String, ByVal RD_REQUEST_DOCTOR_FNAME As String, ByVal RD_REQUEST_DOCTOR_MNAME As String, ByVal RD_REQUEST_RADIOLOGY_ID As Integer, ByVal RD_REQUEST_RADIOLOGY_CODE As String, ByVal RD_REQUEST_RADIOLOGY_NAME As String, ByVal RD_REQUEST_RADIOLOGY_ADDRESS1 As String, ByVal RD_REQUEST_RADIOLOGY_ADDRESS2 As String, ByVal RD_REQUEST_RADIOLOGY_SUBURB As String, ByVal RD_REQUEST_RADIOLOGY_STATE As String, ByVal RD_REQUEST_RADIOLOGY_PCODE As String, ByVal RD_REQUEST_RADIOLOGY_COUNTRY As String, ByVal RD_REQUEST_RADIOLOGY_PHONE1 As String, ByVal RD_REQUEST_IS_URGENT As String, ByVal RD_REQUEST_DOCTOR_ID As Integer, ByVal RD_REQUEST_TEXT_REQUEST As String) As RD_REQUESTRow
            Dim rowRD_REQUESTRow As RD_REQUESTRow = CType(Me.NewRow,RD_REQUESTRow)
            Dim columnValuesArray() As Object = New Object() {RD_REQUEST_ID, RD_REQUEST_DATE, RD_REQUEST_TIME, PATIENT_ID, RD_REQUEST_PATIENT_TITLE, RD_REQUEST_PATIENT_LNAME, RD_REQUEST_PATIENT_FNAME, RD_REQUEST_PATIENT_MNAME, RD_REQUEST_PATIENT_MEDICARE, RD_REQUEST_PATIENT_MEDICARE_EXT, RD_REQUEST_NOTES, RD_REQUEST_DOCTOR_CODE, RD_REQUEST_DOCTOR_TITLE, RD_REQUEST_DOCTOR_LNAME, RD_REQUEST_DOCTOR_FNAME, RD_REQUEST_DOCTOR_MNAME, RD_REQUEST_RADIOLOGY_ID, RD_REQUEST_RADIOLOGY_CODE, RD_REQUEST_RADIOLOGY_NAME, RD_REQUEST_RADIOLOGY_ADDRESS1, RD_REQUEST_RADIOLOGY_ADDRESS2, RD_REQUEST_RADIOLOGY_SUBURB, RD_REQUEST_RADIOLOGY_STATE, RD_REQUEST_RADIOLOGY_PCODE, RD_REQUEST_RADIOLOGY_COUNTRY, RD_REQUEST_RADIOLOGY_PHONE1, RD_REQUEST_IS_URGENT, RD_REQUEST_DOCTOR_ID, RD_REQUEST_TEXT_REQUEST}
            rowRD_REQUESTRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRD_REQUESTRow)
            Return rowRD_REQUESTRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RD_REQUESTDataTable = CType(MyBase.Clone,RD_REQUESTDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RD_REQUESTDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnRD_REQUEST_ID = MyBase.Columns("RD_REQUEST_ID")
            Me.columnRD_REQUEST_DATE = MyBase.Columns("RD_REQUEST_DATE")
            Me.columnRD_REQUEST_TIME = MyBase.Columns("RD_REQUEST_TIME")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnRD_REQUEST_PATIENT_TITLE = MyBase.Columns("RD_REQUEST_PATIENT_TITLE")
            Me.columnRD_REQUEST_PATIENT_LNAME = MyBase.Columns("RD_REQUEST_PATIENT_LNAME")
            Me.columnRD_REQUEST_PATIENT_FNAME = MyBase.Columns("RD_REQUEST_PATIENT_FNAME")
            Me.columnRD_REQUEST_PATIENT_MNAME = MyBase.Columns("RD_REQUEST_PATIENT_MNAME")
            Me.columnRD_REQUEST_PATIENT_MEDICARE = MyBase.Columns("RD_REQUEST_PATIENT_MEDICARE")
            Me.columnRD_REQUEST_PATIENT_MEDICARE_EXT = MyBase.Columns("RD_REQUEST_PATIENT_MEDICARE_EXT")
            Me.columnRD_REQUEST_NOTES = MyBase.Columns("RD_REQUEST_NOTES")
            Me.columnRD_REQUEST_DOCTOR_CODE = MyBase.Columns("RD_REQUEST_DOCTOR_CODE")
            Me.columnRD_REQUEST_DOCTOR_TITLE = MyBase.Columns("RD_REQUEST_DOCTOR_TITLE")
            Me.columnRD_REQUEST_DOCTOR_LNAME = MyBase.Columns("RD_REQUEST_DOCTOR_LNAME")
            Me.columnRD_REQUEST_DOCTOR_FNAME = MyBase.Columns("RD_REQUEST_DOCTOR_FNAME")
            Me.columnRD_REQUEST_DOCTOR_MNAME = MyBase.Columns("RD_REQUEST_DOCTOR_MNAME")
            Me.columnRD_REQUEST_RADIOLOGY_ID = MyBase.Columns("RD_REQUEST_RADIOLOGY_ID")
            Me.columnRD_REQUEST_RADIOLOGY_CODE = MyBase.Columns("RD_REQUEST_RADIOLOGY_CODE")
            Me.columnRD_REQUEST_RADIOLOGY_NAME = MyBase.Columns("RD_REQUEST_RADIOLOGY_NAME")
            Me.columnRD_REQUEST_RADIOLOGY_ADDRESS1 = MyBase.Columns("RD_REQUEST_RADIOLOGY_ADDRESS1")
            Me.columnRD_REQUEST_RADIOLOGY_ADDRESS2 = MyBase.Columns("RD_REQUEST_RADIOLOGY_ADDRESS2")
            Me.columnRD_REQUEST_RADIOLOGY_SUBURB = MyBase.Columns("RD_REQUEST_RADIOLOGY_SUBURB")
            Me.columnRD_REQUEST_RADIOLOGY_STATE = MyBase.Columns("RD_REQUEST_RADIOLOGY_STATE")
            Me.columnRD_REQUEST_RADIOLOGY_PCODE = MyBase.Columns("RD_REQUEST_RADIOLOGY_PCODE")
            Me.columnRD_REQUEST_RADIOLOGY_COUNTRY = MyBase.Columns("RD_REQUEST_RADIOLOGY_COUNTRY")
            Me.columnRD_REQUEST_RADIOLOGY_PHONE1 = MyBase.Columns("RD_REQUEST_RADIOLOGY_PHONE1")
            Me.columnRD_REQUEST_IS_URGENT = MyBase.Columns("RD_REQUEST_IS_URGENT")
            Me.columnRD_REQUEST_DOCTOR_ID = MyBase.Columns("RD_REQUEST_DOCTOR_ID")
            Me.columnRD_REQUEST_TEXT_REQUEST = MyBase.Columns("RD_REQUEST_TEXT_REQUEST")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnRD_REQUEST_ID = New Global.System.Data.DataColumn("RD_REQUEST_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_ID)
            Me.columnRD_REQUEST_DATE = New Global.System.Data.DataColumn("RD_REQUEST_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DATE)
            Me.columnRD_REQUEST_TIME = New Global.System.Data.DataColumn("RD_REQUEST_TIME", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_TIME)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnRD_REQUEST_PATIENT_TITLE = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_TITLE)
            Me.columnRD_REQUEST_PATIENT_LNAME = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_LNAME)
            Me.columnRD_REQUEST_PATIENT_FNAME = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_FNAME)
            Me.columnRD_REQUEST_PATIENT_MNAME = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_MNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_MNAME)
            Me.columnRD_REQUEST_PATIENT_MEDICARE = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_MEDICARE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_MEDICARE)
            Me.columnRD_REQUEST_PATIENT_MEDICARE_EXT = New Global.System.Data.DataColumn("RD_REQUEST_PATIENT_MEDICARE_EXT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_PATIENT_MEDICARE_EXT)
            Me.columnRD_REQUEST_NOTES = New Global.System.Data.DataColumn("RD_REQUEST_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_NOTES)
            Me.columnRD_REQUEST_DOCTOR_CODE = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_CODE)
            Me.columnRD_REQUEST_DOCTOR_TITLE = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_TITLE)
            Me.columnRD_REQUEST_DOCTOR_LNAME = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_LNAME)
            Me.columnRD_REQUEST_DOCTOR_FNAME = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_FNAME)
            Me.columnRD_REQUEST_DOCTOR_MNAME = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_MNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_MNAME)
            Me.columnRD_REQUEST_RADIOLOGY_ID = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_ID)
            Me.columnRD_REQUEST_RADIOLOGY_CODE = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_CODE)
            Me.columnRD_REQUEST_RADIOLOGY_NAME = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_NAME)
            Me.columnRD_REQUEST_RADIOLOGY_ADDRESS1 = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_ADDRESS1)
            Me.columnRD_REQUEST_RADIOLOGY_ADDRESS2 = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_ADDRESS2)
            Me.columnRD_REQUEST_RADIOLOGY_SUBURB = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_SUBURB)
            Me.columnRD_REQUEST_RADIOLOGY_STATE = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_STATE)
            Me.columnRD_REQUEST_RADIOLOGY_PCODE = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_PCODE)
            Me.columnRD_REQUEST_RADIOLOGY_COUNTRY = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_COUNTRY)
            Me.columnRD_REQUEST_RADIOLOGY_PHONE1 = New Global.System.Data.DataColumn("RD_REQUEST_RADIOLOGY_PHONE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_RADIOLOGY_PHONE1)
            Me.columnRD_REQUEST_IS_URGENT = New Global.System.Data.DataColumn("RD_REQUEST_IS_URGENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_IS_URGENT)
            Me.columnRD_REQUEST_DOCTOR_ID = New Global.System.Data.DataColumn("RD_REQUEST_DOCTOR_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_DOCTOR_ID)
            Me.columnRD_REQUEST_TEXT_REQUEST = New Global.System.Data.DataColumn("RD_REQUEST_TEXT_REQUEST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_TEXT_REQUEST)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewRD_REQUESTRow() As RD_REQUESTRow
            Return CType(Me.NewRow,RD_REQUESTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RD_REQUESTRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RD_REQUESTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RD_REQUESTRowChangedEvent) Is Nothing) Then
                RaiseEvent RD_REQUESTRowChanged(Me, New RD_REQUESTRowChangeEvent(CType(e.Row,RD_REQUESTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RD_REQUESTRowChangingEvent) Is Nothing) Then
                RaiseEvent RD_REQUESTRowChanging(Me, New RD_REQUESTRowChangeEvent(CType(e.Row,RD_REQUESTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RD_REQUESTRowDeletedEvent) Is Nothing) Then
                RaiseEvent RD_REQUESTRowDeleted(Me, New RD_REQUESTRowChangeEvent(CType(e.Row,RD_REQUESTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RD_REQUESTRowDeletingEvent) Is Nothing) Then
                RaiseEvent RD_REQUESTRowDeleting(Me, New RD_REQUESTRowChangeEvent(CType(e.Row,RD_REQUESTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveRD_REQUESTRow(ByVal row As RD_REQUESTRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSRadiology = New DSRadiology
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
            attribute2.FixedValue = "RD_REQUESTDataTable"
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class RD_REQUEST_ISSUEDDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnRD_REQUEST_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_MASTER_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_MASTER_NAME As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_ISSUED_SIDE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New
            Me.TableName = "RD_REQUEST_ISSUED"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property RD_REQUEST_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property RD_REQUEST_MASTER_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_MASTER_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property RD_REQUEST_MASTER_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_MASTER_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property RD_REQUEST_ISSUED_SIDEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_ISSUED_SIDE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As RD_REQUEST_ISSUEDRow
            Get
                Return CType(Me.Rows(index),RD_REQUEST_ISSUEDRow)
            End Get
        End Property
        
        Public Event RD_REQUEST_ISSUEDRowChanging As RD_REQUEST_ISSUEDRowChangeEventHandler
        
        Public Event RD_REQUEST_ISSUEDRowChanged As RD_REQUEST_ISSUEDRowChangeEventHandler
        
        Public Event RD_REQUEST_ISSUEDRowDeleting As RD_REQUEST_ISSUEDRowChangeEventHandler
        
        Public Event RD_REQUEST_ISSUEDRowDeleted As RD_REQUEST_ISSUEDRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddRD_REQUEST_ISSUEDRow(ByVal row As RD_REQUEST_ISSUEDRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddRD_REQUEST_ISSUEDRow(ByVal RD_REQUEST_ID As Integer, ByVal RD_REQUEST_MASTER_ID As Integer, ByVal RD_REQUEST_MASTER_NAME As String, ByVal RD_REQUEST_ISSUED_SIDE As String) As RD_REQUEST_ISSUEDRow
            Dim rowRD_REQUEST_ISSUEDRow As RD_REQUEST_ISSUEDRow = CType(Me.NewRow,RD_REQUEST_ISSUEDRow)
            Dim columnValuesArray() As Object = New Object() {RD_REQUEST_ID, RD_REQUEST_MASTER_ID, RD_REQUEST_MASTER_NAME, RD_REQUEST_ISSUED_SIDE}
            rowRD_REQUEST_ISSUEDRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRD_REQUEST_ISSUEDRow)
            Return rowRD_REQUEST_ISSUEDRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
    End Class
    
End Class
