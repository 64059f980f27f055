Option Strict Off
Option Explicit On

Partial Public Class DSTransaction
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TRANSACTION_DETAILDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' The lookup is by column name, and a name that isn't in the collection yields Nothing
            ' rather than an error. Renaming a column in InitClass without changing it here leaves
            ' this field Nothing.
            Me.columnHCLMD_TBL_REF = MyBase.Columns("HCLMD_TBL_REF")
            Me.columnID = MyBase.Columns("ID")
            Me.columnINVOICE_NO = MyBase.Columns("INVOICE_NO")
            Me.columnBILL_DATE = MyBase.Columns("BILL_DATE")
            Me.columnRCVD_DATE = MyBase.Columns("RCVD_DATE")
            Me.columnBILL_STATUS = MyBase.Columns("BILL_STATUS")
            Me.columnBILL_TO_AGENCY_CODE = MyBase.Columns("BILL_TO_AGENCY_CODE")
            Me.columnBILL_PAID = MyBase.Columns("BILL_PAID")
            Me.columnBILL_FOR_LNAME = MyBase.Columns("BILL_FOR_LNAME")
            Me.columnBILL_FOR_FNAME = MyBase.Columns("BILL_FOR_FNAME")
            Me.columnBILL_PATIENT_ID = MyBase.Columns("BILL_PATIENT_ID")
            Me.columnBILL_DOCTOR_ID = MyBase.Columns("BILL_DOCTOR_ID")
            Me.columnBILL_IND_FAMILY_AGENCY = MyBase.Columns("BILL_IND_FAMILY_AGENCY")
            Me.columnSTAFF_CODE = MyBase.Columns("STAFF_CODE")
            Me.columnBILL_DRAWN_BY_CODE = MyBase.Columns("BILL_DRAWN_BY_CODE")
            Me.columnBILL_ITEM_SUBTOTAL = MyBase.Columns("BILL_ITEM_SUBTOTAL")
            Me.columnBILL_ITEM_GST = MyBase.Columns("BILL_ITEM_GST")
            Me.columnBILL_ITEM_TOTAL = MyBase.Columns("BILL_ITEM_TOTAL")
            Me.columnBILL_ITEM_PAID = MyBase.Columns("BILL_ITEM_PAID")
            Me.columnBILL_ITEM_PAID_AMOUNT = MyBase.Columns("BILL_ITEM_PAID_AMOUNT")
            Me.columnBILL_ITEM_SERVICE_CODE = MyBase.Columns("BILL_ITEM_SERVICE_CODE")
            Me.columnBILL_ITEM_GST_APPL = MyBase.Columns("BILL_ITEM_GST_APPL")
            Me.columnHCLMD_PAY_RUN_NUM = MyBase.Columns("HCLMD_PAY_RUN_NUM")
            Me.columnITYPE = MyBase.Columns("ITYPE")
            Me.columnINVDT = MyBase.Columns("INVDT")
            Me.columnHCLMD_PMS_CLAIM_ID = MyBase.Columns("HCLMD_PMS_CLAIM_ID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Columns are added in this order, so this is the order of ItemArray for this table.
            ' No column here sets AllowDBNull to false, so every field of a detail row may be
            ' DBNull.
            Me.columnHCLMD_TBL_REF = New Global.System.Data.DataColumn("HCLMD_TBL_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_TBL_REF)
            ' ID, patient ID and doctor ID are Integer. The money columns are Decimal and the date
            ' columns are DateTime.
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnINVOICE_NO = New Global.System.Data.DataColumn("INVOICE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE_NO)
            Me.columnBILL_DATE = New Global.System.Data.DataColumn("BILL_DATE", GetType(System.DateTime), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DATE)
            Me.columnRCVD_DATE = New Global.System.Data.DataColumn("RCVD_DATE", GetType(System.DateTime), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRCVD_DATE)
            Me.columnBILL_STATUS = New Global.System.Data.DataColumn("BILL_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_STATUS)
            Me.columnBILL_TO_AGENCY_CODE = New Global.System.Data.DataColumn("BILL_TO_AGENCY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_AGENCY_CODE)
            ' BILL_PAID is a String, not a Boolean, so a paid flag is compared as text.
            Me.columnBILL_PAID = New Global.System.Data.DataColumn("BILL_PAID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PAID)
            Me.columnBILL_FOR_LNAME = New Global.System.Data.DataColumn("BILL_FOR_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FOR_LNAME)
            Me.columnBILL_FOR_FNAME = New Global.System.Data.DataColumn("BILL_FOR_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FOR_FNAME)
            Me.columnBILL_PATIENT_ID = New Global.System.Data.DataColumn("BILL_PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PATIENT_ID)
            Me.columnBILL_DOCTOR_ID = New Global.System.Data.DataColumn("BILL_DOCTOR_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DOCTOR_ID)
            Me.columnBILL_IND_FAMILY_AGENCY = New Global.System.Data.DataColumn("BILL_IND_FAMILY_AGENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_IND_FAMILY_AGENCY)
            Me.columnSTAFF_CODE = New Global.System.Data.DataColumn("STAFF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CODE)
            Me.columnBILL_DRAWN_BY_CODE = New Global.System.Data.DataColumn("BILL_DRAWN_BY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DRAWN_BY_CODE)
            Me.columnBILL_ITEM_SUBTOTAL = New Global.System.Data.DataColumn("BILL_ITEM_SUBTOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SUBTOTAL)
            Me.columnBILL_ITEM_GST = New Global.System.Data.DataColumn("BILL_ITEM_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST)
            Me.columnBILL_ITEM_TOTAL = New Global.System.Data.DataColumn("BILL_ITEM_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_TOTAL)
            ' BILL_ITEM_PAID and BILL_ITEM_GST_APPL are also String flags. BILL_ITEM_PAID_AMOUNT
            ' holds the amount separately as a Decimal.
            Me.columnBILL_ITEM_PAID = New Global.System.Data.DataColumn("BILL_ITEM_PAID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID)
            Me.columnBILL_ITEM_PAID_AMOUNT = New Global.System.Data.DataColumn("BILL_ITEM_PAID_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID_AMOUNT)
            Me.columnBILL_ITEM_SERVICE_CODE = New Global.System.Data.DataColumn("BILL_ITEM_SERVICE_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SERVICE_CODE)
            Me.columnBILL_ITEM_GST_APPL = New Global.System.Data.DataColumn("BILL_ITEM_GST_APPL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST_APPL)
            ' The pay run number is kept as a String even though it is named as a number.
            Me.columnHCLMD_PAY_RUN_NUM = New Global.System.Data.DataColumn("HCLMD_PAY_RUN_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_RUN_NUM)
            Me.columnITYPE = New Global.System.Data.DataColumn("ITYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITYPE)
            Me.columnINVDT = New Global.System.Data.DataColumn("INVDT", GetType(System.DateTime), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVDT)
            Me.columnHCLMD_PMS_CLAIM_ID = New Global.System.Data.DataColumn("HCLMD_PMS_CLAIM_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PMS_CLAIM_ID)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewTRANSACTION_DETAILRow() As TRANSACTION_DETAILRow
            ' The cast succeeds only because NewRowFromBuilder is overridden to build
            ' TRANSACTION_DETAILRow instances.
            Return CType(Me.NewRow,TRANSACTION_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' This override is what makes NewRow, Rows.Add and loading produce typed rows instead
            ' of plain DataRow objects.
            Return New TRANSACTION_DETAILRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TRANSACTION_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base handler runs first, and only then is the typed event raised. The typed
            ' event is skipped when nothing is subscribed.
            MyBase.OnRowChanged(e)
            If (Not (Me.TRANSACTION_DETAILRowChangedEvent) Is Nothing) Then
                RaiseEvent TRANSACTION_DETAILRowChanged(Me, New TRANSACTION_DETAILRowChangeEvent(CType(e.Row,TRANSACTION_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.TRANSACTION_DETAILRowChangingEvent) Is Nothing) Then
                RaiseEvent TRANSACTION_DETAILRowChanging(Me, New TRANSACTION_DETAILRowChangeEvent(CType(e.Row,TRANSACTION_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.TRANSACTION_DETAILRowDeletedEvent) Is Nothing) Then
                RaiseEvent TRANSACTION_DETAILRowDeleted(Me, New TRANSACTION_DETAILRowChangeEvent(CType(e.Row,TRANSACTION_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.TRANSACTION_DETAILRowDeletingEvent) Is Nothing) Then
                RaiseEvent TRANSACTION_DETAILRowDeleting(Me, New TRANSACTION_DETAILRowChangeEvent(CType(e.Row,TRANSACTION_DETAILRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveTRANSACTION_DETAILRow(ByVal row As TRANSACTION_DETAILRow)
            ' Rows.Remove takes the row out of the table at once instead of marking it Deleted. No
            ' change is left pending for it.
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            ' This builds the schema type for an XML schema request: a lax wildcard for inline XML
            ' Schema content, then a required diffgram element.
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSTransaction = New DSTransaction()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' A MaxOccurs of Decimal.MaxValue stands for an unbounded number of schema elements.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs of 1 makes the diffgram element required. No MaxOccurs is set, so it also
            ' keeps the default of one.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' The fixed namespace and table type name attributes carry the dataset namespace and
            ' this table's class name in the schema.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "TRANSACTION_DETAILDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' The dataset schema is added to the set only if the set lacks a match for it. When
            ' the target namespace is already present, each schema under it is compared with this
            ' one first.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The dataset schema is written to a memory stream once, and each candidate
                    ' schema is written to a second stream for comparison.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' The second stream is reused for every candidate, so it is truncated
                        ' before each write.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' The byte comparison runs only when both serialized lengths are equal.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' A candidate that passes the comparison is treated as already
                            ' registered. The method then returns without adding the schema a
                            ' second time.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' The Finally block closes both streams on every path, including the early
                    ' return above.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' This is reached when the namespace is absent or when no candidate passed the
            ' comparison.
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
    Partial Public Class SummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Summary holds per-provider totals. Code, Provider and Type are text, and every other
        ''' column is a Decimal amount.
        ''' </summary>
        Private columnCode As Global.System.Data.DataColumn
        
        Private columnProvider As Global.System.Data.DataColumn
        
        Private columnPvt As Global.System.Data.DataColumn
        
        Private columnBB As Global.System.Data.DataColumn
        
        Private columnDVA As Global.System.Data.DataColumn
        
        Private columnType As Global.System.Data.DataColumn
        
        Private columnMFees As Global.System.Data.DataColumn
        
        Private columnTotal As Global.System.Data.DataColumn
        
        Private columnSubTotal As Global.System.Data.DataColumn
        
        Private columnGST As Global.System.Data.DataColumn
        
        Private columnIMC As Global.System.Data.DataColumn
        
        Private columnAgency As Global.System.Data.DataColumn
        
        Private columnHICAdj As Global.System.Data.DataColumn
        
        Private columnReceipts As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            ' BeginInit and EndInit bracket column creation, so the columns are set up as a single
            ' initialization.
            MyBase.New
            Me.TableName = "Summary"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            ' This constructor copies table settings but adds no columns. The column fields stay
            ' Nothing until InitVars runs.
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only when they differ from the
            ' owning dataset. Otherwise the table keeps following the dataset's values. This line
            ' needs table.DataSet to be set.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, not by object reference.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied every time, with no comparison against the
            ' dataset.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' When deserializing, the columns come from the serialized data rather than from
            ' InitClass. InitVars only rebinds the fields to them by name.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ProviderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProvider
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PvtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPvt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDVA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MFeesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMFees
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SubTotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IMCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AgencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAgency
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HICAdjColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHICAdj
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ReceiptsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReceipts
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                ' Count is the number of rows in the collection, including rows marked Deleted
                ' that changes have not yet removed. It is hidden from property browsers.
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As SummaryRow
            Get
                ' An index out of range fails in Rows, before the cast.
                Return CType(Me.Rows(index),SummaryRow)
            End Get
        End Property
        
        Public Event SummaryRowChanging As SummaryRowChangeEventHandler
        
        Public Event SummaryRowChanged As SummaryRowChangeEventHandler
        
        Public Event SummaryRowDeleting As SummaryRowChangeEventHandler
        
        Public Event SummaryRowDeleted As SummaryRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddSummaryRow(ByVal row As SummaryRow)
            ' The row has to come from this table's NewSummaryRow. Adding a row that already
            ' belongs to a table fails.
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddSummaryRow( _
                    ByVal Code As String,  _
                    ByVal Provider As String,  _
                    ByVal Pvt As Decimal,  _
                    ByVal BB As Decimal,  _
                    ByVal DVA As Decimal,  _
                    ByVal Type As String,  _
                    ByVal MFees As Decimal,  _
                    ByVal Total As Decimal,  _
                    ByVal SubTotal As Decimal,  _
                    ByVal GST As Decimal,  _
                    ByVal IMC As Decimal,  _
                    ByVal Agency As Decimal,  _
                    ByVal HICAdj As Decimal,  _
                    ByVal Receipts As Decimal) As SummaryRow
            Dim rowSummaryRow As SummaryRow = CType(Me.NewRow,SummaryRow)
            ' The values must follow the column order set in InitClass: Code, Provider, Pvt, BB,
            ' DVA, Type, MFees, Total, SubTotal, GST, IMC, Agency, HICAdj, Receipts. Type comes
            ' sixth, between DVA and MFees, not next to the other text fields.
            Dim columnValuesArray() As Object = New Object() {Code, Provider, Pvt, BB, DVA, Type, MFees, Total, SubTotal, GST, IMC, Agency, HICAdj, Receipts}
            ' Code, Provider and Type reject DBNull, so a row missing any of them can't be added
            ' to the table.
            rowSummaryRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSummaryRow)
            Return rowSummaryRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Enumeration goes over the row collection, which also yields rows marked Deleted but
            ' not yet accepted. Reading a field of such a row raises an error.
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base Clone copies the columns but not these typed fields. InitVars rebinds them,
            ' or every column property on the clone would return Nothing.
            Dim cln As SummaryDataTable = CType(MyBase.Clone,SummaryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' The base class calls this when cloning or copying, so the new table is a
            ' SummaryDataTable and not a plain DataTable.
            Return New SummaryDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' These names must match those given in InitClass exactly. A name that doesn't match
            ' leaves its field Nothing, and nothing reports it.
            Me.columnCode = MyBase.Columns("Code")
            Me.columnProvider = MyBase.Columns("Provider")
            Me.columnPvt = MyBase.Columns("Pvt")
            Me.columnBB = MyBase.Columns("BB")
            Me.columnDVA = MyBase.Columns("DVA")
            Me.columnType = MyBase.Columns("Type")
            Me.columnMFees = MyBase.Columns("MFees")
            Me.columnTotal = MyBase.Columns("Total")
            Me.columnSubTotal = MyBase.Columns("SubTotal")
            Me.columnGST = MyBase.Columns("GST")
            Me.columnIMC = MyBase.Columns("IMC")
            Me.columnAgency = MyBase.Columns("Agency")
            Me.columnHICAdj = MyBase.Columns("HICAdj")
            Me.columnReceipts = MyBase.Columns("Receipts")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnCode = New Global.System.Data.DataColumn("Code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCode)
            Me.columnProvider = New Global.System.Data.DataColumn("Provider", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProvider)
            Me.columnPvt = New Global.System.Data.DataColumn("Pvt", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPvt)
            Me.columnBB = New Global.System.Data.DataColumn("BB", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBB)
            Me.columnDVA = New Global.System.Data.DataColumn("DVA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDVA)
            Me.columnType = New Global.System.Data.DataColumn("Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnType)
            Me.columnMFees = New Global.System.Data.DataColumn("MFees", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMFees)
            Me.columnTotal = New Global.System.Data.DataColumn("Total", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotal)
            Me.columnSubTotal = New Global.System.Data.DataColumn("SubTotal", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSubTotal)
            Me.columnGST = New Global.System.Data.DataColumn("GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGST)
            Me.columnIMC = New Global.System.Data.DataColumn("IMC", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMC)
            Me.columnAgency = New Global.System.Data.DataColumn("Agency", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAgency)
            Me.columnHICAdj = New Global.System.Data.DataColumn("HICAdj", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHICAdj)
            Me.columnReceipts = New Global.System.Data.DataColumn("Receipts", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnReceipts)
            ' Only Code, Provider and Type are required. The Decimal amounts may be DBNull, so a
            ' missing amount is not the same as zero.
            Me.columnCode.AllowDBNull = false
            Me.columnProvider.AllowDBNull = false
            Me.columnType.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewSummaryRow() As SummaryRow
            ' The cast depends on the NewRowFromBuilder override below.
            Return CType(Me.NewRow,SummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SummaryRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base handler runs first, and only then is the typed event raised. The typed
            ' event is skipped when nothing is subscribed.
            MyBase.OnRowChanged(e)
            If (Not (Me.SummaryRowChangedEvent) Is Nothing) Then
                RaiseEvent SummaryRowChanged(Me, New SummaryRowChangeEvent(CType(e.Row,SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SummaryRowChangingEvent) Is Nothing) Then
                RaiseEvent SummaryRowChanging(Me, New SummaryRowChangeEvent(CType(e.Row,SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SummaryRowDeletedEvent) Is Nothing) Then
                RaiseEvent SummaryRowDeleted(Me, New SummaryRowChangeEvent(CType(e.Row,SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SummaryRowDeletingEvent) Is Nothing) Then
                RaiseEvent SummaryRowDeleting(Me, New SummaryRowChangeEvent(CType(e.Row,SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveSummaryRow(ByVal row As SummaryRow)
            ' Rows.Remove takes the row out of the table at once instead of marking it Deleted. No
            ' change is left pending for it.
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
