Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet

    Partial Public Class Debtors_ListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Public Event Debtors_ListRowChanging As Debtors_ListRowChangeEventHandler

        Public Event Debtors_ListRowChanged As Debtors_ListRowChangeEventHandler

        Public Event Debtors_ListRowDeleting As Debtors_ListRowChangeEventHandler

        Public Event Debtors_ListRowDeleted As Debtors_ListRowChangeEventHandler

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddDebtors_ListRow(ByVal row As Debtors_ListRow)
            Me.Rows.Add(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddDebtors_ListRow(ByVal HCLMD_TBL_REF As String, ByVal ID As Integer, ByVal INVOICE_NO As String, ByVal BILL_DATE As Date, ByVal HCLMD_ID As Integer, ByVal BILL_STATUS As String, ByVal BILL_TO_AGENCY_CODE As String, ByVal BILL_AGENCY_NAME As String, ByVal BILL_FOR_LNAME As String, ByVal BILL_FOR_FNAME As String, ByVal BILL_PATIENT_ID As Integer, ByVal BILL_DOCTOR_ID As Integer, ByVal BILL_IND_FAMILY_AGENCY As String, ByVal STAFF_CODE As String, ByVal BILL_DRAWN_BY_CODE As String, ByVal BILL_TO_AGENCY_ORDER_NO As String, ByVal BILL_GST As Decimal, ByVal BILL_TOTAL As Decimal, ByVal BILL_PAID_AMOUNT As Decimal, ByVal BILL_AGE As Integer, ByVal STAFF_NAME As String, ByVal BILL_TO_ID As Integer, ByVal HCLMD_PMS_CLAIM_ID As String, ByVal HCLMD_REJECTIONID As Integer, ByVal BILL_FEETYPE As String, ByVal BILL_IS_ADJ As String, ByVal BILL_IS_RESUBMIT As String, ByVal BILL_TO_FNAME As String, ByVal BILL_TO_LNAME As String, ByVal OSCurrent As Decimal, ByVal OSGreaterThan30 As Decimal, ByVal OSGreaterThan60 As Decimal, ByVal OSGreaterThan90 As Decimal, ByVal BILL_DATEOFSERVICE As Date) As Debtors_ListRow
            Dim rowDebtors_ListRow As Debtors_ListRow = CType(Me.NewRow, Debtors_ListRow)
            Dim columnValuesArray() As Object = New Object() {HCLMD_TBL_REF, ID, INVOICE_NO, BILL_DATE, HCLMD_ID, BILL_STATUS, BILL_TO_AGENCY_CODE, BILL_AGENCY_NAME, BILL_FOR_LNAME, BILL_FOR_FNAME, BILL_PATIENT_ID, BILL_DOCTOR_ID, BILL_IND_FAMILY_AGENCY, STAFF_CODE, BILL_DRAWN_BY_CODE, BILL_TO_AGENCY_ORDER_NO, BILL_GST, BILL_TOTAL, BILL_PAID_AMOUNT, BILL_AGE, STAFF_NAME, BILL_TO_ID, HCLMD_PMS_CLAIM_ID, HCLMD_REJECTIONID, BILL_FEETYPE, BILL_IS_ADJ, BILL_IS_RESUBMIT, BILL_TO_FNAME, BILL_TO_LNAME, OSCurrent, OSGreaterThan30, OSGreaterThan60, OSGreaterThan90, BILL_DATEOFSERVICE}
            rowDebtors_ListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDebtors_ListRow)
            Return rowDebtors_ListRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Debtors_ListDataTable = CType(MyBase.Clone, Debtors_ListDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Debtors_ListDataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnHCLMD_TBL_REF = MyBase.Columns("HCLMD_TBL_REF")
            Me.columnID = MyBase.Columns("ID")
            Me.columnINVOICE_NO = MyBase.Columns("INVOICE_NO")
            Me.columnBILL_DATE = MyBase.Columns("BILL_DATE")
            Me.columnHCLMD_ID = MyBase.Columns("HCLMD_ID")
            Me.columnBILL_STATUS = MyBase.Columns("BILL_STATUS")
            Me.columnBILL_TO_AGENCY_CODE = MyBase.Columns("BILL_TO_AGENCY_CODE")
            Me.columnBILL_AGENCY_NAME = MyBase.Columns("BILL_AGENCY_NAME")
            Me.columnBILL_FOR_LNAME = MyBase.Columns("BILL_FOR_LNAME")
            Me.columnBILL_FOR_FNAME = MyBase.Columns("BILL_FOR_FNAME")
            Me.columnBILL_PATIENT_ID = MyBase.Columns("BILL_PATIENT_ID")
            Me.columnBILL_DOCTOR_ID = MyBase.Columns("BILL_DOCTOR_ID")
            Me.columnBILL_IND_FAMILY_AGENCY = MyBase.Columns("BILL_IND_FAMILY_AGENCY")
            Me.columnSTAFF_CODE = MyBase.Columns("STAFF_CODE")
            Me.columnBILL_DRAWN_BY_CODE = MyBase.Columns("BILL_DRAWN_BY_CODE")
            Me.columnBILL_TO_AGENCY_ORDER_NO = MyBase.Columns("BILL_TO_AGENCY_ORDER_NO")
            Me.columnBILL_GST = MyBase.Columns("BILL_GST")
            Me.columnBILL_TOTAL = MyBase.Columns("BILL_TOTAL")
            Me.columnBILL_PAID_AMOUNT = MyBase.Columns("BILL_PAID_AMOUNT")
            Me.columnBILL_AGE = MyBase.Columns("BILL_AGE")
            Me.columnSTAFF_NAME = MyBase.Columns("STAFF_NAME")
            Me.columnBILL_TO_ID = MyBase.Columns("BILL_TO_ID")
            Me.columnHCLMD_PMS_CLAIM_ID = MyBase.Columns("HCLMD_PMS_CLAIM_ID")
            Me.columnHCLMD_REJECTIONID = MyBase.Columns("HCLMD_REJECTIONID")
            Me.columnBILL_FEETYPE = MyBase.Columns("BILL_FEETYPE")
            Me.columnBILL_IS_ADJ = MyBase.Columns("BILL_IS_ADJ")
            Me.columnBILL_IS_RESUBMIT = MyBase.Columns("BILL_IS_RESUBMIT")
            Me.columnBILL_TO_FNAME = MyBase.Columns("BILL_TO_FNAME")
            Me.columnBILL_TO_LNAME = MyBase.Columns("BILL_TO_LNAME")
            Me.columnOSCurrent = MyBase.Columns("OSCurrent")
            Me.columnOSGreaterThan30 = MyBase.Columns("OSGreaterThan30")
            Me.columnOSGreaterThan60 = MyBase.Columns("OSGreaterThan60")
            Me.columnOSGreaterThan90 = MyBase.Columns("OSGreaterThan90")
            Me.columnBILL_DATEOFSERVICE = MyBase.Columns("BILL_DATEOFSERVICE")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnHCLMD_TBL_REF = New Global.System.Data.DataColumn("HCLMD_TBL_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_TBL_REF)
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnINVOICE_NO = New Global.System.Data.DataColumn("INVOICE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE_NO)
            Me.columnBILL_DATE = New Global.System.Data.DataColumn("BILL_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DATE)
            Me.columnHCLMD_ID = New Global.System.Data.DataColumn("HCLMD_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_ID)
            Me.columnBILL_STATUS = New Global.System.Data.DataColumn("BILL_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_STATUS)
            Me.columnBILL_TO_AGENCY_CODE = New Global.System.Data.DataColumn("BILL_TO_AGENCY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_AGENCY_CODE)
            Me.columnBILL_AGENCY_NAME = New Global.System.Data.DataColumn("BILL_AGENCY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_AGENCY_NAME)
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
            Me.columnBILL_TO_AGENCY_ORDER_NO = New Global.System.Data.DataColumn("BILL_TO_AGENCY_ORDER_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_AGENCY_ORDER_NO)
            Me.columnBILL_GST = New Global.System.Data.DataColumn("BILL_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_GST)
            Me.columnBILL_TOTAL = New Global.System.Data.DataColumn("BILL_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TOTAL)
            Me.columnBILL_PAID_AMOUNT = New Global.System.Data.DataColumn("BILL_PAID_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PAID_AMOUNT)
            Me.columnBILL_AGE = New Global.System.Data.DataColumn("BILL_AGE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_AGE)
            Me.columnSTAFF_NAME = New Global.System.Data.DataColumn("STAFF_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_NAME)
            Me.columnBILL_TO_ID = New Global.System.Data.DataColumn("BILL_TO_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_ID)
            Me.columnHCLMD_PMS_CLAIM_ID = New Global.System.Data.DataColumn("HCLMD_PMS_CLAIM_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PMS_CLAIM_ID)
            Me.columnHCLMD_REJECTIONID = New Global.System.Data.DataColumn("HCLMD_REJECTIONID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_REJECTIONID)
            Me.columnBILL_FEETYPE = New Global.System.Data.DataColumn("BILL_FEETYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FEETYPE)
            Me.columnBILL_IS_ADJ = New Global.System.Data.DataColumn("BILL_IS_ADJ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_IS_ADJ)
            Me.columnBILL_IS_RESUBMIT = New Global.System.Data.DataColumn("BILL_IS_RESUBMIT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_IS_RESUBMIT)
            Me.columnBILL_TO_FNAME = New Global.System.Data.DataColumn("BILL_TO_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_FNAME)
            Me.columnBILL_TO_LNAME = New Global.System.Data.DataColumn("BILL_TO_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_LNAME)
            Me.columnOSCurrent = New Global.System.Data.DataColumn("OSCurrent", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOSCurrent)
            Me.columnOSGreaterThan30 = New Global.System.Data.DataColumn("OSGreaterThan30", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOSGreaterThan30)
            Me.columnOSGreaterThan60 = New Global.System.Data.DataColumn("OSGreaterThan60", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOSGreaterThan60)
            Me.columnOSGreaterThan90 = New Global.System.Data.DataColumn("OSGreaterThan90", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOSGreaterThan90)
            Me.columnBILL_DATEOFSERVICE = New Global.System.Data.DataColumn("BILL_DATEOFSERVICE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DATEOFSERVICE)
            Me.columnOSCurrent.DefaultValue = CType(0, Decimal)
            Me.columnOSGreaterThan30.DefaultValue = CType(0, Decimal)
            Me.columnOSGreaterThan60.DefaultValue = CType(0, Decimal)
            Me.columnOSGreaterThan90.DefaultValue = CType(0, Decimal)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewDebtors_ListRow() As Debtors_ListRow
            Return CType(Me.NewRow, Debtors_ListRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Debtors_ListRow(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Debtors_ListRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Debtors_ListRowChangedEvent) Is Nothing) Then
                RaiseEvent Debtors_ListRowChanged(Me, New Debtors_ListRowChangeEvent(CType(e.Row, Debtors_ListRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Debtors_ListRowChangingEvent) Is Nothing) Then
                RaiseEvent Debtors_ListRowChanging(Me, New Debtors_ListRowChangeEvent(CType(e.Row, Debtors_ListRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Debtors_ListRowDeletedEvent) Is Nothing) Then
                RaiseEvent Debtors_ListRowDeleted(Me, New Debtors_ListRowChangeEvent(CType(e.Row, Debtors_ListRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Debtors_ListRowDeletingEvent) Is Nothing) Then
                RaiseEvent Debtors_ListRowDeleting(Me, New Debtors_ListRowChangeEvent(CType(e.Row, Debtors_ListRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveDebtors_ListRow(ByVal row As Debtors_ListRow)
            Me.Rows.Remove(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSMyReports = New DSMyReports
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
            attribute2.FixedValue = "Debtors_ListDataTable"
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
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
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
    <Global.System.Serializable(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class Debtors_AccountSummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnCode As Global.System.Data.DataColumn

        Private columnProvider As Global.System.Data.DataColumn

        Private columnPvt As Global.System.Data.DataColumn

        Private columnBB As Global.System.Data.DataColumn

        Private columnDVA As Global.System.Data.DataColumn

        Private columnTotal As Global.System.Data.DataColumn

        Private columnSubTotal As Global.System.Data.DataColumn

        Private columnGST As Global.System.Data.DataColumn

        Private columnIMC As Global.System.Data.DataColumn

        Private columnAgency As Global.System.Data.DataColumn

        Private columnWorkcover As Global.System.Data.DataColumn

        Private columnMedicareTotal As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "Debtors_AccountSummary"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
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
            Me.InitVars()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property CodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCode
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ProviderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProvider
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PvtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPvt
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBB
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDVA
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property TotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotal
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property SubTotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubTotal
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property IMCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMC
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property AgencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAgency
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property WorkcoverColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWorkcover
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property MedicareTotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMedicareTotal
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As Debtors_AccountSummaryRow
            Get
                Return CType(Me.Rows(index), Debtors_AccountSummaryRow)
            End Get
        End Property

        Public Event Debtors_AccountSummaryRowChanging As Debtors_AccountSummaryRowChangeEventHandler

        Public Event Debtors_AccountSummaryRowChanged As Debtors_AccountSummaryRowChangeEventHandler

        Public Event Debtors_AccountSummaryRowDeleting As Debtors_AccountSummaryRowChangeEventHandler

        Public Event Debtors_AccountSummaryRowDeleted As Debtors_AccountSummaryRowChangeEventHandler

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddDebtors_AccountSummaryRow(ByVal row As Debtors_AccountSummaryRow)
            Me.Rows.Add(row)
        End Sub

    End Class

End Class
