Option Strict Off
Option Explicit On

Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PracticeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Practice"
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
        Public ReadOnly Property PRACTICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ABNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ABN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_MANAGERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_MANAGER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PHONE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PHONE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_PHONE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_PHONE2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_FAXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_FAX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_WEBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_WEB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_DEFAULTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_DEFAULT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_IS_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_IS_DELETED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_CREATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_CREATE_DATE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As PracticeRow
            Get
                Return CType(Me.Rows(index),PracticeRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPracticeRow(ByVal row As PracticeRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPracticeRow( _
                    ByVal PRACTICE_ID As Integer,  _
                    ByVal PRACTICE_ABN As String,  _
                    ByVal PRACTICE_NAME As String,  _
                    ByVal PRACTICE_MANAGER As String,  _
                    ByVal PRACTICE_ADDRESS1 As String,  _
                    ByVal PRACTICE_ADDRESS2 As String,  _
                    ByVal PRACTICE_SUBURB As String,  _
                    ByVal PRACTICE_STATE As String,  _
                    ByVal PRACTICE_PCODE As String,  _
                    ByVal PRACTICE_COUNTRY As String,  _
                    ByVal PRACTICE_PHONE1 As String,  _
                    ByVal PRACTICE_PHONE2 As String,  _
                    ByVal PRACTICE_FAX As String,  _
                    ByVal PRACTICE_EMAIL As String,  _
                    ByVal PRACTICE_WEB As String,  _
                    ByVal PRACTICE_DEFAULT As String,  _
                    ByVal PRACTICE_IS_DELETED As String,  _
                    ByVal PRACTICE_CREATE_DATE As Date) As PracticeRow
            Dim rowPracticeRow As PracticeRow = CType(Me.NewRow,PracticeRow)
            Dim columnValuesArray() As Object = New Object() {PRACTICE_ID, PRACTICE_ABN, PRACTICE_NAME, PRACTICE_MANAGER, PRACTICE_ADDRESS1, PRACTICE_ADDRESS2, PRACTICE_SUBURB, PRACTICE_STATE, PRACTICE_PCODE, PRACTICE_COUNTRY, PRACTICE_PHONE1, PRACTICE_PHONE2, PRACTICE_FAX, PRACTICE_EMAIL, PRACTICE_WEB, PRACTICE_DEFAULT, PRACTICE_IS_DELETED, PRACTICE_CREATE_DATE}
            rowPracticeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPracticeRow)
            Return rowPracticeRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PracticeDataTable = CType(MyBase.Clone,PracticeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PracticeDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnPRACTICE_ID = MyBase.Columns("PRACTICE_ID")
            Me.columnPRACTICE_ABN = MyBase.Columns("PRACTICE_ABN")
            Me.columnPRACTICE_NAME = MyBase.Columns("PRACTICE_NAME")
            Me.columnPRACTICE_MANAGER = MyBase.Columns("PRACTICE_MANAGER")
            Me.columnPRACTICE_ADDRESS1 = MyBase.Columns("PRACTICE_ADDRESS1")
            Me.columnPRACTICE_ADDRESS2 = MyBase.Columns("PRACTICE_ADDRESS2")
            Me.columnPRACTICE_SUBURB = MyBase.Columns("PRACTICE_SUBURB")
            Me.columnPRACTICE_STATE = MyBase.Columns("PRACTICE_STATE")
            Me.columnPRACTICE_PCODE = MyBase.Columns("PRACTICE_PCODE")
            Me.columnPRACTICE_COUNTRY = MyBase.Columns("PRACTICE_COUNTRY")
            Me.columnPRACTICE_PHONE1 = MyBase.Columns("PRACTICE_PHONE1")
            Me.columnPRACTICE_PHONE2 = MyBase.Columns("PRACTICE_PHONE2")
            Me.columnPRACTICE_FAX = MyBase.Columns("PRACTICE_FAX")
            Me.columnPRACTICE_EMAIL = MyBase.Columns("PRACTICE_EMAIL")
            Me.columnPRACTICE_WEB = MyBase.Columns("PRACTICE_WEB")
            Me.columnPRACTICE_DEFAULT = MyBase.Columns("PRACTICE_DEFAULT")
            Me.columnPRACTICE_IS_DELETED = MyBase.Columns("PRACTICE_IS_DELETED")
            Me.columnPRACTICE_CREATE_DATE = MyBase.Columns("PRACTICE_CREATE_DATE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnPRACTICE_ID = New Global.System.Data.DataColumn("PRACTICE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ID)
            Me.columnPRACTICE_ABN = New Global.System.Data.DataColumn("PRACTICE_ABN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ABN)
            Me.columnPRACTICE_NAME = New Global.System.Data.DataColumn("PRACTICE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_NAME)
            Me.columnPRACTICE_MANAGER = New Global.System.Data.DataColumn("PRACTICE_MANAGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_MANAGER)
            Me.columnPRACTICE_ADDRESS1 = New Global.System.Data.DataColumn("PRACTICE_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ADDRESS1)
            Me.columnPRACTICE_ADDRESS2 = New Global.System.Data.DataColumn("PRACTICE_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ADDRESS2)
            Me.columnPRACTICE_SUBURB = New Global.System.Data.DataColumn("PRACTICE_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_SUBURB)
            Me.columnPRACTICE_STATE = New Global.System.Data.DataColumn("PRACTICE_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_STATE)
            Me.columnPRACTICE_PCODE = New Global.System.Data.DataColumn("PRACTICE_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PCODE)
            Me.columnPRACTICE_COUNTRY = New Global.System.Data.DataColumn("PRACTICE_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_COUNTRY)
            Me.columnPRACTICE_PHONE1 = New Global.System.Data.DataColumn("PRACTICE_PHONE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PHONE1)
            Me.columnPRACTICE_PHONE2 = New Global.System.Data.DataColumn("PRACTICE_PHONE2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PHONE2)
            Me.columnPRACTICE_FAX = New Global.System.Data.DataColumn("PRACTICE_FAX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_FAX)
            Me.columnPRACTICE_EMAIL = New Global.System.Data.DataColumn("PRACTICE_EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_EMAIL)
            Me.columnPRACTICE_WEB = New Global.System.Data.DataColumn("PRACTICE_WEB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_WEB)
            Me.columnPRACTICE_DEFAULT = New Global.System.Data.DataColumn("PRACTICE_DEFAULT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_DEFAULT)
            Me.columnPRACTICE_IS_DELETED = New Global.System.Data.DataColumn("PRACTICE_IS_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_IS_DELETED)
            Me.columnPRACTICE_CREATE_DATE = New Global.System.Data.DataColumn("PRACTICE_CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_CREATE_DATE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPracticeRow() As PracticeRow
            Return CType(Me.NewRow,PracticeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PracticeRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PracticeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PracticeRowChanged(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PracticeRowChanging(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent PracticeRowDeleted(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent PracticeRowDeleting(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePracticeRow(ByVal row As PracticeRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSSummary = New DSSummary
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
            attribute2.FixedValue = "PracticeDataTable"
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
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BillDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Bill"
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
        Public ReadOnly Property V_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_AMOUNT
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
        
        <Global.System.ComponentModel.Browsable(false),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As BillRow
            Get
                Return CType(Me.Rows(index),BillRow)
            End Get
        End Property
        
        Public Event BillRowChanging As BillRowChangeEventHandler
        
        Public Event BillRowChanged As BillRowChangeEventHandler
        
        Public Event BillRowDeleting As BillRowChangeEventHandler
        
        Public Event BillRowDeleted As BillRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBillRow(ByVal row As BillRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBillRow(ByVal V_BILLED_FROM As String, ByVal V_AMOUNT As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As BillRow
            Dim rowBillRow As BillRow = CType(Me.NewRow,BillRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_AMOUNT, V_GST, V_TOTAL}
            rowBillRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBillRow)
            Return rowBillRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BillDataTable = CType(MyBase.Clone,BillDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BillDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_AMOUNT = MyBase.Columns("V_AMOUNT")
            Me.columnV_GST = MyBase.Columns("V_GST")
            Me.columnV_TOTAL = MyBase.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_AMOUNT = New Global.System.Data.DataColumn("V_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_AMOUNT)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBillRow() As BillRow
            Return CType(Me.NewRow,BillRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BillRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BillRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent BillRowChanged(Me, New BillRowChangeEvent(CType(e.Row,BillRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent BillRowChanging(Me, New BillRowChangeEvent(CType(e.Row,BillRow), e.Action))
        End Sub
        
    End Class
    
End Class
