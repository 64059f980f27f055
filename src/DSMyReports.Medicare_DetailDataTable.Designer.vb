Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ProviderFinancialAgreementsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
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
            attribute2.FixedValue = "ProviderFinancialAgreementsDataTable"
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
    Partial Public Class Medicare_DetailDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnCLAIM_ID As Global.System.Data.DataColumn
        
        Private columnCLAIM_PMS_CLAIM_ID As Global.System.Data.DataColumn
        
        Private columnCLAIM_PAYEE_PROVIDER_NUM As Global.System.Data.DataColumn
        
        Private columnCLAIM_DATE_OF_TRANSMISSION As Global.System.Data.DataColumn
        
        Private columnCLAIM_TIME_OF_TRANSMISSION As Global.System.Data.DataColumn
        
        Private columnCLAIM_SERVICING_PROVIDER_NUM As Global.System.Data.DataColumn
        
        Private columnCLAIM_B_S_B_CODE As Global.System.Data.DataColumn
        
        Private columnCLAIM_BANK_ACCOUNT_NUM As Global.System.Data.DataColumn
        
        Private columnCLAIM_BANK_ACCOUNT_NAME As Global.System.Data.DataColumn
        
        Private columnCLAIM_CLAIM_DATE As Global.System.Data.DataColumn
        
        Private columnCLAIM_CLAIM_BENEFIT_PAID As Global.System.Data.DataColumn
        
        Private columnCLAIM_DEPOSIT_AMOUNT As Global.System.Data.DataColumn
        
        Private columnCLAIM_PAYMENT_RUN_DATE As Global.System.Data.DataColumn
        
        Private columnCLAIM_PAYMENT_RUN_NUM As Global.System.Data.DataColumn
        
        Private columnProvider_Name As Global.System.Data.DataColumn
        
        Private columnPatient_Name As Global.System.Data.DataColumn
        
        Private columnBank_No As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Medicare_Detail"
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
        Public ReadOnly Property CLAIM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_PMS_CLAIM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_PMS_CLAIM_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_PAYEE_PROVIDER_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_PAYEE_PROVIDER_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_DATE_OF_TRANSMISSIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_DATE_OF_TRANSMISSION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_TIME_OF_TRANSMISSIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_TIME_OF_TRANSMISSION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_SERVICING_PROVIDER_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_SERVICING_PROVIDER_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_B_S_B_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_B_S_B_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_BANK_ACCOUNT_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_BANK_ACCOUNT_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_BANK_ACCOUNT_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_BANK_ACCOUNT_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_CLAIM_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_CLAIM_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_CLAIM_BENEFIT_PAIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_CLAIM_BENEFIT_PAID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_DEPOSIT_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_DEPOSIT_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_PAYMENT_RUN_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_PAYMENT_RUN_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CLAIM_PAYMENT_RUN_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCLAIM_PAYMENT_RUN_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Provider_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProvider_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Patient_NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPatient_Name
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bank_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBank_No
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Medicare_DetailRow
            Get
                Return CType(Me.Rows(index),Medicare_DetailRow)
            End Get
        End Property
        
        Public Event Medicare_DetailRowChanging As Medicare_DetailRowChangeEventHandler
        
        Public Event Medicare_DetailRowChanged As Medicare_DetailRowChangeEventHandler
        
        Public Event Medicare_DetailRowDeleting As Medicare_DetailRowChangeEventHandler
        
        Public Event Medicare_DetailRowDeleted As Medicare_DetailRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddMedicare_DetailRow(ByVal row As Medicare_DetailRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddMedicare_DetailRow( _
                    ByVal CLAIM_ID As Integer,  _
                    ByVal CLAIM_PMS_CLAIM_ID As String,  _
                    ByVal CLAIM_PAYEE_PROVIDER_NUM As String,  _
                    ByVal CLAIM_DATE_OF_TRANSMISSION As Date,  _
                    ByVal CLAIM_TIME_OF_TRANSMISSION As Date,  _
                    ByVal CLAIM_SERVICING_PROVIDER_NUM As String,  _
                    ByVal CLAIM_B_S_B_CODE As String,  _
                    ByVal CLAIM_BANK_ACCOUNT_NUM As String,  _
                    ByVal CLAIM_BANK_ACCOUNT_NAME As String,  _
                    ByVal CLAIM_CLAIM_DATE As Date,  _
                    ByVal CLAIM_CLAIM_BENEFIT_PAID As Decimal,  _
                    ByVal CLAIM_DEPOSIT_AMOUNT As Decimal,  _
                    ByVal CLAIM_PAYMENT_RUN_DATE As Date,  _
                    ByVal CLAIM_PAYMENT_RUN_NUM As String,  _
                    ByVal Provider_Name As String,  _
                    ByVal Patient_Name As String,  _
                    ByVal Bank_No As String) As Medicare_DetailRow
            Dim rowMedicare_DetailRow As Medicare_DetailRow = CType(Me.NewRow,Medicare_DetailRow)
            Dim columnValuesArray() As Object = New Object() {CLAIM_ID, CLAIM_PMS_CLAIM_ID, CLAIM_PAYEE_PROVIDER_NUM, CLAIM_DATE_OF_TRANSMISSION, CLAIM_TIME_OF_TRANSMISSION, CLAIM_SERVICING_PROVIDER_NUM, CLAIM_B_S_B_CODE, CLAIM_BANK_ACCOUNT_NUM, CLAIM_BANK_ACCOUNT_NAME, CLAIM_CLAIM_DATE, CLAIM_CLAIM_BENEFIT_PAID, CLAIM_DEPOSIT_AMOUNT, CLAIM_PAYMENT_RUN_DATE, CLAIM_PAYMENT_RUN_NUM, Provider_Name, Patient_Name, Bank_No}
            rowMedicare_DetailRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMedicare_DetailRow)
            Return rowMedicare_DetailRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Medicare_DetailDataTable = CType(MyBase.Clone,Medicare_DetailDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Medicare_DetailDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnCLAIM_ID = MyBase.Columns("CLAIM_ID")
            Me.columnCLAIM_PMS_CLAIM_ID = MyBase.Columns("CLAIM_PMS_CLAIM_ID")
            Me.columnCLAIM_PAYEE_PROVIDER_NUM = MyBase.Columns("CLAIM_PAYEE_PROVIDER_NUM")
            Me.columnCLAIM_DATE_OF_TRANSMISSION = MyBase.Columns("CLAIM_DATE_OF_TRANSMISSION")
            Me.columnCLAIM_TIME_OF_TRANSMISSION = MyBase.Columns("CLAIM_TIME_OF_TRANSMISSION")
            Me.columnCLAIM_SERVICING_PROVIDER_NUM = MyBase.Columns("CLAIM_SERVICING_PROVIDER_NUM")
            Me.columnCLAIM_B_S_B_CODE = MyBase.Columns("CLAIM_B_S_B_CODE")
            Me.columnCLAIM_BANK_ACCOUNT_NUM = MyBase.Columns("CLAIM_BANK_ACCOUNT_NUM")
            Me.columnCLAIM_BANK_ACCOUNT_NAME = MyBase.Columns("CLAIM_BANK_ACCOUNT_NAME")
            Me.columnCLAIM_CLAIM_DATE = MyBase.Columns("CLAIM_CLAIM_DATE")
            Me.columnCLAIM_CLAIM_BENEFIT_PAID = MyBase.Columns("CLAIM_CLAIM_BENEFIT_PAID")
            Me.columnCLAIM_DEPOSIT_AMOUNT = MyBase.Columns("CLAIM_DEPOSIT_AMOUNT")
            Me.columnCLAIM_PAYMENT_RUN_DATE = MyBase.Columns("CLAIM_PAYMENT_RUN_DATE")
            Me.columnCLAIM_PAYMENT_RUN_NUM = MyBase.Columns("CLAIM_PAYMENT_RUN_NUM")
            Me.columnProvider_Name = MyBase.Columns("Provider_Name")
            Me.columnPatient_Name = MyBase.Columns("Patient_Name")
            Me.columnBank_No = MyBase.Columns("Bank_No")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnCLAIM_ID = New Global.System.Data.DataColumn("CLAIM_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_ID)
            Me.columnCLAIM_PMS_CLAIM_ID = New Global.System.Data.DataColumn("CLAIM_PMS_CLAIM_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_PMS_CLAIM_ID)
            Me.columnCLAIM_PAYEE_PROVIDER_NUM = New Global.System.Data.DataColumn("CLAIM_PAYEE_PROVIDER_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_PAYEE_PROVIDER_NUM)
            Me.columnCLAIM_DATE_OF_TRANSMISSION = New Global.System.Data.DataColumn("CLAIM_DATE_OF_TRANSMISSION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_DATE_OF_TRANSMISSION)
            Me.columnCLAIM_TIME_OF_TRANSMISSION = New Global.System.Data.DataColumn("CLAIM_TIME_OF_TRANSMISSION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_TIME_OF_TRANSMISSION)
            Me.columnCLAIM_SERVICING_PROVIDER_NUM = New Global.System.Data.DataColumn("CLAIM_SERVICING_PROVIDER_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_SERVICING_PROVIDER_NUM)
            Me.columnCLAIM_B_S_B_CODE = New Global.System.Data.DataColumn("CLAIM_B_S_B_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_B_S_B_CODE)
            Me.columnCLAIM_BANK_ACCOUNT_NUM = New Global.System.Data.DataColumn("CLAIM_BANK_ACCOUNT_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_BANK_ACCOUNT_NUM)
            Me.columnCLAIM_BANK_ACCOUNT_NAME = New Global.System.Data.DataColumn("CLAIM_BANK_ACCOUNT_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_BANK_ACCOUNT_NAME)
            Me.columnCLAIM_CLAIM_DATE = New Global.System.Data.DataColumn("CLAIM_CLAIM_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_CLAIM_DATE)
            Me.columnCLAIM_CLAIM_BENEFIT_PAID = New Global.System.Data.DataColumn("CLAIM_CLAIM_BENEFIT_PAID", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_CLAIM_BENEFIT_PAID)
            Me.columnCLAIM_DEPOSIT_AMOUNT = New Global.System.Data.DataColumn("CLAIM_DEPOSIT_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_DEPOSIT_AMOUNT)
            Me.columnCLAIM_PAYMENT_RUN_DATE = New Global.System.Data.DataColumn("CLAIM_PAYMENT_RUN_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_PAYMENT_RUN_DATE)
            Me.columnCLAIM_PAYMENT_RUN_NUM = New Global.System.Data.DataColumn("CLAIM_PAYMENT_RUN_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCLAIM_PAYMENT_RUN_NUM)
            Me.columnProvider_Name = New Global.System.Data.DataColumn("Provider_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProvider_Name)
            Me.columnPatient_Name = New Global.System.Data.DataColumn("Patient_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPatient_Name)
            Me.columnBank_No = New Global.System.Data.DataColumn("Bank_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBank_No)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewMedicare_DetailRow() As Medicare_DetailRow
            Return CType(Me.NewRow,Medicare_DetailRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Medicare_DetailRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Medicare_DetailRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Medicare_DetailRowChangedEvent) Is Nothing) Then
                RaiseEvent Medicare_DetailRowChanged(Me, New Medicare_DetailRowChangeEvent(CType(e.Row,Medicare_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Medicare_DetailRowChangingEvent) Is Nothing) Then
                RaiseEvent Medicare_DetailRowChanging(Me, New Medicare_DetailRowChangeEvent(CType(e.Row,Medicare_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Medicare_DetailRowDeletedEvent) Is Nothing) Then
                RaiseEvent Medicare_DetailRowDeleted(Me, New Medicare_DetailRowChangeEvent(CType(e.Row,Medicare_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Medicare_DetailRowDeletingEvent) Is Nothing) Then
                RaiseEvent Medicare_DetailRowDeleting(Me, New Medicare_DetailRowChangeEvent(CType(e.Row,Medicare_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveMedicare_DetailRow(ByVal row As Medicare_DetailRow)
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
            attribute2.FixedValue = "Medicare_DetailDataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BP_ListRow
        Inherits Global.System.Data.DataRow
        
        Private tableBP_List As BP_ListDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBP_List = CType(Me.Table,BP_ListDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property HCLMD_TBL_REF() As String
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.HCLMD_TBL_REFColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HCLMD_TBL_REF' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.HCLMD_TBL_REFColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableBP_List.IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'BP_List' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBP_List.IDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
