Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Banking_ChequeListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddBanking_ChequeListRow( _
                    ByVal DocName As String,  _
                    ByVal BKD_PAYTYPE As String,  _
                    ByVal BKD_PAYMENT As Decimal,  _
                    ByVal PAYMENT_DATE As Date,  _
                    ByVal BILL_INVOICE_NO As String,  _
                    ByVal PAYMENT_RECEIPT_NO As String,  _
                    ByVal PATIENT_NAME As String,  _
                    ByVal PAYMENT_RCVD_DATE As Date,  _
                    ByVal BKD_GENRMSG As String,  _
                    ByVal BKD_GST As Decimal,  _
                    ByVal BKC_CODE As String,  _
                    ByVal DT_OPEN As Date,  _
                    ByVal DT_CLOSE As Date,  _
                    ByVal BANK_CLOSENO As Integer,  _
                    ByVal BKC_NAME As String,  _
                    ByVal BKC_BSB As String,  _
                    ByVal BKC_ACCNO As String,  _
                    ByVal BKC_ACCNAME As String) As Banking_ChequeListRow
            Dim rowBanking_ChequeListRow As Banking_ChequeListRow = CType(Me.NewRow,Banking_ChequeListRow)
            Dim columnValuesArray() As Object = New Object() {DocName, BKD_PAYTYPE, BKD_PAYMENT, PAYMENT_DATE, BILL_INVOICE_NO, PAYMENT_RECEIPT_NO, PATIENT_NAME, PAYMENT_RCVD_DATE, BKD_GENRMSG, BKD_GST, BKC_CODE, DT_OPEN, DT_CLOSE, BANK_CLOSENO, BKC_NAME, BKC_BSB, BKC_ACCNO, BKC_ACCNAME}
            rowBanking_ChequeListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBanking_ChequeListRow)
            Return rowBanking_ChequeListRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Banking_ChequeListDataTable = CType(MyBase.Clone,Banking_ChequeListDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Banking_ChequeListDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnDocName = New Global.System.Data.DataColumn("DocName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocName)
            Me.columnBKD_PAYTYPE = New Global.System.Data.DataColumn("BKD_PAYTYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKD_PAYTYPE)
            Me.columnBKD_PAYMENT = New Global.System.Data.DataColumn("BKD_PAYMENT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKD_PAYMENT)
            Me.columnPAYMENT_DATE = New Global.System.Data.DataColumn("PAYMENT_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_DATE)
            Me.columnBILL_INVOICE_NO = New Global.System.Data.DataColumn("BILL_INVOICE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_INVOICE_NO)
            Me.columnPAYMENT_RECEIPT_NO = New Global.System.Data.DataColumn("PAYMENT_RECEIPT_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_RECEIPT_NO)
            Me.columnPATIENT_NAME = New Global.System.Data.DataColumn("PATIENT_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_NAME)
            Me.columnPAYMENT_RCVD_DATE = New Global.System.Data.DataColumn("PAYMENT_RCVD_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_RCVD_DATE)
            Me.columnBKD_GENRMSG = New Global.System.Data.DataColumn("BKD_GENRMSG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKD_GENRMSG)
            Me.columnBKD_GST = New Global.System.Data.DataColumn("BKD_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKD_GST)
            Me.columnBKC_CODE = New Global.System.Data.DataColumn("BKC_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKC_CODE)
            Me.columnDT_OPEN = New Global.System.Data.DataColumn("DT_OPEN", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDT_OPEN)
            Me.columnDT_CLOSE = New Global.System.Data.DataColumn("DT_CLOSE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDT_CLOSE)
            Me.columnBANK_CLOSENO = New Global.System.Data.DataColumn("BANK_CLOSENO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANK_CLOSENO)
            Me.columnBKC_NAME = New Global.System.Data.DataColumn("BKC_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKC_NAME)
            Me.columnBKC_BSB = New Global.System.Data.DataColumn("BKC_BSB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKC_BSB)
            Me.columnBKC_ACCNO = New Global.System.Data.DataColumn("BKC_ACCNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKC_ACCNO)
            Me.columnBKC_ACCNAME = New Global.System.Data.DataColumn("BKC_ACCNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBKC_ACCNAME)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewBanking_ChequeListRow() As Banking_ChequeListRow
            Return CType(Me.NewRow,Banking_ChequeListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Banking_ChequeListRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Banking_ChequeListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Banking_ChequeListRowChangedEvent) Is Nothing) Then
                RaiseEvent Banking_ChequeListRowChanged(Me, New Banking_ChequeListRowChangeEvent(CType(e.Row,Banking_ChequeListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Banking_ChequeListRowChangingEvent) Is Nothing) Then
                RaiseEvent Banking_ChequeListRowChanging(Me, New Banking_ChequeListRowChangeEvent(CType(e.Row,Banking_ChequeListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Banking_ChequeListRowDeletedEvent) Is Nothing) Then
                RaiseEvent Banking_ChequeListRowDeleted(Me, New Banking_ChequeListRowChangeEvent(CType(e.Row,Banking_ChequeListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Banking_ChequeListRowDeletingEvent) Is Nothing) Then
                RaiseEvent Banking_ChequeListRowDeleting(Me, New Banking_ChequeListRowChangeEvent(CType(e.Row,Banking_ChequeListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveBanking_ChequeListRow(ByVal row As Banking_ChequeListRow)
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
            attribute2.FixedValue = "Banking_ChequeListDataTable"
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ProviderFinancialAgreementsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnHighestAmount As Global.System.Data.DataColumn
        
        Private columnHighestAmountStr As Global.System.Data.DataColumn
        
        Private columnFixedUnitStr As Global.System.Data.DataColumn
        
        Private columnFixedAmtStr As Global.System.Data.DataColumn
        
        Private columnNetFixedAmount As Global.System.Data.DataColumn
        
        Private columnPercentAmountStr As Global.System.Data.DataColumn
        
        Private columnGrossPercentAmount As Global.System.Data.DataColumn
        
        Private columnNetPercentAmount As Global.System.Data.DataColumn
        
        Private columnIsFixed As Global.System.Data.DataColumn
        
        Private columnIsPercent As Global.System.Data.DataColumn
        
        Private columnStaffName As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New
            Me.TableName = "ProviderFinancialAgreements"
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
        Public ReadOnly Property HighestAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHighestAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property HighestAmountStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHighestAmountStr
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property FixedUnitStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFixedUnitStr
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property FixedAmtStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFixedAmtStr
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NetFixedAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNetFixedAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PercentAmountStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPercentAmountStr
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property GrossPercentAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGrossPercentAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property NetPercentAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNetPercentAmount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property IsFixedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsFixed
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property IsPercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsPercent
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property StaffNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStaffName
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProviderFinancialAgreementsRow
            Get
                Return CType(Me.Rows(index),ProviderFinancialAgreementsRow)
            End Get
        End Property
        
        Public Event ProviderFinancialAgreementsRowChanging As ProviderFinancialAgreementsRowChangeEventHandler
        
        Public Event ProviderFinancialAgreementsRowChanged As ProviderFinancialAgreementsRowChangeEventHandler
        
        Public Event ProviderFinancialAgreementsRowDeleting As ProviderFinancialAgreementsRowChangeEventHandler
        
        Public Event ProviderFinancialAgreementsRowDeleted As ProviderFinancialAgreementsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddProviderFinancialAgreementsRow(ByVal row As ProviderFinancialAgreementsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddProviderFinancialAgreementsRow(ByVal HighestAmount As Double, ByVal HighestAmountStr As String, ByVal FixedUnitStr As String, ByVal FixedAmtStr As String, ByVal NetFixedAmount As Double, ByVal PercentAmountStr As String, ByVal GrossPercentAmount As Double, ByVal NetPercentAmount As Double, ByVal IsFixed As String, ByVal IsPercent As String, ByVal StaffName As String) As ProviderFinancialAgreementsRow
            Dim rowProviderFinancialAgreementsRow As ProviderFinancialAgreementsRow = CType(Me.NewRow,ProviderFinancialAgreementsRow)
            Dim columnValuesArray() As Object = New Object() {HighestAmount, HighestAmountStr, FixedUnitStr, FixedAmtStr, NetFixedAmount, PercentAmountStr, GrossPercentAmount, NetPercentAmount, IsFixed, IsPercent, StaffName}
            rowProviderFinancialAgreementsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProviderFinancialAgreementsRow)
            Return rowProviderFinancialAgreementsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProviderFinancialAgreementsDataTable = CType(MyBase.Clone,ProviderFinancialAgreementsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProviderFinancialAgreementsDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnHighestAmount = MyBase.Columns("HighestAmount")
            Me.columnHighestAmountStr = MyBase.Columns("HighestAmountStr")
            Me.columnFixedUnitStr = MyBase.Columns("FixedUnitStr")
            Me.columnFixedAmtStr = MyBase.Columns("FixedAmtStr")
            Me.columnNetFixedAmount = MyBase.Columns("NetFixedAmount")
            Me.columnPercentAmountStr = MyBase.Columns("PercentAmountStr")
            Me.columnGrossPercentAmount = MyBase.Columns("GrossPercentAmount")
            Me.columnNetPercentAmount = MyBase.Columns("NetPercentAmount")
            Me.columnIsFixed = MyBase.Columns("IsFixed")
            Me.columnIsPercent = MyBase.Columns("IsPercent")
            Me.columnStaffName = MyBase.Columns("StaffName")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnHighestAmount = New Global.System.Data.DataColumn("HighestAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHighestAmount)
            Me.columnHighestAmountStr = New Global.System.Data.DataColumn("HighestAmountStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHighestAmountStr)
            Me.columnFixedUnitStr = New Global.System.Data.DataColumn("FixedUnitStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFixedUnitStr)
            Me.columnFixedAmtStr = New Global.System.Data.DataColumn("FixedAmtStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFixedAmtStr)
            Me.columnNetFixedAmount = New Global.System.Data.DataColumn("NetFixedAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNetFixedAmount)
            Me.columnPercentAmountStr = New Global.System.Data.DataColumn("PercentAmountStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPercentAmountStr)
            Me.columnGrossPercentAmount = New Global.System.Data.DataColumn("GrossPercentAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGrossPercentAmount)
            Me.columnNetPercentAmount = New Global.System.Data.DataColumn("NetPercentAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNetPercentAmount)
            Me.columnIsFixed = New Global.System.Data.DataColumn("IsFixed", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsFixed)
            Me.columnIsPercent = New Global.System.Data.DataColumn("IsPercent", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsPercent)
            Me.columnStaffName = New Global.System.Data.DataColumn("StaffName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStaffName)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewProviderFinancialAgreementsRow() As ProviderFinancialAgreementsRow
            Return CType(Me.NewRow,ProviderFinancialAgreementsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProviderFinancialAgreementsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProviderFinancialAgreementsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProviderFinancialAgreementsRowChangedEvent) Is Nothing) Then
                RaiseEvent ProviderFinancialAgreementsRowChanged(Me, New ProviderFinancialAgreementsRowChangeEvent(CType(e.Row,ProviderFinancialAgreementsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProviderFinancialAgreementsRowChangingEvent) Is Nothing) Then
                RaiseEvent ProviderFinancialAgreementsRowChanging(Me, New ProviderFinancialAgreementsRowChangeEvent(CType(e.Row,ProviderFinancialAgreementsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProviderFinancialAgreementsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProviderFinancialAgreementsRowDeleted(Me, New ProviderFinancialAgreementsRowChangeEvent(CType(e.Row,ProviderFinancialAgreementsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProviderFinancialAgreementsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProviderFinancialAgreementsRowDeleting(Me, New ProviderFinancialAgreementsRowChangeEvent(CType(e.Row,ProviderFinancialAgreementsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveProviderFinancialAgreementsRow(ByVal row As ProviderFinancialAgreementsRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
