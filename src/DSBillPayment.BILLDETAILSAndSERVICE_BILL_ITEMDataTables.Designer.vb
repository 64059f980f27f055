Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BILLDETAILSDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event BILLDETAILSRowDeleting As BILLDETAILSRowChangeEventHandler
        
        Public Event BILLDETAILSRowDeleted As BILLDETAILSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBILLDETAILSRow(ByVal row As BILLDETAILSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBILLDETAILSRow( _
                    ByVal BILLDATE As Date,  _
                    ByVal STAFFCODE As String,  _
                    ByVal BILLFORLNAME As String,  _
                    ByVal BILLFORFNAME As String,  _
                    ByVal BILLFORMI As String,  _
                    ByVal BILLFORTITLE As String,  _
                    ByVal BILLTOLNAME As String,  _
                    ByVal BILLTOFNAME As String,  _
                    ByVal BILLTOMI As String,  _
                    ByVal BILLTOTITLE As String,  _
                    ByVal INVOICE As String,  _
                    ByVal BILLAMOUNT As Decimal,  _
                    ByVal DISCOUNT As Decimal,  _
                    ByVal SUBTOTAL As Decimal,  _
                    ByVal GST As Decimal,  _
                    ByVal TOTAL As Decimal,  _
                    ByVal PAID As Decimal,  _
                    ByVal DOCTITLE As String,  _
                    ByVal DOCLAST As String,  _
                    ByVal DOCFIRST As String,  _
                    ByVal DOCMI As String,  _
                    ByVal BILL_ABN_OF As String,  _
                    ByVal AMTDUE As Decimal,  _
                    ByVal BILLID As Integer,  _
                    ByVal BILLTOID As Integer,  _
                    ByVal BILLINDFAMAGENCY As String,  _
                    ByVal BILL_PRINTED As String) As BILLDETAILSRow
            Dim rowBILLDETAILSRow As BILLDETAILSRow = CType(Me.NewRow, BILLDETAILSRow)
            Dim columnValuesArray() As Object = New Object() {BILLDATE, STAFFCODE, BILLFORLNAME, BILLFORFNAME, BILLFORMI, BILLFORTITLE, BILLTOLNAME, BILLTOFNAME, BILLTOMI, BILLTOTITLE, INVOICE, BILLAMOUNT, DISCOUNT, SUBTOTAL, GST, TOTAL, PAID, DOCTITLE, DOCLAST, DOCFIRST, DOCMI, BILL_ABN_OF, AMTDUE, BILLID, BILLTOID, BILLINDFAMAGENCY, BILL_PRINTED}
            rowBILLDETAILSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBILLDETAILSRow)
            Return rowBILLDETAILSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BILLDETAILSDataTable = CType(MyBase.Clone, BILLDETAILSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BILLDETAILSDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnBILLDATE = MyBase.Columns("BILLDATE")
            Me.columnSTAFFCODE = MyBase.Columns("STAFFCODE")
            Me.columnBILLFORLNAME = MyBase.Columns("BILLFORLNAME")
            Me.columnBILLFORFNAME = MyBase.Columns("BILLFORFNAME")
            Me.columnBILLFORMI = MyBase.Columns("BILLFORMI")
            Me.columnBILLFORTITLE = MyBase.Columns("BILLFORTITLE")
            Me.columnBILLTOLNAME = MyBase.Columns("BILLTOLNAME")
            Me.columnBILLTOFNAME = MyBase.Columns("BILLTOFNAME")
            Me.columnBILLTOMI = MyBase.Columns("BILLTOMI")
            Me.columnBILLTOTITLE = MyBase.Columns("BILLTOTITLE")
            Me.columnINVOICE = MyBase.Columns("INVOICE")
            Me.columnBILLAMOUNT = MyBase.Columns("BILLAMOUNT")
            Me.columnDISCOUNT = MyBase.Columns("DISCOUNT")
            Me.columnSUBTOTAL = MyBase.Columns("SUBTOTAL")
            Me.columnGST = MyBase.Columns("GST")
            Me.columnTOTAL = MyBase.Columns("TOTAL")
            Me.columnPAID = MyBase.Columns("PAID")
            Me.columnDOCTITLE = MyBase.Columns("DOCTITLE")
            Me.columnDOCLAST = MyBase.Columns("DOCLAST")
            Me.columnDOCFIRST = MyBase.Columns("DOCFIRST")
            Me.columnDOCMI = MyBase.Columns("DOCMI")
            Me.columnBILL_ABN_OF = MyBase.Columns("BILL_ABN_OF")
            Me.columnAMTDUE = MyBase.Columns("AMTDUE")
            Me.columnBILLID = MyBase.Columns("BILLID")
            Me.columnBILLTOID = MyBase.Columns("BILLTOID")
            Me.columnBILLINDFAMAGENCY = MyBase.Columns("BILLINDFAMAGENCY")
            Me.columnBILL_PRINTED = MyBase.Columns("BILL_PRINTED")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnBILLDATE = New Global.System.Data.DataColumn("BILLDATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLDATE)
            Me.columnSTAFFCODE = New Global.System.Data.DataColumn("STAFFCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFFCODE)
            Me.columnBILLFORLNAME = New Global.System.Data.DataColumn("BILLFORLNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLFORLNAME)
            Me.columnBILLFORFNAME = New Global.System.Data.DataColumn("BILLFORFNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLFORFNAME)
            Me.columnBILLFORMI = New Global.System.Data.DataColumn("BILLFORMI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLFORMI)
            Me.columnBILLFORTITLE = New Global.System.Data.DataColumn("BILLFORTITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLFORTITLE)
            Me.columnBILLTOLNAME = New Global.System.Data.DataColumn("BILLTOLNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLTOLNAME)
            Me.columnBILLTOFNAME = New Global.System.Data.DataColumn("BILLTOFNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLTOFNAME)
            Me.columnBILLTOMI = New Global.System.Data.DataColumn("BILLTOMI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLTOMI)
            Me.columnBILLTOTITLE = New Global.System.Data.DataColumn("BILLTOTITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLTOTITLE)
            Me.columnINVOICE = New Global.System.Data.DataColumn("INVOICE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE)
            Me.columnBILLAMOUNT = New Global.System.Data.DataColumn("BILLAMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLAMOUNT)
            Me.columnDISCOUNT = New Global.System.Data.DataColumn("DISCOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDISCOUNT)
            Me.columnSUBTOTAL = New Global.System.Data.DataColumn("SUBTOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSUBTOTAL)
            Me.columnGST = New Global.System.Data.DataColumn("GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGST)
            Me.columnTOTAL = New Global.System.Data.DataColumn("TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL)
            Me.columnPAID = New Global.System.Data.DataColumn("PAID", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAID)
            Me.columnDOCTITLE = New Global.System.Data.DataColumn("DOCTITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCTITLE)
            Me.columnDOCLAST = New Global.System.Data.DataColumn("DOCLAST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCLAST)
            Me.columnDOCFIRST = New Global.System.Data.DataColumn("DOCFIRST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCFIRST)
            Me.columnDOCMI = New Global.System.Data.DataColumn("DOCMI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCMI)
            Me.columnBILL_ABN_OF = New Global.System.Data.DataColumn("BILL_ABN_OF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ABN_OF)
            Me.columnAMTDUE = New Global.System.Data.DataColumn("AMTDUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMTDUE)
            Me.columnBILLID = New Global.System.Data.DataColumn("BILLID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLID)
            Me.columnBILLTOID = New Global.System.Data.DataColumn("BILLTOID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLTOID)
            Me.columnBILLINDFAMAGENCY = New Global.System.Data.DataColumn("BILLINDFAMAGENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLINDFAMAGENCY)
            Me.columnBILL_PRINTED = New Global.System.Data.DataColumn("BILL_PRINTED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PRINTED)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBILLDETAILSRow() As BILLDETAILSRow
            Return CType(Me.NewRow, BILLDETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BILLDETAILSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BILLDETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BILLDETAILSRowChangedEvent) Is Nothing) Then
                RaiseEvent BILLDETAILSRowChanged(Me, New BILLDETAILSRowChangeEvent(CType(e.Row, BILLDETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BILLDETAILSRowChangingEvent) Is Nothing) Then
                RaiseEvent BILLDETAILSRowChanging(Me, New BILLDETAILSRowChangeEvent(CType(e.Row, BILLDETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BILLDETAILSRowDeletedEvent) Is Nothing) Then
                RaiseEvent BILLDETAILSRowDeleted(Me, New BILLDETAILSRowChangeEvent(CType(e.Row, BILLDETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BILLDETAILSRowDeletingEvent) Is Nothing) Then
                RaiseEvent BILLDETAILSRowDeleting(Me, New BILLDETAILSRowChangeEvent(CType(e.Row, BILLDETAILSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveBILLDETAILSRow(ByVal row As BILLDETAILSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSBillPayment = New DSBillPayment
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
            attribute2.FixedValue = "BILLDETAILSDataTable"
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
    Partial Public Class SERVICE_BILL_ITEMDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnBILL_ID As Global.System.Data.DataColumn
        
        Private columnSERVICE_ID As Global.System.Data.DataColumn
        
        Private columnBILL_LINE_ID As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_QTY As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_PRICE As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_DISCOUNT As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_GST As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SUBTOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_TOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID_AMOUNT As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_AGENCY_NAME As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_COMMENTS As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SERVICE_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_GST_APPL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SERVICE_DESC As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "SERVICE_BILL_ITEM"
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
        Public ReadOnly Property BILL_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_LINE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_LINE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_QTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_QTY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_PRICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_PRICE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_DISCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_DISCOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SUBTOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SUBTOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_TOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_PAIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_PAID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_PAID_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_PAID_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_AGENCY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_AGENCY_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_COMMENTS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SERVICE_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SERVICE_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GST_APPLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST_APPL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SERVICE_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SERVICE_DESC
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As SERVICE_BILL_ITEMRow
            Get
                Return CType(Me.Rows(index),SERVICE_BILL_ITEMRow)
            End Get
        End Property
        
        Public Event SERVICE_BILL_ITEMRowChanging As SERVICE_BILL_ITEMRowChangeEventHandler
        
        Public Event SERVICE_BILL_ITEMRowChanged As SERVICE_BILL_ITEMRowChangeEventHandler
        
        Public Event SERVICE_BILL_ITEMRowDeleting As SERVICE_BILL_ITEMRowChangeEventHandler
        
        Public Event SERVICE_BILL_ITEMRowDeleted As SERVICE_BILL_ITEMRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddSERVICE_BILL_ITEMRow(ByVal row As SERVICE_BILL_ITEMRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddSERVICE_BILL_ITEMRow( _
                    ByVal BILL_ID As Integer,  _
                    ByVal SERVICE_ID As Integer,  _
                    ByVal BILL_LINE_ID As Integer,  _
                    ByVal BILL_ITEM_QTY As Integer,  _
                    ByVal BILL_ITEM_PRICE As Decimal,  _
                    ByVal BILL_ITEM_DISCOUNT As Decimal,  _
                    ByVal BILL_ITEM_GST As Decimal,  _
                    ByVal BILL_ITEM_SUBTOTAL As Decimal,  _
                    ByVal BILL_ITEM_TOTAL As Decimal,  _
                    ByVal BILL_ITEM_PAID As String,  _
                    ByVal BILL_ITEM_PAID_AMOUNT As Decimal,  _
                    ByVal BILL_ITEM_AGENCY_NAME As String,  _
                    ByVal BILL_ITEM_COMMENTS As String,  _
                    ByVal BILL_ITEM_SERVICE_CODE As String,  _
                    ByVal BILL_ITEM_GST_APPL As String,  _
                    ByVal BILL_ITEM_SERVICE_DESC As String) As SERVICE_BILL_ITEMRow
            Dim rowSERVICE_BILL_ITEMRow As SERVICE_BILL_ITEMRow = CType(Me.NewRow,SERVICE_BILL_ITEMRow)
            Dim columnValuesArray() As Object = New Object() {BILL_ID, SERVICE_ID, BILL_LINE_ID, BILL_ITEM_QTY, BILL_ITEM_PRICE, BILL_ITEM_DISCOUNT, BILL_ITEM_GST, BILL_ITEM_SUBTOTAL, BILL_ITEM_TOTAL, BILL_ITEM_PAID, BILL_ITEM_PAID_AMOUNT, BILL_ITEM_AGENCY_NAME, BILL_ITEM_COMMENTS, BILL_ITEM_SERVICE_CODE, BILL_ITEM_GST_APPL, BILL_ITEM_SERVICE_DESC}
            rowSERVICE_BILL_ITEMRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSERVICE_BILL_ITEMRow)
            Return rowSERVICE_BILL_ITEMRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SERVICE_BILL_ITEMDataTable = CType(MyBase.Clone,SERVICE_BILL_ITEMDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SERVICE_BILL_ITEMDataTable
        End Function
        
    End Class
    
End Class
