Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PracticeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSBillPayment = New DSBillPayment()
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
            attribute2.FixedValue = "PracticeDataTable"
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
    Public Class PR_OUTSTANDINGDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_BILL_DATE As Global.System.Data.DataColumn
        
        Private columnV_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_PAID_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_DUE_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_LNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_FNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_MI As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_LNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_FNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_MI As Global.System.Data.DataColumn
        
        Private columnV_INVOICE As Global.System.Data.DataColumn
        
        Private columnBILLID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PR_OUTSTANDING"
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
        Public ReadOnly Property V_BILL_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_PAID_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_PAID_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_DUE_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_DUE_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_TO_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_TO_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_TO_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_TO_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_TO_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_TO_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_INVOICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_INVOICE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILLIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLID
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As PR_OUTSTANDINGRow
            Get
                Return CType(Me.Rows(index),PR_OUTSTANDINGRow)
            End Get
        End Property
        
        Public Event PR_OUTSTANDINGRowChanging As PR_OUTSTANDINGRowChangeEventHandler
        
        Public Event PR_OUTSTANDINGRowChanged As PR_OUTSTANDINGRowChangeEventHandler
        
        Public Event PR_OUTSTANDINGRowDeleting As PR_OUTSTANDINGRowChangeEventHandler
        
        Public Event PR_OUTSTANDINGRowDeleted As PR_OUTSTANDINGRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPR_OUTSTANDINGRow(ByVal row As PR_OUTSTANDINGRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPR_OUTSTANDINGRow( _
                    ByVal V_BILLED_FROM As String,  _
                    ByVal V_BILL_DATE As Date,  _
                    ByVal V_AMOUNT As Decimal,  _
                    ByVal V_PAID_AMOUNT As Decimal,  _
                    ByVal V_DUE_AMOUNT As Decimal,  _
                    ByVal V_BILL_FOR_LNAME As String,  _
                    ByVal V_BILL_FOR_FNAME As String,  _
                    ByVal V_BILL_FOR_MI As String,  _
                    ByVal V_BILL_TO_LNAME As String,  _
                    ByVal V_BILL_TO_FNAME As String,  _
                    ByVal V_BILL_TO_MI As String,  _
                    ByVal V_INVOICE As String,  _
                    ByVal BILLID As Integer) As PR_OUTSTANDINGRow
            Dim rowPR_OUTSTANDINGRow As PR_OUTSTANDINGRow = CType(Me.NewRow,PR_OUTSTANDINGRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_BILL_DATE, V_AMOUNT, V_PAID_AMOUNT, V_DUE_AMOUNT, V_BILL_FOR_LNAME, V_BILL_FOR_FNAME, V_BILL_FOR_MI, V_BILL_TO_LNAME, V_BILL_TO_FNAME, V_BILL_TO_MI, V_INVOICE, BILLID}
            rowPR_OUTSTANDINGRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPR_OUTSTANDINGRow)
            Return rowPR_OUTSTANDINGRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PR_OUTSTANDINGDataTable = CType(MyBase.Clone,PR_OUTSTANDINGDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PR_OUTSTANDINGDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_BILL_DATE = MyBase.Columns("V_BILL_DATE")
            Me.columnV_AMOUNT = MyBase.Columns("V_AMOUNT")
            Me.columnV_PAID_AMOUNT = MyBase.Columns("V_PAID_AMOUNT")
            Me.columnV_DUE_AMOUNT = MyBase.Columns("V_DUE_AMOUNT")
            Me.columnV_BILL_FOR_LNAME = MyBase.Columns("V_BILL_FOR_LNAME")
            Me.columnV_BILL_FOR_FNAME = MyBase.Columns("V_BILL_FOR_FNAME")
            Me.columnV_BILL_FOR_MI = MyBase.Columns("V_BILL_FOR_MI")
            Me.columnV_BILL_TO_LNAME = MyBase.Columns("V_BILL_TO_LNAME")
            Me.columnV_BILL_TO_FNAME = MyBase.Columns("V_BILL_TO_FNAME")
            Me.columnV_BILL_TO_MI = MyBase.Columns("V_BILL_TO_MI")
            Me.columnV_INVOICE = MyBase.Columns("V_INVOICE")
            Me.columnBILLID = MyBase.Columns("BILLID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_BILL_DATE = New Global.System.Data.DataColumn("V_BILL_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILL_DATE)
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
        Public Function NewPR_OUTSTANDINGRow() As PR_OUTSTANDINGRow
            Return CType(Me.NewRow,PR_OUTSTANDINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PR_OUTSTANDINGRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PR_OUTSTANDINGRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PR_OUTSTANDINGRowChanged(Me, New PR_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_OUTSTANDINGRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PR_OUTSTANDINGRowChanging(Me, New PR_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_OUTSTANDINGRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent PR_OUTSTANDINGRowDeleted(Me, New PR_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_OUTSTANDINGRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent PR_OUTSTANDINGRowDeleting(Me, New PR_OUTSTANDINGRowChangeEvent(CType(e.Row,PR_OUTSTANDINGRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePR_OUTSTANDINGRow(ByVal row As PR_OUTSTANDINGRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSBillPayment = New DSBillPayment()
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
            attribute2.FixedValue = "PR_OUTSTANDINGDataTable"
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
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BILLDETAILSRow
        Inherits Global.System.Data.DataRow
        
        Private tableBILLDETAILS As BILLDETAILSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBILLDETAILS = CType(Me.Table,BILLDETAILSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLDATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLDATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLDATE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLDATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property STAFFCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.STAFFCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'STAFFCODE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.STAFFCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLFORLNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLFORLNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLFORLNAME' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLFORLNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLFORFNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLFORFNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLFORFNAME' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLFORFNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLFORMI() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLFORMIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLFORMI' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLFORMIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLFORTITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLFORTITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLFORTITLE' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLFORTITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BILLTOLNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableBILLDETAILS.BILLTOLNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BILLTOLNAME' in table 'BILLDETAILS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBILLDETAILS.BILLTOLNAMEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
