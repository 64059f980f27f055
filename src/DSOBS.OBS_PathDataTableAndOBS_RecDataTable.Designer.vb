Option Strict Off
Option Explicit On

Partial Public Class DSOBS
    Inherits Global.System.Data.DataSet
    
    Public Partial Class OBS_USDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSOBS = New DSOBS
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
            attribute2.FixedValue = "OBS_USDataTable"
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
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class OBS_PathDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnOP_ID As Global.System.Data.DataColumn
        
        Private columnPOBS_ID As Global.System.Data.DataColumn
        
        Private columnOP_HB As Global.System.Data.DataColumn
        
        Private columnOP_GLUCOSE As Global.System.Data.DataColumn
        
        Private columnOP_AB As Global.System.Data.DataColumn
        
        Private columnOP_GBS As Global.System.Data.DataColumn
        
        Private columnOP_DATE As Global.System.Data.DataColumn
        
        Private columnOP_GDM As Global.System.Data.DataColumn
        
        Private columnOP_CTG As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "OBS_Path"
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
        Public ReadOnly Property OP_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_HBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_HB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_GLUCOSEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_GLUCOSE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_ABColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_AB
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_GBSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_GBS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_GDMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_GDM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OP_CTGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOP_CTG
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As OBS_PathRow
            Get
                Return CType(Me.Rows(index),OBS_PathRow)
            End Get
        End Property
        
        Public Event OBS_PathRowChanging As OBS_PathRowChangeEventHandler
        
        Public Event OBS_PathRowChanged As OBS_PathRowChangeEventHandler
        
        Public Event OBS_PathRowDeleting As OBS_PathRowChangeEventHandler
        
        Public Event OBS_PathRowDeleted As OBS_PathRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddOBS_PathRow(ByVal row As OBS_PathRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddOBS_PathRow(ByVal OP_ID As Integer, ByVal POBS_ID As Integer, ByVal OP_HB As String, ByVal OP_GLUCOSE As String, ByVal OP_AB As String, ByVal OP_GBS As String, ByVal OP_DATE As Date, ByVal OP_GDM As String, ByVal OP_CTG As String) As OBS_PathRow
            Dim rowOBS_PathRow As OBS_PathRow = CType(Me.NewRow,OBS_PathRow)
            Dim columnValuesArray() As Object = New Object() {OP_ID, POBS_ID, OP_HB, OP_GLUCOSE, OP_AB, OP_GBS, OP_DATE, OP_GDM, OP_CTG}
            rowOBS_PathRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowOBS_PathRow)
            Return rowOBS_PathRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As OBS_PathDataTable = CType(MyBase.Clone,OBS_PathDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New OBS_PathDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnOP_ID = MyBase.Columns("OP_ID")
            Me.columnPOBS_ID = MyBase.Columns("POBS_ID")
            Me.columnOP_HB = MyBase.Columns("OP_HB")
            Me.columnOP_GLUCOSE = MyBase.Columns("OP_GLUCOSE")
            Me.columnOP_AB = MyBase.Columns("OP_AB")
            Me.columnOP_GBS = MyBase.Columns("OP_GBS")
            Me.columnOP_DATE = MyBase.Columns("OP_DATE")
            Me.columnOP_GDM = MyBase.Columns("OP_GDM")
            Me.columnOP_CTG = MyBase.Columns("OP_CTG")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnOP_ID = New Global.System.Data.DataColumn("OP_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_ID)
            Me.columnPOBS_ID = New Global.System.Data.DataColumn("POBS_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPOBS_ID)
            Me.columnOP_HB = New Global.System.Data.DataColumn("OP_HB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_HB)
            Me.columnOP_GLUCOSE = New Global.System.Data.DataColumn("OP_GLUCOSE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_GLUCOSE)
            Me.columnOP_AB = New Global.System.Data.DataColumn("OP_AB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_AB)
            Me.columnOP_GBS = New Global.System.Data.DataColumn("OP_GBS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_GBS)
            Me.columnOP_DATE = New Global.System.Data.DataColumn("OP_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_DATE)
            Me.columnOP_GDM = New Global.System.Data.DataColumn("OP_GDM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_GDM)
            Me.columnOP_CTG = New Global.System.Data.DataColumn("OP_CTG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOP_CTG)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewOBS_PathRow() As OBS_PathRow
            Return CType(Me.NewRow,OBS_PathRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New OBS_PathRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(OBS_PathRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OBS_PathRowChanged(Me, New OBS_PathRowChangeEvent(CType(e.Row,OBS_PathRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OBS_PathRowChanging(Me, New OBS_PathRowChangeEvent(CType(e.Row,OBS_PathRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OBS_PathRowDeleted(Me, New OBS_PathRowChangeEvent(CType(e.Row,OBS_PathRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OBS_PathRowDeleting(Me, New OBS_PathRowChangeEvent(CType(e.Row,OBS_PathRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveOBS_PathRow(ByVal row As OBS_PathRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSOBS = New DSOBS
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
            attribute2.FixedValue = "OBS_PathDataTable"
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
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class OBS_RecDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnOBSREC_ID As Global.System.Data.DataColumn
        
        Private columnPOBS_ID As Global.System.Data.DataColumn
        
        Private columnOBSREC_RECDATE As Global.System.Data.DataColumn
        
        Private columnOBSREC_WEIGHT As Global.System.Data.DataColumn
        
        Private columnOBSREC_BPSYS As Global.System.Data.DataColumn
        
        Private columnOBSREC_BPDIA As Global.System.Data.DataColumn
        
        Private columnOBSREC_OEDEMA As Global.System.Data.DataColumn
        
        Private columnOBSREC_SIZE As Global.System.Data.DataColumn
        
        Private columnOBSREC_FH As Global.System.Data.DataColumn
        
        Private columnOBSREC_FHH As Global.System.Data.DataColumn
        
        Private columnOBSREC_PRESENTATION As Global.System.Data.DataColumn
        
        Private columnOBSREC_URINE1 As Global.System.Data.DataColumn
        
        Private columnOBSREC_CLIN As Global.System.Data.DataColumn
        
        Private columnOBSREC_COMMENT As Global.System.Data.DataColumn
        
        Private columnOBSREC_FETAL_MOVE As Global.System.Data.DataColumn
        
        Private columnOBSREC_HEAD_DESC As Global.System.Data.DataColumn
        
        Private columnOBSREC_PEL_EXAM As Global.System.Data.DataColumn
        
        Private columnOBSREC_SIZE_DAYS As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "OBS_Rec"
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
        Public ReadOnly Property OBSREC_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property POBS_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPOBS_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_RECDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_RECDATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_WEIGHTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_WEIGHT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_BPSYSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_BPSYS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_BPDIAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_BPDIA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_OEDEMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_OEDEMA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_SIZEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_SIZE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_FHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_FH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_FHHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_FHH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_PRESENTATIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_PRESENTATION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_URINE1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_URINE1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_CLINColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_CLIN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_COMMENTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_COMMENT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_FETAL_MOVEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_FETAL_MOVE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_HEAD_DESCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_HEAD_DESC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_PEL_EXAMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_PEL_EXAM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OBSREC_SIZE_DAYSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSREC_SIZE_DAYS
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As OBS_RecRow
            Get
                Return CType(Me.Rows(index),OBS_RecRow)
            End Get
        End Property
        
        Public Event OBS_RecRowChanging As OBS_RecRowChangeEventHandler
        
        Public Event OBS_RecRowChanged As OBS_RecRowChangeEventHandler
        
        Public Event OBS_RecRowDeleting As OBS_RecRowChangeEventHandler
        
        Public Event OBS_RecRowDeleted As OBS_RecRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddOBS_RecRow(ByVal row As OBS_RecRow)
            Me.Rows.Add(row)
        End Sub
        
    End Class
    
End Class
