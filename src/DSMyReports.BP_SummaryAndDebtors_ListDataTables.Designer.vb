Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class BP_SummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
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
        
        Private columnWorkcover As Global.System.Data.DataColumn
        
        Private columnMedicareTotal As Global.System.Data.DataColumn
        
        Private columnPatientCount As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "BP_Summary"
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
        Public ReadOnly Property WorkcoverColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWorkcover
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MedicareTotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMedicareTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PatientCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPatientCount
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As BP_SummaryRow
            Get
                Return CType(Me.Rows(index),BP_SummaryRow)
            End Get
        End Property
        
        Public Event BP_SummaryRowChanging As BP_SummaryRowChangeEventHandler
        
        Public Event BP_SummaryRowChanged As BP_SummaryRowChangeEventHandler
        
        Public Event BP_SummaryRowDeleting As BP_SummaryRowChangeEventHandler
        
        Public Event BP_SummaryRowDeleted As BP_SummaryRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBP_SummaryRow(ByVal row As BP_SummaryRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBP_SummaryRow(ByVal Code As String, ByVal Provider As String, ByVal Pvt As Decimal, ByVal BB As Decimal, ByVal DVA As Decimal, ByVal Type As String, ByVal MFees As Decimal, ByVal Total As Decimal, ByVal SubTotal As Decimal, ByVal GST As Decimal, ByVal IMC As Decimal, ByVal Agency As Decimal, ByVal HICAdj As Decimal, ByVal Workcover As Decimal, ByVal MedicareTotal As Decimal, ByVal PatientCount As Integer) As BP_SummaryRow
            Dim rowBP_SummaryRow As BP_SummaryRow = CType(Me.NewRow,BP_SummaryRow)
            Dim columnValuesArray() As Object = New Object() {Code, Provider, Pvt, BB, DVA, Type, MFees, Total, SubTotal, GST, IMC, Agency, HICAdj, Workcover, MedicareTotal, PatientCount}
            rowBP_SummaryRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBP_SummaryRow)
            Return rowBP_SummaryRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BP_SummaryDataTable = CType(MyBase.Clone,BP_SummaryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BP_SummaryDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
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
            Me.columnWorkcover = MyBase.Columns("Workcover")
            Me.columnMedicareTotal = MyBase.Columns("MedicareTotal")
            Me.columnPatientCount = MyBase.Columns("PatientCount")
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
            Me.columnWorkcover = New Global.System.Data.DataColumn("Workcover", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWorkcover)
            Me.columnMedicareTotal = New Global.System.Data.DataColumn("MedicareTotal", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMedicareTotal)
            Me.columnPatientCount = New Global.System.Data.DataColumn("PatientCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPatientCount)
            Me.columnCode.AllowDBNull = false
            Me.columnProvider.AllowDBNull = false
            Me.columnType.AllowDBNull = false
            Me.columnPatientCount.DefaultValue = CType(0,Integer)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBP_SummaryRow() As BP_SummaryRow
            Return CType(Me.NewRow,BP_SummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BP_SummaryRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BP_SummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BP_SummaryRowChangedEvent) Is Nothing) Then
                RaiseEvent BP_SummaryRowChanged(Me, New BP_SummaryRowChangeEvent(CType(e.Row,BP_SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BP_SummaryRowChangingEvent) Is Nothing) Then
                RaiseEvent BP_SummaryRowChanging(Me, New BP_SummaryRowChangeEvent(CType(e.Row,BP_SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BP_SummaryRowDeletedEvent) Is Nothing) Then
                RaiseEvent BP_SummaryRowDeleted(Me, New BP_SummaryRowChangeEvent(CType(e.Row,BP_SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BP_SummaryRowDeletingEvent) Is Nothing) Then
                RaiseEvent BP_SummaryRowDeleting(Me, New BP_SummaryRowChangeEvent(CType(e.Row,BP_SummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveBP_SummaryRow(ByVal row As BP_SummaryRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSMyReports = New DSMyReports()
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
            attribute2.FixedValue = "BP_SummaryDataTable"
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
    Partial Public Class Debtors_ListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnHCLMD_TBL_REF As Global.System.Data.DataColumn
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnINVOICE_NO As Global.System.Data.DataColumn
        
        Private columnBILL_DATE As Global.System.Data.DataColumn
        
        Private columnHCLMD_ID As Global.System.Data.DataColumn
        
        Private columnBILL_STATUS As Global.System.Data.DataColumn
        
        Private columnBILL_TO_AGENCY_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_AGENCY_NAME As Global.System.Data.DataColumn
        
        Private columnBILL_FOR_LNAME As Global.System.Data.DataColumn
        
        Private columnBILL_FOR_FNAME As Global.System.Data.DataColumn
        
        Private columnBILL_PATIENT_ID As Global.System.Data.DataColumn
        
        Private columnBILL_DOCTOR_ID As Global.System.Data.DataColumn
        
        Private columnBILL_IND_FAMILY_AGENCY As Global.System.Data.DataColumn
        
        Private columnSTAFF_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_DRAWN_BY_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_TO_AGENCY_ORDER_NO As Global.System.Data.DataColumn
        
        Private columnBILL_GST As Global.System.Data.DataColumn
        
        Private columnBILL_TOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_PAID_AMOUNT As Global.System.Data.DataColumn
        
        Private columnBILL_AGE As Global.System.Data.DataColumn
        
        Private columnSTAFF_NAME As Global.System.Data.DataColumn
        
        Private columnBILL_TO_ID As Global.System.Data.DataColumn
        
        Private columnHCLMD_PMS_CLAIM_ID As Global.System.Data.DataColumn
        
        Private columnHCLMD_REJECTIONID As Global.System.Data.DataColumn
        
        Private columnBILL_FEETYPE As Global.System.Data.DataColumn
        
        Private columnBILL_IS_ADJ As Global.System.Data.DataColumn
        
        Private columnBILL_IS_RESUBMIT As Global.System.Data.DataColumn
        
        Private columnBILL_TO_FNAME As Global.System.Data.DataColumn
        
        Private columnBILL_TO_LNAME As Global.System.Data.DataColumn
        
        Private columnOSCurrent As Global.System.Data.DataColumn
        
        Private columnOSGreaterThan30 As Global.System.Data.DataColumn
        
        Private columnOSGreaterThan60 As Global.System.Data.DataColumn
        
        Private columnOSGreaterThan90 As Global.System.Data.DataColumn
        
        Private columnBILL_DATEOFSERVICE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Debtors_List"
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
        Public ReadOnly Property HCLMD_TBL_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_TBL_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property INVOICE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVOICE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_AGENCY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_AGENCY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_AGENCY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_AGENCY_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_PATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DOCTOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DOCTOR_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_IND_FAMILY_AGENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_IND_FAMILY_AGENCY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DRAWN_BY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DRAWN_BY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_AGENCY_ORDER_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_AGENCY_ORDER_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PAID_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_PAID_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_AGEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_AGE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PMS_CLAIM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PMS_CLAIM_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_REJECTIONIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_REJECTIONID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FEETYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FEETYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_IS_ADJColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_IS_ADJ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_IS_RESUBMITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_IS_RESUBMIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OSCurrentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOSCurrent
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OSGreaterThan30Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOSGreaterThan30
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OSGreaterThan60Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOSGreaterThan60
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OSGreaterThan90Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOSGreaterThan90
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DATEOFSERVICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DATEOFSERVICE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Debtors_ListRow
            Get
                Return CType(Me.Rows(index),Debtors_ListRow)
            End Get
        End Property
        
    End Class
    
End Class
