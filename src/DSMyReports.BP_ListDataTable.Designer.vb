Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class BP_ListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_TBL_REFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_TBL_REF
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property INVOICE_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVOICE_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RCVD_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRCVD_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_TO_AGENCY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_TO_AGENCY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PAIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_PAID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FOR_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FOR_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_PATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DOCTOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DOCTOR_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_IND_FAMILY_AGENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_IND_FAMILY_AGENCY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFF_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_DRAWN_BY_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_DRAWN_BY_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SUBTOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SUBTOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST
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
        Public ReadOnly Property HCLMD_PAY_RUN_NUMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PAY_RUN_NUM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ITYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnITYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property INVDTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVDT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_PMS_CLAIM_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_PMS_CLAIM_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property HCLMD_REJECTIONIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHCLMD_REJECTIONID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_FEETYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_FEETYPE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As BP_ListRow
            Get
                Return CType(Me.Rows(index),BP_ListRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBP_ListRow(ByVal row As BP_ListRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBP_ListRow(ByVal HCLMD_TBL_REF As String, ByVal ID As Integer, ByVal INVOICE_NO As String, ByVal BILL_DATE As Date, ByVal RCVD_DATE As Date, ByVal BILL_STATUS As String, ByVal BILL_TO_AGENCY_CODE As String, ByVal BILL_PAID As String, ByVal BILL_FOR_LNAME As String, ByVal BILL_FOR_FNAME As String, ByVal BILL_PATIENT_ID As Integer, ByVal BILL_DOCTOR_ID As Integer, ByVal BILL_IND_FAMILY_AGENCY As String, ByVal STAFF_CODE As String, ByVal BILL_DRAWN_BY_CODE As String, ByVal BILL_ITEM_SUBTOTAL As Decimal, ByVal BILL_ITEM_GST As Decimal, ByVal BILL_ITEM_TOTAL As Decimal, ByVal BILL_ITEM_PAID As String, ByVal BILL_ITEM_PAID_AMOUNT As Decimal, ByVal BILL_ITEM_SERVICE_CODE As String, ByVal BILL_ITEM_GST_APPL As String, ByVal HCLMD_PAY_RUN_NUM As String, ByVal ITYPE As String, ByVal INVDT As Date, ByVal HCLMD_PMS_CLAIM_ID As String, ByVal HCLMD_REJECTIONID As Integer, ByVal BILL_FEETYPE As String) As BP_ListRow
            Dim rowBP_ListRow As BP_ListRow = CType(Me.NewRow,BP_ListRow)
            Dim columnValuesArray() As Object = New Object() {HCLMD_TBL_REF, ID, INVOICE_NO, BILL_DATE, RCVD_DATE, BILL_STATUS, BILL_TO_AGENCY_CODE, BILL_PAID, BILL_FOR_LNAME, BILL_FOR_FNAME, BILL_PATIENT_ID, BILL_DOCTOR_ID, BILL_IND_FAMILY_AGENCY, STAFF_CODE, BILL_DRAWN_BY_CODE, BILL_ITEM_SUBTOTAL, BILL_ITEM_GST, BILL_ITEM_TOTAL, BILL_ITEM_PAID, BILL_ITEM_PAID_AMOUNT, BILL_ITEM_SERVICE_CODE, BILL_ITEM_GST_APPL, HCLMD_PAY_RUN_NUM, ITYPE, INVDT, HCLMD_PMS_CLAIM_ID, HCLMD_REJECTIONID, BILL_FEETYPE}
            rowBP_ListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBP_ListRow)
            Return rowBP_ListRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As BP_ListDataTable = CType(MyBase.Clone,BP_ListDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BP_ListDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnHCLMD_TBL_REF = MyBase.Columns("HCLMD_TBL_REF")
            Me.columnID = MyBase.Columns("ID")
            Me.columnINVOICE_NO = MyBase.Columns("INVOICE_NO")
            Me.columnBILL_DATE = MyBase.Columns("BILL_DATE")
            Me.columnRCVD_DATE = MyBase.Columns("RCVD_DATE")
            Me.columnBILL_STATUS = MyBase.Columns("BILL_STATUS")
            Me.columnBILL_TO_AGENCY_CODE = MyBase.Columns("BILL_TO_AGENCY_CODE")
            Me.columnBILL_PAID = MyBase.Columns("BILL_PAID")
            Me.columnBILL_FOR_LNAME = MyBase.Columns("BILL_FOR_LNAME")
            Me.columnBILL_FOR_FNAME = MyBase.Columns("BILL_FOR_FNAME")
            Me.columnBILL_PATIENT_ID = MyBase.Columns("BILL_PATIENT_ID")
            Me.columnBILL_DOCTOR_ID = MyBase.Columns("BILL_DOCTOR_ID")
            Me.columnBILL_IND_FAMILY_AGENCY = MyBase.Columns("BILL_IND_FAMILY_AGENCY")
            Me.columnSTAFF_CODE = MyBase.Columns("STAFF_CODE")
            Me.columnBILL_DRAWN_BY_CODE = MyBase.Columns("BILL_DRAWN_BY_CODE")
            Me.columnBILL_ITEM_SUBTOTAL = MyBase.Columns("BILL_ITEM_SUBTOTAL")
            Me.columnBILL_ITEM_GST = MyBase.Columns("BILL_ITEM_GST")
            Me.columnBILL_ITEM_TOTAL = MyBase.Columns("BILL_ITEM_TOTAL")
            Me.columnBILL_ITEM_PAID = MyBase.Columns("BILL_ITEM_PAID")
            Me.columnBILL_ITEM_PAID_AMOUNT = MyBase.Columns("BILL_ITEM_PAID_AMOUNT")
            Me.columnBILL_ITEM_SERVICE_CODE = MyBase.Columns("BILL_ITEM_SERVICE_CODE")
            Me.columnBILL_ITEM_GST_APPL = MyBase.Columns("BILL_ITEM_GST_APPL")
            Me.columnHCLMD_PAY_RUN_NUM = MyBase.Columns("HCLMD_PAY_RUN_NUM")
            Me.columnITYPE = MyBase.Columns("ITYPE")
            Me.columnINVDT = MyBase.Columns("INVDT")
            Me.columnHCLMD_PMS_CLAIM_ID = MyBase.Columns("HCLMD_PMS_CLAIM_ID")
            Me.columnHCLMD_REJECTIONID = MyBase.Columns("HCLMD_REJECTIONID")
            Me.columnBILL_FEETYPE = MyBase.Columns("BILL_FEETYPE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnHCLMD_TBL_REF = New Global.System.Data.DataColumn("HCLMD_TBL_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_TBL_REF)
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnINVOICE_NO = New Global.System.Data.DataColumn("INVOICE_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVOICE_NO)
            Me.columnBILL_DATE = New Global.System.Data.DataColumn("BILL_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DATE)
            Me.columnRCVD_DATE = New Global.System.Data.DataColumn("RCVD_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRCVD_DATE)
            Me.columnBILL_STATUS = New Global.System.Data.DataColumn("BILL_STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_STATUS)
            Me.columnBILL_TO_AGENCY_CODE = New Global.System.Data.DataColumn("BILL_TO_AGENCY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_TO_AGENCY_CODE)
            Me.columnBILL_PAID = New Global.System.Data.DataColumn("BILL_PAID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PAID)
            Me.columnBILL_FOR_LNAME = New Global.System.Data.DataColumn("BILL_FOR_LNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FOR_LNAME)
            Me.columnBILL_FOR_FNAME = New Global.System.Data.DataColumn("BILL_FOR_FNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FOR_FNAME)
            Me.columnBILL_PATIENT_ID = New Global.System.Data.DataColumn("BILL_PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_PATIENT_ID)
            Me.columnBILL_DOCTOR_ID = New Global.System.Data.DataColumn("BILL_DOCTOR_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DOCTOR_ID)
            Me.columnBILL_IND_FAMILY_AGENCY = New Global.System.Data.DataColumn("BILL_IND_FAMILY_AGENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_IND_FAMILY_AGENCY)
            Me.columnSTAFF_CODE = New Global.System.Data.DataColumn("STAFF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CODE)
            Me.columnBILL_DRAWN_BY_CODE = New Global.System.Data.DataColumn("BILL_DRAWN_BY_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_DRAWN_BY_CODE)
            Me.columnBILL_ITEM_SUBTOTAL = New Global.System.Data.DataColumn("BILL_ITEM_SUBTOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SUBTOTAL)
            Me.columnBILL_ITEM_GST = New Global.System.Data.DataColumn("BILL_ITEM_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST)
            Me.columnBILL_ITEM_TOTAL = New Global.System.Data.DataColumn("BILL_ITEM_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_TOTAL)
            Me.columnBILL_ITEM_PAID = New Global.System.Data.DataColumn("BILL_ITEM_PAID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID)
            Me.columnBILL_ITEM_PAID_AMOUNT = New Global.System.Data.DataColumn("BILL_ITEM_PAID_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_PAID_AMOUNT)
            Me.columnBILL_ITEM_SERVICE_CODE = New Global.System.Data.DataColumn("BILL_ITEM_SERVICE_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SERVICE_CODE)
            Me.columnBILL_ITEM_GST_APPL = New Global.System.Data.DataColumn("BILL_ITEM_GST_APPL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST_APPL)
            Me.columnHCLMD_PAY_RUN_NUM = New Global.System.Data.DataColumn("HCLMD_PAY_RUN_NUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PAY_RUN_NUM)
            Me.columnITYPE = New Global.System.Data.DataColumn("ITYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnITYPE)
            Me.columnINVDT = New Global.System.Data.DataColumn("INVDT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnINVDT)
            Me.columnHCLMD_PMS_CLAIM_ID = New Global.System.Data.DataColumn("HCLMD_PMS_CLAIM_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_PMS_CLAIM_ID)
            Me.columnHCLMD_REJECTIONID = New Global.System.Data.DataColumn("HCLMD_REJECTIONID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHCLMD_REJECTIONID)
            Me.columnBILL_FEETYPE = New Global.System.Data.DataColumn("BILL_FEETYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_FEETYPE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBP_ListRow() As BP_ListRow
            Return CType(Me.NewRow,BP_ListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New BP_ListRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BP_ListRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BP_ListRowChangedEvent) Is Nothing) Then
                RaiseEvent BP_ListRowChanged(Me, New BP_ListRowChangeEvent(CType(e.Row,BP_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BP_ListRowChangingEvent) Is Nothing) Then
                RaiseEvent BP_ListRowChanging(Me, New BP_ListRowChangeEvent(CType(e.Row,BP_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BP_ListRowDeletedEvent) Is Nothing) Then
                RaiseEvent BP_ListRowDeleted(Me, New BP_ListRowChangeEvent(CType(e.Row,BP_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BP_ListRowDeletingEvent) Is Nothing) Then
                RaiseEvent BP_ListRowDeleting(Me, New BP_ListRowChangeEvent(CType(e.Row,BP_ListRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveBP_ListRow(ByVal row As BP_ListRow)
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
            attribute2.FixedValue = "BP_ListDataTable"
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
    Partial Public Class Medicare_ListDataTable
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
        
        Private columnHCLMD_SRVG_PROVNO As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Medicare_List"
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
        
    End Class
    
End Class
