Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet

    Partial Public Class ServiceAnalysisDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
            attribute2.FixedValue = "ServiceAnalysisDataTable"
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
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"), _
     Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Public Class AppointmentWtgDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnPATIENT_FILE_NUMBER As Global.System.Data.DataColumn

        Private columnPATNAME As Global.System.Data.DataColumn

        Private columnAPPOINTMENT_FOR_DATE As Global.System.Data.DataColumn

        Private columnAPPOINTMENT_FOR_TIME_FROM As Global.System.Data.DataColumn

        Private columnAPPOINTMENT_ARRIVAL_TIME As Global.System.Data.DataColumn

        Private columnAPPOINTMENT_SEENTIME As Global.System.Data.DataColumn

        Private columnAPPOINTMENT_DOCTOR_CODE As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "AppointmentWtg"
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
        Public ReadOnly Property PATIENT_FILE_NUMBERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FILE_NUMBER
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property APPOINTMENT_FOR_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAPPOINTMENT_FOR_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property APPOINTMENT_FOR_TIME_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAPPOINTMENT_FOR_TIME_FROM
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property APPOINTMENT_ARRIVAL_TIMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAPPOINTMENT_ARRIVAL_TIME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property APPOINTMENT_SEENTIMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAPPOINTMENT_SEENTIME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property APPOINTMENT_DOCTOR_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAPPOINTMENT_DOCTOR_CODE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As AppointmentWtgRow
            Get
                Return CType(Me.Rows(index), AppointmentWtgRow)
            End Get
        End Property

        Public Event AppointmentWtgRowChanging As AppointmentWtgRowChangeEventHandler

        Public Event AppointmentWtgRowChanged As AppointmentWtgRowChangeEventHandler

        Public Event AppointmentWtgRowDeleting As AppointmentWtgRowChangeEventHandler

        Public Event AppointmentWtgRowDeleted As AppointmentWtgRowChangeEventHandler

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddAppointmentWtgRow(ByVal row As AppointmentWtgRow)
            Me.Rows.Add(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddAppointmentWtgRow(ByVal PATIENT_FILE_NUMBER As String, ByVal PATNAME As String, ByVal APPOINTMENT_FOR_DATE As Date, ByVal APPOINTMENT_FOR_TIME_FROM As Date, ByVal APPOINTMENT_ARRIVAL_TIME As Date, ByVal APPOINTMENT_SEENTIME As Date, ByVal APPOINTMENT_DOCTOR_CODE As String) As AppointmentWtgRow
            Dim rowAppointmentWtgRow As AppointmentWtgRow = CType(Me.NewRow, AppointmentWtgRow)
            Dim columnValuesArray() As Object = New Object() {PATIENT_FILE_NUMBER, PATNAME, APPOINTMENT_FOR_DATE, APPOINTMENT_FOR_TIME_FROM, APPOINTMENT_ARRIVAL_TIME, APPOINTMENT_SEENTIME, APPOINTMENT_DOCTOR_CODE}
            rowAppointmentWtgRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAppointmentWtgRow)
            Return rowAppointmentWtgRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AppointmentWtgDataTable = CType(MyBase.Clone, AppointmentWtgDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AppointmentWtgDataTable()
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnPATIENT_FILE_NUMBER = MyBase.Columns("PATIENT_FILE_NUMBER")
            Me.columnPATNAME = MyBase.Columns("PATNAME")
            Me.columnAPPOINTMENT_FOR_DATE = MyBase.Columns("APPOINTMENT_FOR_DATE")
            Me.columnAPPOINTMENT_FOR_TIME_FROM = MyBase.Columns("APPOINTMENT_FOR_TIME_FROM")
            Me.columnAPPOINTMENT_ARRIVAL_TIME = MyBase.Columns("APPOINTMENT_ARRIVAL_TIME")
            Me.columnAPPOINTMENT_SEENTIME = MyBase.Columns("APPOINTMENT_SEENTIME")
            Me.columnAPPOINTMENT_DOCTOR_CODE = MyBase.Columns("APPOINTMENT_DOCTOR_CODE")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnPATIENT_FILE_NUMBER = New Global.System.Data.DataColumn("PATIENT_FILE_NUMBER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_FILE_NUMBER)
            Me.columnPATNAME = New Global.System.Data.DataColumn("PATNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATNAME)
            Me.columnAPPOINTMENT_FOR_DATE = New Global.System.Data.DataColumn("APPOINTMENT_FOR_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAPPOINTMENT_FOR_DATE)
            Me.columnAPPOINTMENT_FOR_TIME_FROM = New Global.System.Data.DataColumn("APPOINTMENT_FOR_TIME_FROM", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAPPOINTMENT_FOR_TIME_FROM)
            Me.columnAPPOINTMENT_ARRIVAL_TIME = New Global.System.Data.DataColumn("APPOINTMENT_ARRIVAL_TIME", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAPPOINTMENT_ARRIVAL_TIME)
            Me.columnAPPOINTMENT_SEENTIME = New Global.System.Data.DataColumn("APPOINTMENT_SEENTIME", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAPPOINTMENT_SEENTIME)
            Me.columnAPPOINTMENT_DOCTOR_CODE = New Global.System.Data.DataColumn("APPOINTMENT_DOCTOR_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAPPOINTMENT_DOCTOR_CODE)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewAppointmentWtgRow() As AppointmentWtgRow
            Return CType(Me.NewRow, AppointmentWtgRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AppointmentWtgRow(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AppointmentWtgRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AppointmentWtgRowChangedEvent) Is Nothing) Then
                RaiseEvent AppointmentWtgRowChanged(Me, New AppointmentWtgRowChangeEvent(CType(e.Row, AppointmentWtgRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AppointmentWtgRowChangingEvent) Is Nothing) Then
                RaiseEvent AppointmentWtgRowChanging(Me, New AppointmentWtgRowChangeEvent(CType(e.Row, AppointmentWtgRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AppointmentWtgRowDeletedEvent) Is Nothing) Then
                RaiseEvent AppointmentWtgRowDeleted(Me, New AppointmentWtgRowChangeEvent(CType(e.Row, AppointmentWtgRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AppointmentWtgRowDeletingEvent) Is Nothing) Then
                RaiseEvent AppointmentWtgRowDeleting(Me, New AppointmentWtgRowChangeEvent(CType(e.Row, AppointmentWtgRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveAppointmentWtgRow(ByVal row As AppointmentWtgRow)
            Me.Rows.Remove(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
            attribute2.FixedValue = "AppointmentWtgDataTable"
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
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"), _
     Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class Banking_ChequeListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnDocName As Global.System.Data.DataColumn

        Private columnBKD_PAYTYPE As Global.System.Data.DataColumn

        Private columnBKD_PAYMENT As Global.System.Data.DataColumn

        Private columnPAYMENT_DATE As Global.System.Data.DataColumn

        Private columnBILL_INVOICE_NO As Global.System.Data.DataColumn

        Private columnPAYMENT_RECEIPT_NO As Global.System.Data.DataColumn

        Private columnPATIENT_NAME As Global.System.Data.DataColumn

        Private columnPAYMENT_RCVD_DATE As Global.System.Data.DataColumn

        Private columnBKD_GENRMSG As Global.System.Data.DataColumn

        Private columnBKD_GST As Global.System.Data.DataColumn

        Private columnBKC_CODE As Global.System.Data.DataColumn

        Private columnDT_OPEN As Global.System.Data.DataColumn

        Private columnDT_CLOSE As Global.System.Data.DataColumn

        Private columnBANK_CLOSENO As Global.System.Data.DataColumn

        Private columnBKC_NAME As Global.System.Data.DataColumn

        Private columnBKC_BSB As Global.System.Data.DataColumn

        Private columnBKC_ACCNO As Global.System.Data.DataColumn

        Private columnBKC_ACCNAME As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "Banking_ChequeList"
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
        Public ReadOnly Property DocNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDocName
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKD_PAYTYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_PAYTYPE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKD_PAYMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_PAYMENT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PAYMENT_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILL_INVOICE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_INVOICE_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PAYMENT_RECEIPT_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_RECEIPT_NO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PAYMENT_RCVD_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_RCVD_DATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKD_GENRMSGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_GENRMSG
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKD_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_GST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKC_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_CODE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DT_OPENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDT_OPEN
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DT_CLOSEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDT_CLOSE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BANK_CLOSENOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANK_CLOSENO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKC_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_NAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKC_BSBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_BSB
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKC_ACCNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_ACCNO
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BKC_ACCNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_ACCNAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Banking_ChequeListRow
            Get
                Return CType(Me.Rows(index), Banking_ChequeListRow)
            End Get
        End Property

        Public Event Banking_ChequeListRowChanging As Banking_ChequeListRowChangeEventHandler

        Public Event Banking_ChequeListRowChanged As Banking_ChequeListRowChangeEventHandler

        Public Event Banking_ChequeListRowDeleting As Banking_ChequeListRowChangeEventHandler

        Public Event Banking_ChequeListRowDeleted As Banking_ChequeListRowChangeEventHandler

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddBanking_ChequeListRow(ByVal row As Banking_ChequeListRow)
            Me.Rows.Add(row)
        End Sub

    End Class

End Class
