Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAT_OBSDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnPOBS_ID = New Global.System.Data.DataColumn("POBS_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ID)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnPOBS_PREGNANCY_NO = New Global.System.Data.DataColumn("POBS_PREGNANCY_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_PREGNANCY_NO)
            Me.columnPOBS_LNMP = New Global.System.Data.DataColumn("POBS_LNMP", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_LNMP)
            Me.columnPOBS_EDC = New Global.System.Data.DataColumn("POBS_EDC", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_EDC)
            Me.columnPOBS_EDCSCAN = New Global.System.Data.DataColumn("POBS_EDCSCAN", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_EDCSCAN)
            Me.columnPOBS_USESCAN = New Global.System.Data.DataColumn("POBS_USESCAN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_USESCAN)
            Me.columnPOBS_IS_CERTAIN = New Global.System.Data.DataColumn("POBS_IS_CERTAIN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_IS_CERTAIN)
            Me.columnPOBS_LMPCYCLE = New Global.System.Data.DataColumn("POBS_LMPCYCLE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_LMPCYCLE)
            Me.columnPOBS_LMP_IRREGULAR = New Global.System.Data.DataColumn("POBS_LMP_IRREGULAR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_LMP_IRREGULAR)
            Me.columnPOBS_TWINTRIPLET = New Global.System.Data.DataColumn("POBS_TWINTRIPLET", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_TWINTRIPLET)
            Me.columnPOBS_GESTATION = New Global.System.Data.DataColumn("POBS_GESTATION", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_GESTATION)
            Me.columnPOBS_FEEDING = New Global.System.Data.DataColumn("POBS_FEEDING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_FEEDING)
            Me.columnPOBS_EPISIOTOMY = New Global.System.Data.DataColumn("POBS_EPISIOTOMY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_EPISIOTOMY)
            Me.columnPOBS_DELPRESENTATION = New Global.System.Data.DataColumn("POBS_DELPRESENTATION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_DELPRESENTATION)
            Me.columnPOBS_INDUCTION = New Global.System.Data.DataColumn("POBS_INDUCTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_INDUCTION)
            Me.columnPOBS_NOTES = New Global.System.Data.DataColumn("POBS_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_NOTES)
            Me.columnPOBS_DATE1 = New Global.System.Data.DataColumn("POBS_DATE1", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_DATE1)
            Me.columnPOBS_HB1 = New Global.System.Data.DataColumn("POBS_HB1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_HB1)
            Me.columnPOBS_AB1 = New Global.System.Data.DataColumn("POBS_AB1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_AB1)
            Me.columnPOBS_URINE1 = New Global.System.Data.DataColumn("POBS_URINE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_URINE1)
            Me.columnPOBS_RUBELLA1 = New Global.System.Data.DataColumn("POBS_RUBELLA1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_RUBELLA1)
            Me.columnPOBS_SYPHILIS1 = New Global.System.Data.DataColumn("POBS_SYPHILIS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_SYPHILIS1)
            Me.columnPOBS_HEPB1 = New Global.System.Data.DataColumn("POBS_HEPB1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_HEPB1)
            Me.columnPOBS_HEPC1 = New Global.System.Data.DataColumn("POBS_HEPC1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_HEPC1)
            Me.columnPOBS_HIV1 = New Global.System.Data.DataColumn("POBS_HIV1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_HIV1)
            Me.columnPOBS_CMV1 = New Global.System.Data.DataColumn("POBS_CMV1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_CMV1)
            Me.columnPOBS_PAPSMEAR1 = New Global.System.Data.DataColumn("POBS_PAPSMEAR1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_PAPSMEAR1)
            Me.columnPOBS_ISCOMPLETE = New Global.System.Data.DataColumn("POBS_ISCOMPLETE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ISCOMPLETE)
            Me.columnPOBS_OUTCOME_TYPE = New Global.System.Data.DataColumn("POBS_OUTCOME_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_OUTCOME_TYPE)
            Me.columnPOBS_OUTCOME = New Global.System.Data.DataColumn("POBS_OUTCOME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_OUTCOME)
            Me.columnPOBS_FINISH_DATE = New Global.System.Data.DataColumn("POBS_FINISH_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_FINISH_DATE)
            Me.columnPOBS_SCAN_WEEKS = New Global.System.Data.DataColumn("POBS_SCAN_WEEKS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_SCAN_WEEKS)
            Me.columnPOBS_CARDIO = New Global.System.Data.DataColumn("POBS_CARDIO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_CARDIO)
            Me.columnPOBS_CHEST = New Global.System.Data.DataColumn("POBS_CHEST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_CHEST)
            Me.columnPOBS_BREASTS = New Global.System.Data.DataColumn("POBS_BREASTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_BREASTS)
            Me.columnPOBS_ABDOMEN = New Global.System.Data.DataColumn("POBS_ABDOMEN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ABDOMEN)
            Me.columnPOBS_PV = New Global.System.Data.DataColumn("POBS_PV", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_PV)
            Me.columnPOBS_LABOUR = New Global.System.Data.DataColumn("POBS_LABOUR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_LABOUR)
            Me.columnPOBS_PERINIUM = New Global.System.Data.DataColumn("POBS_PERINIUM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_PERINIUM)
            Me.columnPOBS_PLACENTA = New Global.System.Data.DataColumn("POBS_PLACENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_PLACENTA)
            Me.columnPOBS_COMPLICATION = New Global.System.Data.DataColumn("POBS_COMPLICATION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_COMPLICATION)
            Me.columnPOBS_HOSPITAL = New Global.System.Data.DataColumn("POBS_HOSPITAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_HOSPITAL)
            Me.columnPOBS_MSU = New Global.System.Data.DataColumn("POBS_MSU", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_MSU)
            Me.columnPOBS_SCAN_DAYS = New Global.System.Data.DataColumn("POBS_SCAN_DAYS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_SCAN_DAYS)
            Me.columnPOBS_IS_HIGH_RISK = New Global.System.Data.DataColumn("POBS_IS_HIGH_RISK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_IS_HIGH_RISK)
            Me.columnPOBS_RISK_REASON = New Global.System.Data.DataColumn("POBS_RISK_REASON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_RISK_REASON)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPAT_OBSRow() As PAT_OBSRow
            Return CType(Me.NewRow,PAT_OBSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PAT_OBSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PAT_OBSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PAT_OBSRowChangedEvent) Is Nothing) Then
                RaiseEvent PAT_OBSRowChanged(Me, New PAT_OBSRowChangeEvent(CType(e.Row,PAT_OBSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PAT_OBSRowChangingEvent) Is Nothing) Then
                RaiseEvent PAT_OBSRowChanging(Me, New PAT_OBSRowChangeEvent(CType(e.Row,PAT_OBSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PAT_OBSRowDeletedEvent) Is Nothing) Then
                RaiseEvent PAT_OBSRowDeleted(Me, New PAT_OBSRowChangeEvent(CType(e.Row,PAT_OBSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PAT_OBSRowDeletingEvent) Is Nothing) Then
                RaiseEvent PAT_OBSRowDeleting(Me, New PAT_OBSRowChangeEvent(CType(e.Row,PAT_OBSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePAT_OBSRow(ByVal row As PAT_OBSRow)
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
            attribute2.FixedValue = "PAT_OBSDataTable"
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
    Partial Public Class OBS_BabyDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnOB_ID As Global.System.Data.DataColumn
        
        Private columnPOBS_ID As Global.System.Data.DataColumn
        
        Private columnOB_BABY_LASTNAME As Global.System.Data.DataColumn
        
        Private columnOB_BABY_FIRSTNAME As Global.System.Data.DataColumn
        
        Private columnOB_BABY_MIDDLENAME As Global.System.Data.DataColumn
        
        Private columnOB_BABY_SEX As Global.System.Data.DataColumn
        
        Private columnOB_BABY_WEIGHT As Global.System.Data.DataColumn
        
        Private columnOB_BABY_APGAR1 As Global.System.Data.DataColumn
        
        Private columnOB_BABY_APGAR5 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "OBS_Baby"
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
        Public ReadOnly Property OB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_LASTNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_LASTNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_FIRSTNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_FIRSTNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_MIDDLENAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_MIDDLENAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_SEXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_SEX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_WEIGHTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_WEIGHT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_APGAR1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_APGAR1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OB_BABY_APGAR5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOB_BABY_APGAR5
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
        Default Public ReadOnly Property Item(ByVal index As Integer) As OBS_BabyRow
            Get
                Return CType(Me.Rows(index),OBS_BabyRow)
            End Get
        End Property
        
        Public Event OBS_BabyRowChanging As OBS_BabyRowChangeEventHandler
        
        Public Event OBS_BabyRowChanged As OBS_BabyRowChangeEventHandler
        
        Public Event OBS_BabyRowDeleting As OBS_BabyRowChangeEventHandler
        
        Public Event OBS_BabyRowDeleted As OBS_BabyRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddOBS_BabyRow(ByVal row As OBS_BabyRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddOBS_BabyRow(ByVal OB_ID As Integer, ByVal POBS_ID As Integer, ByVal OB_BABY_LASTNAME As String, ByVal OB_BABY_FIRSTNAME As String, ByVal OB_BABY_MIDDLENAME As String, ByVal OB_BABY_SEX As String, ByVal OB_BABY_WEIGHT As String, ByVal OB_BABY_APGAR1 As String, ByVal OB_BABY_APGAR5 As String) As OBS_BabyRow
            Dim rowOBS_BabyRow As OBS_BabyRow = CType(Me.NewRow,OBS_BabyRow)
            Dim columnValuesArray() As Object = New Object() {OB_ID, POBS_ID, OB_BABY_LASTNAME, OB_BABY_FIRSTNAME, OB_BABY_MIDDLENAME, OB_BABY_SEX, OB_BABY_WEIGHT, OB_BABY_APGAR1, OB_BABY_APGAR5}
            rowOBS_BabyRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowOBS_BabyRow)
            Return rowOBS_BabyRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As OBS_BabyDataTable = CType(MyBase.Clone,OBS_BabyDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New OBS_BabyDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnOB_ID = MyBase.Columns("OB_ID")
            Me.columnPOBS_ID = MyBase.Columns("POBS_ID")
            Me.columnOB_BABY_LASTNAME = MyBase.Columns("OB_BABY_LASTNAME")
            Me.columnOB_BABY_FIRSTNAME = MyBase.Columns("OB_BABY_FIRSTNAME")
            Me.columnOB_BABY_MIDDLENAME = MyBase.Columns("OB_BABY_MIDDLENAME")
            Me.columnOB_BABY_SEX = MyBase.Columns("OB_BABY_SEX")
            Me.columnOB_BABY_WEIGHT = MyBase.Columns("OB_BABY_WEIGHT")
            Me.columnOB_BABY_APGAR1 = MyBase.Columns("OB_BABY_APGAR1")
            Me.columnOB_BABY_APGAR5 = MyBase.Columns("OB_BABY_APGAR5")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnOB_ID = New Global.System.Data.DataColumn("OB_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_ID)
            Me.columnPOBS_ID = New Global.System.Data.DataColumn("POBS_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ID)
            Me.columnOB_BABY_LASTNAME = New Global.System.Data.DataColumn("OB_BABY_LASTNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_LASTNAME)
            Me.columnOB_BABY_FIRSTNAME = New Global.System.Data.DataColumn("OB_BABY_FIRSTNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_FIRSTNAME)
            Me.columnOB_BABY_MIDDLENAME = New Global.System.Data.DataColumn("OB_BABY_MIDDLENAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_MIDDLENAME)
            Me.columnOB_BABY_SEX = New Global.System.Data.DataColumn("OB_BABY_SEX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_SEX)
            Me.columnOB_BABY_WEIGHT = New Global.System.Data.DataColumn("OB_BABY_WEIGHT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_WEIGHT)
            Me.columnOB_BABY_APGAR1 = New Global.System.Data.DataColumn("OB_BABY_APGAR1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_APGAR1)
            Me.columnOB_BABY_APGAR5 = New Global.System.Data.DataColumn("OB_BABY_APGAR5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOB_BABY_APGAR5)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewOBS_BabyRow() As OBS_BabyRow
            Return CType(Me.NewRow,OBS_BabyRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New OBS_BabyRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(OBS_BabyRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OBS_BabyRowChangedEvent) Is Nothing) Then
                RaiseEvent OBS_BabyRowChanged(Me, New OBS_BabyRowChangeEvent(CType(e.Row,OBS_BabyRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OBS_BabyRowChangingEvent) Is Nothing) Then
                RaiseEvent OBS_BabyRowChanging(Me, New OBS_BabyRowChangeEvent(CType(e.Row,OBS_BabyRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OBS_BabyRowDeletedEvent) Is Nothing) Then
                RaiseEvent OBS_BabyRowDeleted(Me, New OBS_BabyRowChangeEvent(CType(e.Row,OBS_BabyRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OBS_BabyRowDeletingEvent) Is Nothing) Then
                RaiseEvent OBS_BabyRowDeleting(Me, New OBS_BabyRowChangeEvent(CType(e.Row,OBS_BabyRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
