Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Medicare_ListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event Medicare_ListRowChanging As Medicare_ListRowChangeEventHandler
        
        Public Event Medicare_ListRowChanged As Medicare_ListRowChangeEventHandler
        
        Public Event Medicare_ListRowDeleting As Medicare_ListRowChangeEventHandler
        
        Public Event Medicare_ListRowDeleted As Medicare_ListRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property COUNTNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_SRVG_PROVNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_SRVG_PROVNO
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Medicare_ListRow
            Get
                Return CType(Me.Rows(index),Medicare_ListRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddMedicare_ListRow(ByVal row As Medicare_ListRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddMedicare_ListRow(ByVal HCLMD_SETTLED_DT As Date, ByVal HCLMD_PAY_RUN_NUM As String, ByVal HCLMD_PAY_BANK_ACC_NAME As String, ByVal HCLMD_PAY_BSB_CODE As String, ByVal HCLMD_PAY_BANK_ACC_NUM As String, ByVal CHARGE_AMT As Decimal, ByVal BENEFIT_AMT As Decimal, ByVal COUNTNo As Decimal, ByVal HCLMD_SRVG_PROVNO As String) As Medicare_ListRow
            Dim rowMedicare_ListRow As Medicare_ListRow = CType(Me.NewRow,Medicare_ListRow)
            Dim columnValuesArray() As Object = New Object() {HCLMD_SETTLED_DT, HCLMD_PAY_RUN_NUM, HCLMD_PAY_BANK_ACC_NAME, HCLMD_PAY_BSB_CODE, HCLMD_PAY_BANK_ACC_NUM, CHARGE_AMT, BENEFIT_AMT, COUNTNo, HCLMD_SRVG_PROVNO}
            rowMedicare_ListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowMedicare_ListRow)
            Return rowMedicare_ListRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Medicare_ListDataTable = CType(MyBase.Clone,Medicare_ListDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Medicare_ListDataTable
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
            Me.columnHCLMD_SRVG_PROVNO = MyBase.Columns("HCLMD_SRVG_PROVNO")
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
            Me.columnHCLMD_SRVG_PROVNO = New Global.System.Data.DataColumn("HCLMD_SRVG_PROVNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_SRVG_PROVNO)
            Me.columnHCLMD_SRVG_PROVNO.DefaultValue = CType("",String)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewMedicare_ListRow() As Medicare_ListRow
            Return CType(Me.NewRow,Medicare_ListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Medicare_ListRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Medicare_ListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Medicare_ListRowChangedEvent) Is Nothing) Then
                RaiseEvent Medicare_ListRowChanged(Me, New Medicare_ListRowChangeEvent(CType(e.Row,Medicare_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Medicare_ListRowChangingEvent) Is Nothing) Then
                RaiseEvent Medicare_ListRowChanging(Me, New Medicare_ListRowChangeEvent(CType(e.Row,Medicare_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Medicare_ListRowDeletedEvent) Is Nothing) Then
                RaiseEvent Medicare_ListRowDeleted(Me, New Medicare_ListRowChangeEvent(CType(e.Row,Medicare_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Medicare_ListRowDeletingEvent) Is Nothing) Then
                RaiseEvent Medicare_ListRowDeleting(Me, New Medicare_ListRowChangeEvent(CType(e.Row,Medicare_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveMedicare_ListRow(ByVal row As Medicare_ListRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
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
            attribute2.FixedValue = "Medicare_ListDataTable"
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
    Partial Public Class Banking_ListDataTable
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Banking_List"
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAYMENT_RCVD_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_RCVD_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_GENRMSGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_GENRMSG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKD_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKD_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKC_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DT_OPENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDT_OPEN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DT_CLOSEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDT_CLOSE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BANK_CLOSENOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANK_CLOSENO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKC_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKC_BSBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_BSB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKC_ACCNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_ACCNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BKC_ACCNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBKC_ACCNAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Banking_ListRow
            Get
                Return CType(Me.Rows(index),Banking_ListRow)
            End Get
        End Property
        
        Public Event Banking_ListRowChanging As Banking_ListRowChangeEventHandler
        
        Public Event Banking_ListRowChanged As Banking_ListRowChangeEventHandler
        
        Public Event Banking_ListRowDeleting As Banking_ListRowChangeEventHandler
        
        Public Event Banking_ListRowDeleted As Banking_ListRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBanking_ListRow(ByVal row As Banking_ListRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBanking_ListRow(ByVal DocName As String, _
                    ByVal BKD_PAYTYPE As String, _
                    ByVal BKD_PAYMENT As Decimal, _
                    ByVal PAYMENT_DATE As Date, _
                    ByVal BILL_INVOICE_NO As String, _
                    ByVal PAYMENT_RECEIPT_NO As String, _
                    ByVal PATIENT_NAME As String, _
                    ByVal PAYMENT_RCVD_DATE As Date, _
                    ByVal BKD_GENRMSG As String, _
                    ByVal BKD_GST As Decimal, _
                    ByVal BKC_CODE As String, _
                    ByVal DT_OPEN As Date, _
                    ByVal DT_CLOSE As Date, _
                    ByVal BANK_CLOSENO As Integer, _
                    ByVal BKC_NAME As String, _
                    ByVal BKC_BSB As String, _
                    ByVal BKC_ACCNO As String, _
                    ByVal BKC_ACCNAME As String) As Banking_ListRow
            Dim rowBanking_ListRow As Banking_ListRow = CType(Me.NewRow,Banking_ListRow)
            Dim columnValuesArray() As Object = New Object() {DocName, BKD_PAYTYPE, BKD_PAYMENT, PAYMENT_DATE, BILL_INVOICE_NO, PAYMENT_RECEIPT_NO, PATIENT_NAME, PAYMENT_RCVD_DATE, BKD_GENRMSG, BKD_GST, BKC_CODE, DT_OPEN, DT_CLOSE, BANK_CLOSENO, BKC_NAME, BKC_BSB, BKC_ACCNO, BKC_ACCNAME}
            rowBanking_ListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBanking_ListRow)
            Return rowBanking_ListRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Banking_ListDataTable = CType(MyBase.Clone,Banking_ListDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Banking_ListDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnDocName = MyBase.Columns("DocName")
            Me.columnBKD_PAYTYPE = MyBase.Columns("BKD_PAYTYPE")
            Me.columnBKD_PAYMENT = MyBase.Columns("BKD_PAYMENT")
            Me.columnPAYMENT_DATE = MyBase.Columns("PAYMENT_DATE")
            Me.columnBILL_INVOICE_NO = MyBase.Columns("BILL_INVOICE_NO")
            Me.columnPAYMENT_RECEIPT_NO = MyBase.Columns("PAYMENT_RECEIPT_NO")
            Me.columnPATIENT_NAME = MyBase.Columns("PATIENT_NAME")
            Me.columnPAYMENT_RCVD_DATE = MyBase.Columns("PAYMENT_RCVD_DATE")
            Me.columnBKD_GENRMSG = MyBase.Columns("BKD_GENRMSG")
            Me.columnBKD_GST = MyBase.Columns("BKD_GST")
            Me.columnBKC_CODE = MyBase.Columns("BKC_CODE")
            Me.columnDT_OPEN = MyBase.Columns("DT_OPEN")
            Me.columnDT_CLOSE = MyBase.Columns("DT_CLOSE")
            Me.columnBANK_CLOSENO = MyBase.Columns("BANK_CLOSENO")
            Me.columnBKC_NAME = MyBase.Columns("BKC_NAME")
            Me.columnBKC_BSB = MyBase.Columns("BKC_BSB")
            Me.columnBKC_ACCNO = MyBase.Columns("BKC_ACCNO")
            Me.columnBKC_ACCNAME = MyBase.Columns("BKC_ACCNAME")
        End Sub
        
    End Class
    
End Class
