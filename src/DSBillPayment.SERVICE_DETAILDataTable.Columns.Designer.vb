Option Strict Off
Option Explicit On

Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SERVICE_BILL_ITEMDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnBILL_ID = MyBase.Columns("BILL_ID")
            Me.columnSERVICE_ID = MyBase.Columns("SERVICE_ID")
            Me.columnBILL_LINE_ID = MyBase.Columns("BILL_LINE_ID")
            Me.columnBILL_ITEM_QTY = MyBase.Columns("BILL_ITEM_QTY")
            Me.columnBILL_ITEM_PRICE = MyBase.Columns("BILL_ITEM_PRICE")
            Me.columnBILL_ITEM_DISCOUNT = MyBase.Columns("BILL_ITEM_DISCOUNT")
            Me.columnBILL_ITEM_GST = MyBase.Columns("BILL_ITEM_GST")
            Me.columnBILL_ITEM_SUBTOTAL = MyBase.Columns("BILL_ITEM_SUBTOTAL")
            Me.columnBILL_ITEM_TOTAL = MyBase.Columns("BILL_ITEM_TOTAL")
            Me.columnBILL_ITEM_PAID = MyBase.Columns("BILL_ITEM_PAID")
            Me.columnBILL_ITEM_PAID_AMOUNT = MyBase.Columns("BILL_ITEM_PAID_AMOUNT")
            Me.columnBILL_ITEM_AGENCY_NAME = MyBase.Columns("BILL_ITEM_AGENCY_NAME")
            Me.columnBILL_ITEM_COMMENTS = MyBase.Columns("BILL_ITEM_COMMENTS")
            Me.columnBILL_ITEM_SERVICE_CODE = MyBase.Columns("BILL_ITEM_SERVICE_CODE")
            Me.columnBILL_ITEM_GST_APPL = MyBase.Columns("BILL_ITEM_GST_APPL")
            Me.columnBILL_ITEM_SERVICE_DESC = MyBase.Columns("BILL_ITEM_SERVICE_DESC")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnBILL_ID = New Global.System.Data.DataColumn("BILL_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ID)
            Me.columnSERVICE_ID = New Global.System.Data.DataColumn("SERVICE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_ID)
            Me.columnBILL_LINE_ID = New Global.System.Data.DataColumn("BILL_LINE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_LINE_ID)
            Me.columnBILL_ITEM_QTY = New Global.System.Data.DataColumn("BILL_ITEM_QTY", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_QTY)
            Me.columnBILL_ITEM_PRICE = New Global.System.Data.DataColumn("BILL_ITEM_PRICE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PRICE)
            Me.columnBILL_ITEM_DISCOUNT = New Global.System.Data.DataColumn("BILL_ITEM_DISCOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_DISCOUNT)
            Me.columnBILL_ITEM_GST = New Global.System.Data.DataColumn("BILL_ITEM_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST)
            Me.columnBILL_ITEM_SUBTOTAL = New Global.System.Data.DataColumn("BILL_ITEM_SUBTOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SUBTOTAL)
            Me.columnBILL_ITEM_TOTAL = New Global.System.Data.DataColumn("BILL_ITEM_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_TOTAL)
            Me.columnBILL_ITEM_PAID = New Global.System.Data.DataColumn("BILL_ITEM_PAID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID)
            Me.columnBILL_ITEM_PAID_AMOUNT = New Global.System.Data.DataColumn("BILL_ITEM_PAID_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID_AMOUNT)
            Me.columnBILL_ITEM_AGENCY_NAME = New Global.System.Data.DataColumn("BILL_ITEM_AGENCY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_AGENCY_NAME)
            Me.columnBILL_ITEM_COMMENTS = New Global.System.Data.DataColumn("BILL_ITEM_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_COMMENTS)
            Me.columnBILL_ITEM_SERVICE_CODE = New Global.System.Data.DataColumn("BILL_ITEM_SERVICE_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SERVICE_CODE)
            Me.columnBILL_ITEM_GST_APPL = New Global.System.Data.DataColumn("BILL_ITEM_GST_APPL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST_APPL)
            Me.columnBILL_ITEM_SERVICE_DESC = New Global.System.Data.DataColumn("BILL_ITEM_SERVICE_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SERVICE_DESC)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewSERVICE_BILL_ITEMRow() As SERVICE_BILL_ITEMRow
            Return CType(Me.NewRow,SERVICE_BILL_ITEMRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SERVICE_BILL_ITEMRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SERVICE_BILL_ITEMRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SERVICE_BILL_ITEMRowChangedEvent) Is Nothing) Then
                RaiseEvent SERVICE_BILL_ITEMRowChanged(Me, New SERVICE_BILL_ITEMRowChangeEvent(CType(e.Row,SERVICE_BILL_ITEMRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SERVICE_BILL_ITEMRowChangingEvent) Is Nothing) Then
                RaiseEvent SERVICE_BILL_ITEMRowChanging(Me, New SERVICE_BILL_ITEMRowChangeEvent(CType(e.Row,SERVICE_BILL_ITEMRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SERVICE_BILL_ITEMRowDeletedEvent) Is Nothing) Then
                RaiseEvent SERVICE_BILL_ITEMRowDeleted(Me, New SERVICE_BILL_ITEMRowChangeEvent(CType(e.Row,SERVICE_BILL_ITEMRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SERVICE_BILL_ITEMRowDeletingEvent) Is Nothing) Then
                RaiseEvent SERVICE_BILL_ITEMRowDeleting(Me, New SERVICE_BILL_ITEMRowChangeEvent(CType(e.Row,SERVICE_BILL_ITEMRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveSERVICE_BILL_ITEMRow(ByVal row As SERVICE_BILL_ITEMRow)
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
            attribute2.FixedValue = "SERVICE_BILL_ITEMDataTable"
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
    Partial Public Class SERVICE_DETAILDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnSERVICE_ID As Global.System.Data.DataColumn
        
        Private columnSERVICE_CODE As Global.System.Data.DataColumn
        
        Private columnSERVICE_NAME As Global.System.Data.DataColumn
        
        Private columnSERVICE_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnSERVICE_TYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_SCHEDULE_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_REBATE_85 As Global.System.Data.DataColumn
        
        Private columnSERVICE_REBATE_75 As Global.System.Data.DataColumn
        
        Private columnSERVICE_VETERAN_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_VETERAN_LMO_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_AMA_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_DISCOUNT_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_HCC_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_PENSION_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_STANDARD_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_GST_RATE As Global.System.Data.DataColumn
        
        Private columnSERVICE_COST_DEFAULT As Global.System.Data.DataColumn
        
        Private columnSERVICE_DELETED As Global.System.Data.DataColumn
        
        Private columnSERVICE_MBS_DESC As Global.System.Data.DataColumn
        
        Private columnSERVICE_START_DATE As Global.System.Data.DataColumn
        
        Private columnSERVICE_END_DATE As Global.System.Data.DataColumn
        
        Private columnSERVICE_CATEGORY As Global.System.Data.DataColumn
        
        Private columnSERVICE_GROUP As Global.System.Data.DataColumn
        
        Private columnSERVICE_SUB_GROUP As Global.System.Data.DataColumn
        
        Private columnSERVICE_ITEM_TYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_FEE_TYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_PROVIDER_TYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_DERIVEDFEES_DESC As Global.System.Data.DataColumn
        
        Private columnSERVICE_ANAES_DETAILS As Global.System.Data.DataColumn
        
        Private columnSERVICE_REQUEST_TYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISNEW_ITEM As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISITEM_CHANGED As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISFEE_CHANGED As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISANAES_CHANGED As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISDESC_CHANGED As Global.System.Data.DataColumn
        
        Private columnSERVICE_SUB_ITEM As Global.System.Data.DataColumn
        
        Private columnSERVICE_SERV_SUBTYPE As Global.System.Data.DataColumn
        
        Private columnSERVICE_ISGST As Global.System.Data.DataColumn
        
        Private columnSERVICE_REPORT_FEE As Global.System.Data.DataColumn
        
        Private columnSERVICE_REBATE_100 As Global.System.Data.DataColumn
        
        Private columnSERVICE_BENEFIT_TYPE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "SERVICE_DETAIL"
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
        Public ReadOnly Property SERVICE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_DESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_SCHEDULE_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_SCHEDULE_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_REBATE_85Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_REBATE_85
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_REBATE_75Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_REBATE_75
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_VETERAN_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_VETERAN_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_VETERAN_LMO_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_VETERAN_LMO_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_AMA_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_AMA_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_DISCOUNT_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_DISCOUNT_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_HCC_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_HCC_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_PENSION_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_PENSION_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_STANDARD_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_STANDARD_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_GST_RATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_GST_RATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_COST_DEFAULTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_COST_DEFAULT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_DELETEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_DELETED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_MBS_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_MBS_DESC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_START_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_START_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_END_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_END_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_CATEGORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_CATEGORY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_GROUPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_GROUP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_SUB_GROUPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_SUB_GROUP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ITEM_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ITEM_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_FEE_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_FEE_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_PROVIDER_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_PROVIDER_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_DERIVEDFEES_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_DERIVEDFEES_DESC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ANAES_DETAILSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ANAES_DETAILS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_REQUEST_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_REQUEST_TYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISNEW_ITEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISNEW_ITEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISITEM_CHANGEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISITEM_CHANGED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISFEE_CHANGEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISFEE_CHANGED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISANAES_CHANGEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISANAES_CHANGED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISDESC_CHANGEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISDESC_CHANGED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_SUB_ITEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_SUB_ITEM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_SERV_SUBTYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_SERV_SUBTYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_ISGSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_ISGST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_REPORT_FEEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_REPORT_FEE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_REBATE_100Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_REBATE_100
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_BENEFIT_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_BENEFIT_TYPE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As SERVICE_DETAILRow
            Get
                Return CType(Me.Rows(index),SERVICE_DETAILRow)
            End Get
        End Property
        
        Public Event SERVICE_DETAILRowChanging As SERVICE_DETAILRowChangeEventHandler
        
        Public Event SERVICE_DETAILRowChanged As SERVICE_DETAILRowChangeEventHandler
        
        Public Event SERVICE_DETAILRowDeleting As SERVICE_DETAILRowChangeEventHandler
        
        Public Event SERVICE_DETAILRowDeleted As SERVICE_DETAILRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub AddSERVICE_DETAILRow(ByVal row As SERVICE_DETAILRow)
            Me.Rows.Add(row)
        End Sub
        
    End Class
    
End Class
