Option Strict Off
Option Explicit On

Partial Public Class DSTransaction
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SummaryDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSTransaction = New DSTransaction()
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
            attribute2.FixedValue = "SummaryDataTable"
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
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class HICPaymentsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnHCLMD_SETTLED_DT As Global.System.Data.DataColumn
        
        Private columnHCLMD_PAY_RUN_NUM As Global.System.Data.DataColumn
        
        Private columnHCLMD_PAY_BANK_ACC_NAME As Global.System.Data.DataColumn
        
        Private columnHCLMD_PAY_BSB_CODE As Global.System.Data.DataColumn
        
        Private columnHCLMD_PAY_BANK_ACC_NUM As Global.System.Data.DataColumn
        
        Private columnCHARGE_AMT As Global.System.Data.DataColumn
        
        Private columnBENEFIT_AMT As Global.System.Data.DataColumn
        
        Private columnCOUNTNo As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "HICPayments"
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
        Public ReadOnly Property HCLMD_SETTLED_DTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_SETTLED_DT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PAY_RUN_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_RUN_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PAY_BANK_ACC_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_BANK_ACC_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PAY_BSB_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_BSB_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PAY_BANK_ACC_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_BANK_ACC_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHARGE_AMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHARGE_AMT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BENEFIT_AMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBENEFIT_AMT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property COUNTNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTNo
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As HICPaymentsRow
            Get
                Return CType(Me.Rows(index),HICPaymentsRow)
            End Get
        End Property
        
        Public Event HICPaymentsRowChanging As HICPaymentsRowChangeEventHandler
        
        Public Event HICPaymentsRowChanged As HICPaymentsRowChangeEventHandler
        
        Public Event HICPaymentsRowDeleting As HICPaymentsRowChangeEventHandler
        
        Public Event HICPaymentsRowDeleted As HICPaymentsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddHICPaymentsRow(ByVal row As HICPaymentsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddHICPaymentsRow(ByVal HCLMD_SETTLED_DT As Date, ByVal HCLMD_PAY_RUN_NUM As String, ByVal HCLMD_PAY_BANK_ACC_NAME As String, ByVal HCLMD_PAY_BSB_CODE As String, ByVal HCLMD_PAY_BANK_ACC_NUM As String, ByVal CHARGE_AMT As Decimal, ByVal BENEFIT_AMT As Decimal, ByVal COUNTNo As Decimal) As HICPaymentsRow
            Dim rowHICPaymentsRow As HICPaymentsRow = CType(Me.NewRow,HICPaymentsRow)
            Dim columnValuesArray() As Object = New Object() {HCLMD_SETTLED_DT, HCLMD_PAY_RUN_NUM, HCLMD_PAY_BANK_ACC_NAME, HCLMD_PAY_BSB_CODE, HCLMD_PAY_BANK_ACC_NUM, CHARGE_AMT, BENEFIT_AMT, COUNTNo}
            rowHICPaymentsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowHICPaymentsRow)
            Return rowHICPaymentsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As HICPaymentsDataTable = CType(MyBase.Clone,HICPaymentsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New HICPaymentsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnHCLMD_SETTLED_DT = MyBase.Columns("HCLMD_SETTLED_DT")
            Me.columnHCLMD_PAY_RUN_NUM = MyBase.Columns("HCLMD_PAY_RUN_NUM")
            Me.columnHCLMD_PAY_BANK_ACC_NAME = MyBase.Columns("HCLMD_PAY_BANK_ACC_NAME")
            Me.columnHCLMD_PAY_BSB_CODE = MyBase.Columns("HCLMD_PAY_BSB_CODE")
            Me.columnHCLMD_PAY_BANK_ACC_NUM = MyBase.Columns("HCLMD_PAY_BANK_ACC_NUM")
            Me.columnCHARGE_AMT = MyBase.Columns("CHARGE_AMT")
            Me.columnBENEFIT_AMT = MyBase.Columns("BENEFIT_AMT")
            Me.columnCOUNTNo = MyBase.Columns("COUNTNo")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnHCLMD_SETTLED_DT = New Global.System.Data.DataColumn("HCLMD_SETTLED_DT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_SETTLED_DT)
            Me.columnHCLMD_PAY_RUN_NUM = New Global.System.Data.DataColumn("HCLMD_PAY_RUN_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_RUN_NUM)
            Me.columnHCLMD_PAY_BANK_ACC_NAME = New Global.System.Data.DataColumn("HCLMD_PAY_BANK_ACC_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_BANK_ACC_NAME)
            Me.columnHCLMD_PAY_BSB_CODE = New Global.System.Data.DataColumn("HCLMD_PAY_BSB_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_BSB_CODE)
            Me.columnHCLMD_PAY_BANK_ACC_NUM = New Global.System.Data.DataColumn("HCLMD_PAY_BANK_ACC_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_BANK_ACC_NUM)
            Me.columnCHARGE_AMT = New Global.System.Data.DataColumn("CHARGE_AMT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHARGE_AMT)
            Me.columnBENEFIT_AMT = New Global.System.Data.DataColumn("BENEFIT_AMT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBENEFIT_AMT)
            Me.columnCOUNTNo = New Global.System.Data.DataColumn("COUNTNo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTNo)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewHICPaymentsRow() As HICPaymentsRow
            Return CType(Me.NewRow,HICPaymentsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New HICPaymentsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(HICPaymentsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.HICPaymentsRowChangedEvent) Is Nothing) Then
                RaiseEvent HICPaymentsRowChanged(Me, New HICPaymentsRowChangeEvent(CType(e.Row,HICPaymentsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.HICPaymentsRowChangingEvent) Is Nothing) Then
                RaiseEvent HICPaymentsRowChanging(Me, New HICPaymentsRowChangeEvent(CType(e.Row,HICPaymentsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.HICPaymentsRowDeletedEvent) Is Nothing) Then
                RaiseEvent HICPaymentsRowDeleted(Me, New HICPaymentsRowChangeEvent(CType(e.Row,HICPaymentsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.HICPaymentsRowDeletingEvent) Is Nothing) Then
                RaiseEvent HICPaymentsRowDeleting(Me, New HICPaymentsRowChangeEvent(CType(e.Row,HICPaymentsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveHICPaymentsRow(ByVal row As HICPaymentsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSTransaction = New DSTransaction()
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
            attribute2.FixedValue = "HICPaymentsDataTable"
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
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class BankingDetailsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnDocName As Global.System.Data.DataColumn
        
        Private columnBKD_PAYTYPE As Global.System.Data.DataColumn
        
        Private columnBKD_PAYMENT As Global.System.Data.DataColumn
        
        Private columnPAYMENT_DATE As Global.System.Data.DataColumn
        
        Private columnBKD_CHEQUEBSB As Global.System.Data.DataColumn
        
        Private columnBKD_CHEQUEACCNO As Global.System.Data.DataColumn
        
        Private columnBILL_INVOICE_NO As Global.System.Data.DataColumn
        
        Private columnPAYMENT_RECEIPT_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_NAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "BankingDetails"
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
        Public ReadOnly Property DocNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDocName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_PAYTYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_PAYTYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_PAYMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_PAYMENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAYMENT_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_CHEQUEBSBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_CHEQUEBSB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_CHEQUEACCNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_CHEQUEACCNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_INVOICE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_INVOICE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAYMENT_RECEIPT_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_RECEIPT_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_NAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As BankingDetailsRow
            Get
                Return CType(Me.Rows(index),BankingDetailsRow)
            End Get
        End Property
        
        Public Event BankingDetailsRowChanging As BankingDetailsRowChangeEventHandler
        
        Public Event BankingDetailsRowChanged As BankingDetailsRowChangeEventHandler
        
        Public Event BankingDetailsRowDeleting As BankingDetailsRowChangeEventHandler
        
        Public Event BankingDetailsRowDeleted As BankingDetailsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBankingDetailsRow(ByVal row As BankingDetailsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBankingDetailsRow(ByVal DocName As String, ByVal BKD_PAYTYPE As String, ByVal BKD_PAYMENT As Decimal, ByVal PAYMENT_DATE As Date, ByVal BKD_CHEQUEBSB As String, ByVal BKD_CHEQUEACCNO As String, ByVal BILL_INVOICE_NO As String, ByVal PAYMENT_RECEIPT_NO As String, ByVal PATIENT_NAME As String) As BankingDetailsRow
            Dim rowBankingDetailsRow As BankingDetailsRow = CType(Me.NewRow,BankingDetailsRow)
            Dim columnValuesArray() As Object = New Object() {DocName, BKD_PAYTYPE, BKD_PAYMENT, PAYMENT_DATE, BKD_CHEQUEBSB, BKD_CHEQUEACCNO, BILL_INVOICE_NO, PAYMENT_RECEIPT_NO, PATIENT_NAME}
            rowBankingDetailsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBankingDetailsRow)
            Return rowBankingDetailsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BankingDetailsDataTable = CType(MyBase.Clone,BankingDetailsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BankingDetailsDataTable()
        End Function
        
    End Class
    
End Class
