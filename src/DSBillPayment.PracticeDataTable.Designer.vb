Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PR_PATFAM_OUTSTANDINGDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Column order here fixes each value's position in ItemArray. BILLID is last, at index
            ' 12. Each name must match the column name in the data that fills this table.
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_BILL_DATE = New Global.System.Data.DataColumn("V_BILL_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_DATE)
            ' The amount, paid and due columns are Decimal, so money values are not rounded the
            ' way binary floating point would round them.
            Me.columnV_AMOUNT = New Global.System.Data.DataColumn("V_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_AMOUNT)
            Me.columnV_PAID_AMOUNT = New Global.System.Data.DataColumn("V_PAID_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_PAID_AMOUNT)
            Me.columnV_DUE_AMOUNT = New Global.System.Data.DataColumn("V_DUE_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_DUE_AMOUNT)
            Me.columnV_BILL_FOR_LNAME = New Global.System.Data.DataColumn("V_BILL_FOR_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_FOR_LNAME)
            Me.columnV_BILL_FOR_FNAME = New Global.System.Data.DataColumn("V_BILL_FOR_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_FOR_FNAME)
            Me.columnV_BILL_FOR_MI = New Global.System.Data.DataColumn("V_BILL_FOR_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_FOR_MI)
            Me.columnV_BILL_TO_LNAME = New Global.System.Data.DataColumn("V_BILL_TO_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_TO_LNAME)
            Me.columnV_BILL_TO_FNAME = New Global.System.Data.DataColumn("V_BILL_TO_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_TO_FNAME)
            Me.columnV_BILL_TO_MI = New Global.System.Data.DataColumn("V_BILL_TO_MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_TO_MI)
            Me.columnV_INVOICE = New Global.System.Data.DataColumn("V_INVOICE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_INVOICE)
            Me.columnBILLID = New Global.System.Data.DataColumn("BILLID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLID)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPR_PATFAM_OUTSTANDINGRow() As PR_PATFAM_OUTSTANDINGRow
            ' NewRow builds rows through NewRowFromBuilder, which is why this cast succeeds.
            Return CType(Me.NewRow,PR_PATFAM_OUTSTANDINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PR_PATFAM_OUTSTANDINGRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' The base table uses this type when it creates arrays of rows.
            Return GetType(PR_PATFAM_OUTSTANDINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The event's backing field is Nothing until a handler is attached. The typed
            ' arguments are built only when someone listens. The base handler runs first, so plain
            ' DataTable subscribers are told before typed ones.
            If (Not (Me.PR_PATFAM_OUTSTANDINGRowChangedEvent) Is Nothing) Then
                ' e.Row is cast to the typed row. This holds because NewRowFromBuilder only
                ' creates that row type.
                RaiseEvent PR_PATFAM_OUTSTANDINGRowChanged(Me, New PR_PATFAM_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_PATFAM_OUTSTANDINGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PR_PATFAM_OUTSTANDINGRowChangingEvent) Is Nothing) Then
                RaiseEvent PR_PATFAM_OUTSTANDINGRowChanging(Me, New PR_PATFAM_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_PATFAM_OUTSTANDINGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PR_PATFAM_OUTSTANDINGRowDeletedEvent) Is Nothing) Then
                RaiseEvent PR_PATFAM_OUTSTANDINGRowDeleted(Me, New PR_PATFAM_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_PATFAM_OUTSTANDINGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PR_PATFAM_OUTSTANDINGRowDeletingEvent) Is Nothing) Then
                RaiseEvent PR_PATFAM_OUTSTANDINGRowDeleting(Me, New PR_PATFAM_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_PATFAM_OUTSTANDINGRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePR_PATFAM_OUTSTANDINGRow(ByVal row As PR_PATFAM_OUTSTANDINGRow)
            ' Rows.Remove takes the row out of the table at once instead of marking it Deleted. No
            ' delete is left for a later update to find.
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' This instance only supplies the DataSet namespace and its schema. It holds no data.
            Dim ds As DSBillPayment = New DSBillPayment()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' This matches what a DataTable writes when serialized: an optional inline XML Schema,
            ' any number of times, then one diffgram. Lax processing validates these elements only
            ' when a schema for them is known.
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 makes the diffgram part required. The inline schema part above may be
            ' absent.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' A fixed value pins the namespace attribute to the DataSet's own namespace.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            ' This text must match the class name of the table.
            attribute2.FixedValue = "PR_PATFAM_OUTSTANDINGDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' A DataSet schema for this namespace is already in the set, so each schema stored
            ' under it is compared byte for byte with this one. The set then does not get a second
            ' copy of a schema it already holds.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' s2 is reused for every candidate schema. Truncating it stops bytes left
                        ' from the previous candidate from changing its length or its contents.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Streams of different lengths cannot hold the same schema text, so the
                        ' byte loop runs only when the lengths are equal.
                        If (s1.Length = s2.Length) Then
                            ' Both streams were just written and sit at their ends, so they are
                            ' rewound before reading.
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' This reads one byte from each stream per pass. It stops when s1 runs
                            ' out or when the two bytes read differ.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' The loop reaching the end of s1 counts as a match. The type is
                            ' returned without adding anything to xs.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' This runs on every path, including the early Return inside the loop, so both
                    ' memory streams are closed.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' This is reached when no schema is stored under the namespace, or when none of the
            ' stored ones matched.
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
    Partial Public Class PracticeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPRACTICE_ID As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ABN As Global.System.Data.DataColumn
        
        Private columnPRACTICE_NAME As Global.System.Data.DataColumn
        
        Private columnPRACTICE_MANAGER As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_SUBURB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_STATE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PCODE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_FAX As Global.System.Data.DataColumn
        
        Private columnPRACTICE_EMAIL As Global.System.Data.DataColumn
        
        Private columnPRACTICE_WEB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_DEFAULT As Global.System.Data.DataColumn
        
        Private columnPRACTICE_IS_DELETED As Global.System.Data.DataColumn
        
        Private columnPRACTICE_CREATE_DATE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            ' This name must stay "Practice", since the table is found by this name when data is
            ' loaded or read back.
            Me.TableName = "Practice"
            ' BeginInit and EndInit bracket column creation, so the table settles its schema only
            ' after all columns exist.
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
            ' Locales are compared by culture name rather than by object reference.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are always copied, whatever the DataSet holds.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' Columns come back from the serialized data, so InitVars only rebinds the fields to
            ' them by name. InitClass would add the columns a second time.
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
                ' Rows.Count also counts rows marked Deleted whose deletion has not yet been
                ' accepted.
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PracticeRow
            Get
                ' An index outside 0 to Count - 1 throws from Rows.
                Return CType(Me.Rows(index),PracticeRow)
            End Get
        End Property
        
        Public Event PracticeRowChanging As PracticeRowChangeEventHandler
        
        Public Event PracticeRowChanged As PracticeRowChangeEventHandler
        
        Public Event PracticeRowDeleting As PracticeRowChangeEventHandler
        
        Public Event PracticeRowDeleted As PracticeRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPracticeRow(ByVal row As PracticeRow)
            ' The row must come from NewPracticeRow on this table and must not already be in a
            ' table.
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
            ' ItemArray is positional. These 18 values must keep the column order set in
            ' InitClass, PRACTICE_ID first and PRACTICE_CREATE_DATE last. A reordered column would
            ' take the wrong value, or fail to convert its type. PRACTICE_DEFAULT and
            ' PRACTICE_IS_DELETED are strings here, not Booleans.
            Dim columnValuesArray() As Object = New Object() {PRACTICE_ID, PRACTICE_ABN, PRACTICE_NAME, PRACTICE_MANAGER, PRACTICE_ADDRESS1, PRACTICE_ADDRESS2, PRACTICE_SUBURB, PRACTICE_STATE, PRACTICE_PCODE, PRACTICE_COUNTRY, PRACTICE_PHONE1, PRACTICE_PHONE2, PRACTICE_FAX, PRACTICE_EMAIL, PRACTICE_WEB, PRACTICE_DEFAULT, PRACTICE_IS_DELETED, PRACTICE_CREATE_DATE}
            ' The values are set while the row is still detached. The Add below then raises the
            ' change events once, with the row already complete.
            rowPracticeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPracticeRow)
            Return rowPracticeRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' The enumerator yields the rows of Rows, including rows marked Deleted. Callers cast
            ' each item to PracticeRow.
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base clone copies the schema into a new table made by CreateInstance. InitVars
            ' then points the column fields at the clone's own columns, so the clone's column
            ' properties do not return the original table's columns.
            Dim cln As PracticeDataTable = CType(MyBase.Clone,PracticeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' The clone comes back as a PracticeDataTable because of this override. Without it,
            ' the cast in Clone would fail.
            Return New PracticeDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' Each lookup is by name. A column missing from Columns leaves its field Nothing, and
            ' its Column property then returns Nothing. These names must match the ones used in
            ' InitClass.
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
            ' Column order here fixes the positions AddPracticeRow fills through ItemArray.
            ' PRACTICE_ID is at index 0 and PRACTICE_CREATE_DATE at index 17.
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
            ' PRACTICE_CREATE_DATE is the only Date column in this table. PRACTICE_ID is the only
            ' Integer one, and every other column is a String.
            Me.columnPRACTICE_CREATE_DATE = New Global.System.Data.DataColumn("PRACTICE_CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_CREATE_DATE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPracticeRow() As PracticeRow
            ' NewRow builds rows through NewRowFromBuilder, which is why this cast succeeds. The
            ' row is detached until AddPracticeRow or Rows.Add is called.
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
            ' The event's backing field is Nothing until a handler is attached. The typed
            ' arguments are built only when someone listens, and base handlers run first.
            If (Not (Me.PracticeRowChangedEvent) Is Nothing) Then
                RaiseEvent PracticeRowChanged(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PracticeRowChangingEvent) Is Nothing) Then
                RaiseEvent PracticeRowChanging(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PracticeRowDeletedEvent) Is Nothing) Then
                RaiseEvent PracticeRowDeleted(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PracticeRowDeletingEvent) Is Nothing) Then
                RaiseEvent PracticeRowDeleting(Me, New PracticeRowChangeEvent(CType(e.Row,PracticeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePracticeRow(ByVal row As PracticeRow)
            ' Rows.Remove takes the row out of the table at once instead of marking it Deleted. No
            ' delete is left for a later update to find.
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
