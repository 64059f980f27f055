Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SERVICE_DETAILDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function AddSERVICE_DETAILRow(ByVal SERVICE_ID As Integer, ByVal SERVICE_CODE As String, ByVal SERVICE_NAME As String, ByVal SERVICE_DESCRIPTION As String, ByVal SERVICE_TYPE As String, ByVal SERVICE_SCHEDULE_FEE As Decimal, ByVal SERVICE_REBATE_85 As Decimal, ByVal SERVICE_REBATE_75 As Decimal, ByVal SERVICE_VETERAN_FEE As Decimal, ByVal SERVICE_VETERAN_LMO_FEE As Decimal, ByVal SERVICE_AMA_FEE As Decimal, ByVal SERVICE_DISCOUNT_FEE As Decimal, ByVal SERVICE_HCC_FEE As Decimal, ByVal SERVICE_PENSION_FEE As Decimal, ByVal SERVICE_STANDARD_FEE As Decimal, ByVal SERVICE_GST_RATE As Decimal, ByVal SERVICE_COST_DEFAULT As Decimal, ByVal SERVICE_DELETED As String, ByVal SERVICE_MBS_DESC As String, ByVal SERVICE_START_DATE As Date, ByVal SERVICE_END_DATE As Date, ByVal SERVICE_CATEGORY As String, ByVal SERVICE_GROUP As String, ByVal SERVICE_SUB_GROUP As String, ByVal SERVICE_ITEM_TYPE As String, ByVal SERVICE_FEE_TYPE As String, ByVal SERVICE_PROVIDER_TYPE As String, ByVal SERVICE_DERIVEDFEES_DESC As String, ByVal SERVICE_ANAES_DETAILS As String, ByVal SERVICE_REQUEST_TYPE As String, ByVal SERVICE_ISNEW_ITEM As String, ByVal SERVICE_ISITEM_CHANGED As String, ByVal SERVICE_ISFEE_CHANGED As String, ByVal SERVICE_ISANAES_CHANGED As String, ByVal SERVICE_ISDESC_CHANGED As String, ByVal SERVICE_SUB_ITEM As String, ByVal SERVICE_SERV_SUBTYPE As String, ByVal SERVICE_ISGST As String, ByVal SERVICE_REPORT_FEE As Decimal, ByVal SERVICE_REBATE_100 As Decimal, ByVal SERVICE_BENEFIT_TYPE As String) As SERVICE_DETAILRow
            Dim rowSERVICE_DETAILRow As SERVICE_DETAILRow = CType(Me.NewRow,SERVICE_DETAILRow)
            Dim columnValuesArray() As Object = New Object() {SERVICE_ID, SERVICE_CODE, SERVICE_NAME, SERVICE_DESCRIPTION, SERVICE_TYPE, SERVICE_SCHEDULE_FEE, SERVICE_REBATE_85, SERVICE_REBATE_75, SERVICE_VETERAN_FEE, SERVICE_VETERAN_LMO_FEE, SERVICE_AMA_FEE, SERVICE_DISCOUNT_FEE, SERVICE_HCC_FEE, SERVICE_PENSION_FEE, SERVICE_STANDARD_FEE, SERVICE_GST_RATE, SERVICE_COST_DEFAULT, SERVICE_DELETED, SERVICE_MBS_DESC, SERVICE_START_DATE, SERVICE_END_DATE, SERVICE_CATEGORY, SERVICE_GROUP, SERVICE_SUB_GROUP, SERVICE_ITEM_TYPE, SERVICE_FEE_TYPE, SERVICE_PROVIDER_TYPE, SERVICE_DERIVEDFEES_DESC, SERVICE_ANAES_DETAILS, SERVICE_REQUEST_TYPE, SERVICE_ISNEW_ITEM, SERVICE_ISITEM_CHANGED, SERVICE_ISFEE_CHANGED, SERVICE_ISANAES_CHANGED, SERVICE_ISDESC_CHANGED, SERVICE_SUB_ITEM, SERVICE_SERV_SUBTYPE, SERVICE_ISGST, SERVICE_REPORT_FEE, SERVICE_REBATE_100, SERVICE_BENEFIT_TYPE}
            rowSERVICE_DETAILRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSERVICE_DETAILRow)
            Return rowSERVICE_DETAILRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As SERVICE_DETAILDataTable = CType(MyBase.Clone,SERVICE_DETAILDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New SERVICE_DETAILDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnSERVICE_ID = Me.Columns("SERVICE_ID")
            Me.columnSERVICE_CODE = Me.Columns("SERVICE_CODE")
            Me.columnSERVICE_NAME = Me.Columns("SERVICE_NAME")
            Me.columnSERVICE_DESCRIPTION = Me.Columns("SERVICE_DESCRIPTION")
            Me.columnSERVICE_TYPE = Me.Columns("SERVICE_TYPE")
            Me.columnSERVICE_SCHEDULE_FEE = Me.Columns("SERVICE_SCHEDULE_FEE")
            Me.columnSERVICE_REBATE_85 = Me.Columns("SERVICE_REBATE_85")
            Me.columnSERVICE_REBATE_75 = Me.Columns("SERVICE_REBATE_75")
            Me.columnSERVICE_VETERAN_FEE = Me.Columns("SERVICE_VETERAN_FEE")
            Me.columnSERVICE_VETERAN_LMO_FEE = Me.Columns("SERVICE_VETERAN_LMO_FEE")
            Me.columnSERVICE_AMA_FEE = Me.Columns("SERVICE_AMA_FEE")
            Me.columnSERVICE_DISCOUNT_FEE = Me.Columns("SERVICE_DISCOUNT_FEE")
            Me.columnSERVICE_HCC_FEE = Me.Columns("SERVICE_HCC_FEE")
            Me.columnSERVICE_PENSION_FEE = Me.Columns("SERVICE_PENSION_FEE")
            Me.columnSERVICE_STANDARD_FEE = Me.Columns("SERVICE_STANDARD_FEE")
            Me.columnSERVICE_GST_RATE = Me.Columns("SERVICE_GST_RATE")
            Me.columnSERVICE_COST_DEFAULT = Me.Columns("SERVICE_COST_DEFAULT")
            Me.columnSERVICE_DELETED = Me.Columns("SERVICE_DELETED")
            Me.columnSERVICE_MBS_DESC = Me.Columns("SERVICE_MBS_DESC")
            Me.columnSERVICE_START_DATE = Me.Columns("SERVICE_START_DATE")
            Me.columnSERVICE_END_DATE = Me.Columns("SERVICE_END_DATE")
            Me.columnSERVICE_CATEGORY = Me.Columns("SERVICE_CATEGORY")
            Me.columnSERVICE_GROUP = Me.Columns("SERVICE_GROUP")
            Me.columnSERVICE_SUB_GROUP = Me.Columns("SERVICE_SUB_GROUP")
            Me.columnSERVICE_ITEM_TYPE = Me.Columns("SERVICE_ITEM_TYPE")
            Me.columnSERVICE_FEE_TYPE = Me.Columns("SERVICE_FEE_TYPE")
            Me.columnSERVICE_PROVIDER_TYPE = Me.Columns("SERVICE_PROVIDER_TYPE")
            Me.columnSERVICE_DERIVEDFEES_DESC = Me.Columns("SERVICE_DERIVEDFEES_DESC")
            Me.columnSERVICE_ANAES_DETAILS = Me.Columns("SERVICE_ANAES_DETAILS")
            Me.columnSERVICE_REQUEST_TYPE = Me.Columns("SERVICE_REQUEST_TYPE")
            Me.columnSERVICE_ISNEW_ITEM = Me.Columns("SERVICE_ISNEW_ITEM")
            Me.columnSERVICE_ISITEM_CHANGED = Me.Columns("SERVICE_ISITEM_CHANGED")
            Me.columnSERVICE_ISFEE_CHANGED = Me.Columns("SERVICE_ISFEE_CHANGED")
            Me.columnSERVICE_ISANAES_CHANGED = Me.Columns("SERVICE_ISANAES_CHANGED")
            Me.columnSERVICE_ISDESC_CHANGED = Me.Columns("SERVICE_ISDESC_CHANGED")
            Me.columnSERVICE_SUB_ITEM = Me.Columns("SERVICE_SUB_ITEM")
            Me.columnSERVICE_SERV_SUBTYPE = Me.Columns("SERVICE_SERV_SUBTYPE")
            Me.columnSERVICE_ISGST = Me.Columns("SERVICE_ISGST")
            Me.columnSERVICE_REPORT_FEE = Me.Columns("SERVICE_REPORT_FEE")
            Me.columnSERVICE_REBATE_100 = Me.Columns("SERVICE_REBATE_100")
            Me.columnSERVICE_BENEFIT_TYPE = Me.Columns("SERVICE_BENEFIT_TYPE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnSERVICE_ID = New Global.System.Data.DataColumn("SERVICE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ID)
            Me.columnSERVICE_CODE = New Global.System.Data.DataColumn("SERVICE_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_CODE)
            Me.columnSERVICE_NAME = New Global.System.Data.DataColumn("SERVICE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_NAME)
            Me.columnSERVICE_DESCRIPTION = New Global.System.Data.DataColumn("SERVICE_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_DESCRIPTION)
            Me.columnSERVICE_TYPE = New Global.System.Data.DataColumn("SERVICE_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_TYPE)
            Me.columnSERVICE_SCHEDULE_FEE = New Global.System.Data.DataColumn("SERVICE_SCHEDULE_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_SCHEDULE_FEE)
            Me.columnSERVICE_REBATE_85 = New Global.System.Data.DataColumn("SERVICE_REBATE_85", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_REBATE_85)
            Me.columnSERVICE_REBATE_75 = New Global.System.Data.DataColumn("SERVICE_REBATE_75", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_REBATE_75)
            Me.columnSERVICE_VETERAN_FEE = New Global.System.Data.DataColumn("SERVICE_VETERAN_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_VETERAN_FEE)
            Me.columnSERVICE_VETERAN_LMO_FEE = New Global.System.Data.DataColumn("SERVICE_VETERAN_LMO_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_VETERAN_LMO_FEE)
            Me.columnSERVICE_AMA_FEE = New Global.System.Data.DataColumn("SERVICE_AMA_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_AMA_FEE)
            Me.columnSERVICE_DISCOUNT_FEE = New Global.System.Data.DataColumn("SERVICE_DISCOUNT_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_DISCOUNT_FEE)
            Me.columnSERVICE_HCC_FEE = New Global.System.Data.DataColumn("SERVICE_HCC_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_HCC_FEE)
            Me.columnSERVICE_PENSION_FEE = New Global.System.Data.DataColumn("SERVICE_PENSION_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_PENSION_FEE)
            Me.columnSERVICE_STANDARD_FEE = New Global.System.Data.DataColumn("SERVICE_STANDARD_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_STANDARD_FEE)
            Me.columnSERVICE_GST_RATE = New Global.System.Data.DataColumn("SERVICE_GST_RATE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_GST_RATE)
            Me.columnSERVICE_COST_DEFAULT = New Global.System.Data.DataColumn("SERVICE_COST_DEFAULT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_COST_DEFAULT)
            Me.columnSERVICE_DELETED = New Global.System.Data.DataColumn("SERVICE_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_DELETED)
            Me.columnSERVICE_MBS_DESC = New Global.System.Data.DataColumn("SERVICE_MBS_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_MBS_DESC)
            Me.columnSERVICE_START_DATE = New Global.System.Data.DataColumn("SERVICE_START_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_START_DATE)
            Me.columnSERVICE_END_DATE = New Global.System.Data.DataColumn("SERVICE_END_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_END_DATE)
            Me.columnSERVICE_CATEGORY = New Global.System.Data.DataColumn("SERVICE_CATEGORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_CATEGORY)
            Me.columnSERVICE_GROUP = New Global.System.Data.DataColumn("SERVICE_GROUP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_GROUP)
            Me.columnSERVICE_SUB_GROUP = New Global.System.Data.DataColumn("SERVICE_SUB_GROUP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_SUB_GROUP)
            Me.columnSERVICE_ITEM_TYPE = New Global.System.Data.DataColumn("SERVICE_ITEM_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ITEM_TYPE)
            Me.columnSERVICE_FEE_TYPE = New Global.System.Data.DataColumn("SERVICE_FEE_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_FEE_TYPE)
            Me.columnSERVICE_PROVIDER_TYPE = New Global.System.Data.DataColumn("SERVICE_PROVIDER_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_PROVIDER_TYPE)
            Me.columnSERVICE_DERIVEDFEES_DESC = New Global.System.Data.DataColumn("SERVICE_DERIVEDFEES_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_DERIVEDFEES_DESC)
            Me.columnSERVICE_ANAES_DETAILS = New Global.System.Data.DataColumn("SERVICE_ANAES_DETAILS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ANAES_DETAILS)
            Me.columnSERVICE_REQUEST_TYPE = New Global.System.Data.DataColumn("SERVICE_REQUEST_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_REQUEST_TYPE)
            Me.columnSERVICE_ISNEW_ITEM = New Global.System.Data.DataColumn("SERVICE_ISNEW_ITEM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISNEW_ITEM)
            Me.columnSERVICE_ISITEM_CHANGED = New Global.System.Data.DataColumn("SERVICE_ISITEM_CHANGED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISITEM_CHANGED)
            Me.columnSERVICE_ISFEE_CHANGED = New Global.System.Data.DataColumn("SERVICE_ISFEE_CHANGED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISFEE_CHANGED)
            Me.columnSERVICE_ISANAES_CHANGED = New Global.System.Data.DataColumn("SERVICE_ISANAES_CHANGED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISANAES_CHANGED)
            Me.columnSERVICE_ISDESC_CHANGED = New Global.System.Data.DataColumn("SERVICE_ISDESC_CHANGED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISDESC_CHANGED)
            Me.columnSERVICE_SUB_ITEM = New Global.System.Data.DataColumn("SERVICE_SUB_ITEM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_SUB_ITEM)
            Me.columnSERVICE_SERV_SUBTYPE = New Global.System.Data.DataColumn("SERVICE_SERV_SUBTYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_SERV_SUBTYPE)
            Me.columnSERVICE_ISGST = New Global.System.Data.DataColumn("SERVICE_ISGST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_ISGST)
            Me.columnSERVICE_REPORT_FEE = New Global.System.Data.DataColumn("SERVICE_REPORT_FEE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_REPORT_FEE)
            Me.columnSERVICE_REBATE_100 = New Global.System.Data.DataColumn("SERVICE_REBATE_100", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_REBATE_100)
            Me.columnSERVICE_BENEFIT_TYPE = New Global.System.Data.DataColumn("SERVICE_BENEFIT_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSERVICE_BENEFIT_TYPE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewSERVICE_DETAILRow() As SERVICE_DETAILRow
            Return CType(Me.NewRow,SERVICE_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SERVICE_DETAILRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SERVICE_DETAILRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SERVICE_DETAILRowChanged(Me, New SERVICE_DETAILRowChangeEvent(CType(e.Row,SERVICE_DETAILRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SERVICE_DETAILRowChanging(Me, New SERVICE_DETAILRowChangeEvent(CType(e.Row,SERVICE_DETAILRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SERVICE_DETAILRowDeleted(Me, New SERVICE_DETAILRowChangeEvent(CType(e.Row,SERVICE_DETAILRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SERVICE_DETAILRowDeleting(Me, New SERVICE_DETAILRowChangeEvent(CType(e.Row,SERVICE_DETAILRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveSERVICE_DETAILRow(ByVal row As SERVICE_DETAILRow)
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
            attribute2.FixedValue = "SERVICE_DETAILDataTable"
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
    Partial Public Class PAYMENT_REPORT_NEWDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnAMOUNT As Global.System.Data.DataColumn
        
        Private columnRECEIPTNO As Global.System.Data.DataColumn
        
        Private columnCASH As Global.System.Data.DataColumn
        
        Private columnEFTPOS As Global.System.Data.DataColumn
        
        Private columnCHEQUE As Global.System.Data.DataColumn
        
        Private columnCHEQUENO As Global.System.Data.DataColumn
        
        Private columnCREDITCARD As Global.System.Data.DataColumn
        
        Private columnCCAUTHNO As Global.System.Data.DataColumn
        
        Private columnONLINEAMT As Global.System.Data.DataColumn
        
        Private columnOTHERAMT As Global.System.Data.DataColumn
        
        Private columnTITLE As Global.System.Data.DataColumn
        
        Private columnLASTNAME As Global.System.Data.DataColumn
        
        Private columnFIRSTNAME As Global.System.Data.DataColumn
        
        Private columnMI As Global.System.Data.DataColumn
        
        Private columnDOCID As Global.System.Data.DataColumn
        
        Private columnSTAFFCODE As Global.System.Data.DataColumn
        
        Private columnPAYMENTDATE As Global.System.Data.DataColumn
        
        Private columnRECEIVEDTITLE As Global.System.Data.DataColumn
        
        Private columnRECEIVEDLNAME As Global.System.Data.DataColumn
        
        Private columnRECEIVEDFNAME As Global.System.Data.DataColumn
        
        Private columnRECEIVEDMI As Global.System.Data.DataColumn
        
        Private columnPAIDTITLE As Global.System.Data.DataColumn
        
        Private columnPAIDLNAME As Global.System.Data.DataColumn
        
        Private columnPAIDFNAME As Global.System.Data.DataColumn
        
        Private columnPAIDMI As Global.System.Data.DataColumn
        
        Private columnWRITTENAMT As Global.System.Data.DataColumn
        
        Private columnBILLDOCPROV As Global.System.Data.DataColumn
        
        Private columnGST As Global.System.Data.DataColumn
        
        Private columnCHEQUE2 As Global.System.Data.DataColumn
        
        Private columnCHEQUE2NO As Global.System.Data.DataColumn
        
        Private columnCHEQUE3 As Global.System.Data.DataColumn
        
        Private columnCHEQUE3NO As Global.System.Data.DataColumn
        
        Private columnCHEQUETOTAL As Global.System.Data.DataColumn
        
        Private columnPAYMENTID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PAYMENT_REPORT_NEW"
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
        Public ReadOnly Property AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECEIPTNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIPTNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CASHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCASH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EFTPOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEFTPOS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUENOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUENO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CREDITCARDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCREDITCARD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CCAUTHNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCCAUTHNO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ONLINEAMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnONLINEAMT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OTHERAMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOTHERAMT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTITLE
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PAYMENT_REPORT_NEWRowChanging As PAYMENT_REPORT_NEWRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PAYMENT_REPORT_NEWRowChanged As PAYMENT_REPORT_NEWRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PAYMENT_REPORT_NEWRowDeleting As PAYMENT_REPORT_NEWRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PAYMENT_REPORT_NEWRowDeleted As PAYMENT_REPORT_NEWRowChangeEventHandler
        
    End Class
    
End Class
