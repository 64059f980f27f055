Option Strict Off
Option Explicit On

Imports System


Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AgencyBillSummaryPresentDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAgencyBillSummaryPresentRow(ByVal V_BILLED_FROM As String, ByVal V_AMOUNT As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As AgencyBillSummaryPresentRow
            Dim rowAgencyBillSummaryPresentRow As AgencyBillSummaryPresentRow = CType(Me.NewRow,AgencyBillSummaryPresentRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_AMOUNT, V_GST, V_TOTAL}
            rowAgencyBillSummaryPresentRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAgencyBillSummaryPresentRow)
            Return rowAgencyBillSummaryPresentRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AgencyBillSummaryPresentDataTable = CType(MyBase.Clone,AgencyBillSummaryPresentDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AgencyBillSummaryPresentDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_AMOUNT = MyBase.Columns("V_AMOUNT")
            Me.columnV_GST = MyBase.Columns("V_GST")
            Me.columnV_TOTAL = MyBase.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_AMOUNT = New Global.System.Data.DataColumn("V_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_AMOUNT)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAgencyBillSummaryPresentRow() As AgencyBillSummaryPresentRow
            Return CType(Me.NewRow,AgencyBillSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AgencyBillSummaryPresentRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AgencyBillSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AgencyBillSummaryPresentRowChangedEvent) Is Nothing) Then
                RaiseEvent AgencyBillSummaryPresentRowChanged(Me, New AgencyBillSummaryPresentRowChangeEvent(CType(e.Row,AgencyBillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AgencyBillSummaryPresentRowChangingEvent) Is Nothing) Then
                RaiseEvent AgencyBillSummaryPresentRowChanging(Me, New AgencyBillSummaryPresentRowChangeEvent(CType(e.Row,AgencyBillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AgencyBillSummaryPresentRowDeletedEvent) Is Nothing) Then
                RaiseEvent AgencyBillSummaryPresentRowDeleted(Me, New AgencyBillSummaryPresentRowChangeEvent(CType(e.Row,AgencyBillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AgencyBillSummaryPresentRowDeletingEvent) Is Nothing) Then
                RaiseEvent AgencyBillSummaryPresentRowDeleting(Me, New AgencyBillSummaryPresentRowChangeEvent(CType(e.Row,AgencyBillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAgencyBillSummaryPresentRow(ByVal row As AgencyBillSummaryPresentRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSummary = New DSSummary()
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
            attribute2.FixedValue = "AgencyBillSummaryPresentDataTable"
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
    Public Class AgencyPaymentSummaryPresentDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_CASH As Global.System.Data.DataColumn
        
        Private columnV_EFTPOS As Global.System.Data.DataColumn
        
        Private columnV_CHEQUE As Global.System.Data.DataColumn
        
        Private columnV_CC As Global.System.Data.DataColumn
        
        Private columnV_ONLINE As Global.System.Data.DataColumn
        
        Private columnV_OTHER As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "AgencyPaymentSummaryPresent"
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
        Public ReadOnly Property V_CASHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CASH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_EFTPOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_EFTPOS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CHEQUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_CCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_ONLINEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_ONLINE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_OTHERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_OTHER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_TOTAL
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As AgencyPaymentSummaryPresentRow
            Get
                Return CType(Me.Rows(index),AgencyPaymentSummaryPresentRow)
            End Get
        End Property
        
        Public Event AgencyPaymentSummaryPresentRowChanging As AgencyPaymentSummaryPresentRowChangeEventHandler
        
        Public Event AgencyPaymentSummaryPresentRowChanged As AgencyPaymentSummaryPresentRowChangeEventHandler
        
        Public Event AgencyPaymentSummaryPresentRowDeleting As AgencyPaymentSummaryPresentRowChangeEventHandler
        
        Public Event AgencyPaymentSummaryPresentRowDeleted As AgencyPaymentSummaryPresentRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddAgencyPaymentSummaryPresentRow(ByVal row As AgencyPaymentSummaryPresentRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAgencyPaymentSummaryPresentRow(ByVal V_BILLED_FROM As String, ByVal V_CASH As Decimal, ByVal V_EFTPOS As Decimal, ByVal V_CHEQUE As Decimal, ByVal V_CC As Decimal, ByVal V_ONLINE As Decimal, ByVal V_OTHER As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As AgencyPaymentSummaryPresentRow
            Dim rowAgencyPaymentSummaryPresentRow As AgencyPaymentSummaryPresentRow = CType(Me.NewRow,AgencyPaymentSummaryPresentRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_CASH, V_EFTPOS, V_CHEQUE, V_CC, V_ONLINE, V_OTHER, V_GST, V_TOTAL}
            rowAgencyPaymentSummaryPresentRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAgencyPaymentSummaryPresentRow)
            Return rowAgencyPaymentSummaryPresentRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AgencyPaymentSummaryPresentDataTable = CType(MyBase.Clone,AgencyPaymentSummaryPresentDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AgencyPaymentSummaryPresentDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnV_BILLED_FROM = MyBase.Columns("V_BILLED_FROM")
            Me.columnV_CASH = MyBase.Columns("V_CASH")
            Me.columnV_EFTPOS = MyBase.Columns("V_EFTPOS")
            Me.columnV_CHEQUE = MyBase.Columns("V_CHEQUE")
            Me.columnV_CC = MyBase.Columns("V_CC")
            Me.columnV_ONLINE = MyBase.Columns("V_ONLINE")
            Me.columnV_OTHER = MyBase.Columns("V_OTHER")
            Me.columnV_GST = MyBase.Columns("V_GST")
            Me.columnV_TOTAL = MyBase.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_CASH = New Global.System.Data.DataColumn("V_CASH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CASH)
            Me.columnV_EFTPOS = New Global.System.Data.DataColumn("V_EFTPOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_EFTPOS)
            Me.columnV_CHEQUE = New Global.System.Data.DataColumn("V_CHEQUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CHEQUE)
            Me.columnV_CC = New Global.System.Data.DataColumn("V_CC", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_CC)
            Me.columnV_ONLINE = New Global.System.Data.DataColumn("V_ONLINE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_ONLINE)
            Me.columnV_OTHER = New Global.System.Data.DataColumn("V_OTHER", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_OTHER)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAgencyPaymentSummaryPresentRow() As AgencyPaymentSummaryPresentRow
            Return CType(Me.NewRow,AgencyPaymentSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AgencyPaymentSummaryPresentRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AgencyPaymentSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AgencyPaymentSummaryPresentRowChangedEvent) Is Nothing) Then
                RaiseEvent AgencyPaymentSummaryPresentRowChanged(Me, New AgencyPaymentSummaryPresentRowChangeEvent(CType(e.Row,AgencyPaymentSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AgencyPaymentSummaryPresentRowChangingEvent) Is Nothing) Then
                RaiseEvent AgencyPaymentSummaryPresentRowChanging(Me, New AgencyPaymentSummaryPresentRowChangeEvent(CType(e.Row,AgencyPaymentSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AgencyPaymentSummaryPresentRowDeletedEvent) Is Nothing) Then
                RaiseEvent AgencyPaymentSummaryPresentRowDeleted(Me, New AgencyPaymentSummaryPresentRowChangeEvent(CType(e.Row,AgencyPaymentSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AgencyPaymentSummaryPresentRowDeletingEvent) Is Nothing) Then
                RaiseEvent AgencyPaymentSummaryPresentRowDeleting(Me, New AgencyPaymentSummaryPresentRowChangeEvent(CType(e.Row,AgencyPaymentSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAgencyPaymentSummaryPresentRow(ByVal row As AgencyPaymentSummaryPresentRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSummary = New DSSummary()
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
            attribute2.FixedValue = "AgencyPaymentSummaryPresentDataTable"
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
    Partial Public Class AgencyPaymentSummarypastDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_CASH As Global.System.Data.DataColumn
        
        Private columnV_EFTPOS As Global.System.Data.DataColumn
        
        Private columnV_CHEQUE As Global.System.Data.DataColumn
        
        Private columnV_CC As Global.System.Data.DataColumn
        
        Private columnV_ONLINE As Global.System.Data.DataColumn
        
        Private columnV_OTHER As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "AgencyPaymentSummarypast"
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
        Public ReadOnly Property V_CASHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_CASH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_EFTPOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_EFTPOS
            End Get
        End Property
        
    End Class
    
End Class
