Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OBS_RecDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddOBS_RecRow(ByVal OBSREC_ID As Integer, ByVal POBS_ID As Integer, ByVal OBSREC_RECDATE As Date, ByVal OBSREC_WEIGHT As Decimal, ByVal OBSREC_BPSYS As Integer, ByVal OBSREC_BPDIA As Integer, ByVal OBSREC_OEDEMA As String, ByVal OBSREC_SIZE As Short, ByVal OBSREC_FH As String, ByVal OBSREC_FHH As String, ByVal OBSREC_PRESENTATION As String, ByVal OBSREC_URINE1 As String, ByVal OBSREC_CLIN As String, ByVal OBSREC_COMMENT As String, ByVal OBSREC_FETAL_MOVE As String, ByVal OBSREC_HEAD_DESC As String, ByVal OBSREC_PEL_EXAM As String, ByVal OBSREC_SIZE_DAYS As Integer) As OBS_RecRow
            Dim rowOBS_RecRow As OBS_RecRow = CType(Me.NewRow,OBS_RecRow)
            Dim columnValuesArray() As Object = New Object() {OBSREC_ID, POBS_ID, OBSREC_RECDATE, OBSREC_WEIGHT, OBSREC_BPSYS, OBSREC_BPDIA, OBSREC_OEDEMA, OBSREC_SIZE, OBSREC_FH, OBSREC_FHH, OBSREC_PRESENTATION, OBSREC_URINE1, OBSREC_CLIN, OBSREC_COMMENT, OBSREC_FETAL_MOVE, OBSREC_HEAD_DESC, OBSREC_PEL_EXAM, OBSREC_SIZE_DAYS}
            rowOBS_RecRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowOBS_RecRow)
            Return rowOBS_RecRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As OBS_RecDataTable = CType(MyBase.Clone,OBS_RecDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New OBS_RecDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnOBSREC_ID = MyBase.Columns("OBSREC_ID")
            Me.columnPOBS_ID = MyBase.Columns("POBS_ID")
            Me.columnOBSREC_RECDATE = MyBase.Columns("OBSREC_RECDATE")
            Me.columnOBSREC_WEIGHT = MyBase.Columns("OBSREC_WEIGHT")
            Me.columnOBSREC_BPSYS = MyBase.Columns("OBSREC_BPSYS")
            Me.columnOBSREC_BPDIA = MyBase.Columns("OBSREC_BPDIA")
            Me.columnOBSREC_OEDEMA = MyBase.Columns("OBSREC_OEDEMA")
            Me.columnOBSREC_SIZE = MyBase.Columns("OBSREC_SIZE")
            Me.columnOBSREC_FH = MyBase.Columns("OBSREC_FH")
            Me.columnOBSREC_FHH = MyBase.Columns("OBSREC_FHH")
            Me.columnOBSREC_PRESENTATION = MyBase.Columns("OBSREC_PRESENTATION")
            Me.columnOBSREC_URINE1 = MyBase.Columns("OBSREC_URINE1")
            Me.columnOBSREC_CLIN = MyBase.Columns("OBSREC_CLIN")
            Me.columnOBSREC_COMMENT = MyBase.Columns("OBSREC_COMMENT")
            Me.columnOBSREC_FETAL_MOVE = MyBase.Columns("OBSREC_FETAL_MOVE")
            Me.columnOBSREC_HEAD_DESC = MyBase.Columns("OBSREC_HEAD_DESC")
            Me.columnOBSREC_PEL_EXAM = MyBase.Columns("OBSREC_PEL_EXAM")
            Me.columnOBSREC_SIZE_DAYS = MyBase.Columns("OBSREC_SIZE_DAYS")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnOBSREC_ID = New Global.System.Data.DataColumn("OBSREC_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_ID)
            Me.columnPOBS_ID = New Global.System.Data.DataColumn("POBS_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ID)
            Me.columnOBSREC_RECDATE = New Global.System.Data.DataColumn("OBSREC_RECDATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_RECDATE)
            Me.columnOBSREC_WEIGHT = New Global.System.Data.DataColumn("OBSREC_WEIGHT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_WEIGHT)
            Me.columnOBSREC_BPSYS = New Global.System.Data.DataColumn("OBSREC_BPSYS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_BPSYS)
            Me.columnOBSREC_BPDIA = New Global.System.Data.DataColumn("OBSREC_BPDIA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_BPDIA)
            Me.columnOBSREC_OEDEMA = New Global.System.Data.DataColumn("OBSREC_OEDEMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_OEDEMA)
            Me.columnOBSREC_SIZE = New Global.System.Data.DataColumn("OBSREC_SIZE", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_SIZE)
            Me.columnOBSREC_FH = New Global.System.Data.DataColumn("OBSREC_FH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_FH)
            Me.columnOBSREC_FHH = New Global.System.Data.DataColumn("OBSREC_FHH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_FHH)
            Me.columnOBSREC_PRESENTATION = New Global.System.Data.DataColumn("OBSREC_PRESENTATION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_PRESENTATION)
            Me.columnOBSREC_URINE1 = New Global.System.Data.DataColumn("OBSREC_URINE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_URINE1)
            Me.columnOBSREC_CLIN = New Global.System.Data.DataColumn("OBSREC_CLIN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_CLIN)
            Me.columnOBSREC_COMMENT = New Global.System.Data.DataColumn("OBSREC_COMMENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_COMMENT)
            Me.columnOBSREC_FETAL_MOVE = New Global.System.Data.DataColumn("OBSREC_FETAL_MOVE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_FETAL_MOVE)
            Me.columnOBSREC_HEAD_DESC = New Global.System.Data.DataColumn("OBSREC_HEAD_DESC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_HEAD_DESC)
            Me.columnOBSREC_PEL_EXAM = New Global.System.Data.DataColumn("OBSREC_PEL_EXAM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_PEL_EXAM)
            Me.columnOBSREC_SIZE_DAYS = New Global.System.Data.DataColumn("OBSREC_SIZE_DAYS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSREC_SIZE_DAYS)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewOBS_RecRow() As OBS_RecRow
            Return CType(Me.NewRow,OBS_RecRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New OBS_RecRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(OBS_RecRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OBS_RecRowChangedEvent) Is Nothing) Then
                RaiseEvent OBS_RecRowChanged(Me, New OBS_RecRowChangeEvent(CType(e.Row,OBS_RecRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OBS_RecRowChangingEvent) Is Nothing) Then
                RaiseEvent OBS_RecRowChanging(Me, New OBS_RecRowChangeEvent(CType(e.Row,OBS_RecRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OBS_RecRowDeletedEvent) Is Nothing) Then
                RaiseEvent OBS_RecRowDeleted(Me, New OBS_RecRowChangeEvent(CType(e.Row,OBS_RecRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OBS_RecRowDeletingEvent) Is Nothing) Then
                RaiseEvent OBS_RecRowDeleting(Me, New OBS_RecRowChangeEvent(CType(e.Row,OBS_RecRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveOBS_RecRow(ByVal row As OBS_RecRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSOBS = New DSOBS()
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
            attribute2.FixedValue = "OBS_RecDataTable"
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
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class PatientDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnFAMILY_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE As Global.System.Data.DataColumn
        
        Private columnPATIENT_TITLE As Global.System.Data.DataColumn
        
        Private columnPATIENT_FNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_LNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_MI As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREF_NAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_DOB As Global.System.Data.DataColumn
        
        Private columnPATIENT_SEX As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_SUBURB As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_PCODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_STATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_R_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_SUBURB As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_PCODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_STATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_P_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPATIENT_H_PHONE As Global.System.Data.DataColumn
        
        Private columnPATIENT_W_PHONE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MOBILE As Global.System.Data.DataColumn
        
        Private columnPATIENT_EMAIL As Global.System.Data.DataColumn
        
        Private columnPATIENT_EMERGENCY_CONTACT As Global.System.Data.DataColumn
        
        Private columnPATIENT_BLOOD_GROUP As Global.System.Data.DataColumn
        
        Private columnPATIENT_MARITAL_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_OCCUPATION As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_FIRST_VISIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_CR_LIMIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_COMMENT As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREF_DOCTOR As Global.System.Data.DataColumn
        
        Private columnPATIENT_FAMILY_HEAD As Global.System.Data.DataColumn
        
        Private columnPATIENT_RELIGION As Global.System.Data.DataColumn
        
        Private columnPATIENT_ETHNICITY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING As Global.System.Data.DataColumn
        
        Private columnPATIENT_DRINKING As Global.System.Data.DataColumn
        
        Private columnPATIENT_PENSION_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_BILLING_STATUS As Global.System.Data.DataColumn
        
        Private columnPATIENT_DECEASED As Global.System.Data.DataColumn
        
        Private columnPATIENT_CREDIT_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_FILE_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_ADDRESS_SAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_ACTIVE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_VALIDTO As Global.System.Data.DataColumn
        
        Private columnPATIENT_PENSION_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_DVA_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_SAFETY_NET_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_HOSPITAL_UR_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_WORK_COVER_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_AUST_CARD_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_EXT As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_TITLE As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_LNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_FNAME As Global.System.Data.DataColumn
        
        Private columnPATIENT_REG_BY_MI As Global.System.Data.DataColumn
        
        Private columnPATIENT_AMOUNT_DUE As Global.System.Data.DataColumn
        
        Private columnPATIENT_OCCUPATION_NOTES As Global.System.Data.DataColumn
        
        Private columnPATIENT_SOCIAL_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_S_A_HABIT_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_ALLERGY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SEXUALITY As Global.System.Data.DataColumn
        
        Private columnPATIENT_ELITE_SPORTSPERSON As Global.System.Data.DataColumn
        
        Private columnPATIENT_NUMBER As Global.System.Data.DataColumn
        
        Private columnPATIENT_IS_OBSTETRIC As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_MED_HISTORY As Global.System.Data.DataColumn
        
        Private columnPATIENT_FAX_NO As Global.System.Data.DataColumn
        
        Private columnPATIENT_IS_ADOPTED As Global.System.Data.DataColumn
        
        Private columnPATIENT_PREG_CODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_DECEASED_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_APP_DNA As Global.System.Data.DataColumn
        
        Private columnPATIENT_APP_COUNT As Global.System.Data.DataColumn
        
        Private columnPATIENT_COMMUNITY_CODE As Global.System.Data.DataColumn
        
        Private columnPATIENT_PROV_CHILDID As Global.System.Data.DataColumn
        
        Private columnPATIENT_ATSI_IND As Global.System.Data.DataColumn
        
        Private columnPATIENT_HEPB_BIRTHDOSE_DT As Global.System.Data.DataColumn
        
        Private columnPATIENT_HEPB_BIRTHDOSE_IND As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_UPDATE_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARESTATUS_DESC As Global.System.Data.DataColumn
        
        Private columnPATIENT_MEDICARE_IS_SUCC As Global.System.Data.DataColumn
        
        Private columnPATIENT_BILLTO_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_NO_KNOWN_FAM_HISTORY As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Patient"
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
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FAMILY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFAMILY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MEDICAREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MEDICARE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_TITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PREF_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREF_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DOBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DOB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SEXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SEX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_R_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_R_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_ADDRESS1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_ADDRESS1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_ADDRESS2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_ADDRESS2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_SUBURBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_SUBURB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_PCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_PCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_P_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_P_COUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_H_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_H_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_W_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_W_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MOBILEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MOBILE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_EMAILColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_EMAIL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_EMERGENCY_CONTACTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_EMERGENCY_CONTACT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_BLOOD_GROUPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BLOOD_GROUP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_MARITAL_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_MARITAL_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_OCCUPATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_OCCUPATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_REG_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_REG_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FIRST_VISITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FIRST_VISIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_CR_LIMITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_CR_LIMIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_COMMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_COMMENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PREF_DOCTORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PREF_DOCTOR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_FAMILY_HEADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_FAMILY_HEAD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_RELIGIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_RELIGION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ETHNICITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ETHNICITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DRINKINGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DRINKING
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_PENSION_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_PENSION_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_BILLING_STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_BILLING_STATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_DECEASEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_DECEASED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_CREDIT_HISTORYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_CREDIT_HISTORY
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PatientRowChanging As PatientRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PatientRowChanged As PatientRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PatientRowDeleting As PatientRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PatientRowDeleted As PatientRowChangeEventHandler
        
    End Class
    
End Class
