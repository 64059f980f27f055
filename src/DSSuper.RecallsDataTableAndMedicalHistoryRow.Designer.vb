Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Patient_s_a_habitDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSuper = New DSSuper()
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
            attribute2.FixedValue = "Patient_s_a_habitDataTable"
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
    Public Class RecallsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnTITLE As Global.System.Data.DataColumn
        
        Private columnPATIENTLAST As Global.System.Data.DataColumn
        
        Private columnPATIENTFIRST As Global.System.Data.DataColumn
        
        Private columnMI As Global.System.Data.DataColumn
        
        Private columnRECALL_NAME As Global.System.Data.DataColumn
        
        Private columnRECALLDATE As Global.System.Data.DataColumn
        
        Private columnRECALLDUE As Global.System.Data.DataColumn
        
        Private columnRECALLREASON As Global.System.Data.DataColumn
        
        Private columnRECALL_ID As Global.System.Data.DataColumn
        
        Private columnRECALL_VISIT_COMPLETE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Recalls"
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
        Public ReadOnly Property TITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENTLASTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENTLAST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENTFIRSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENTFIRST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALL_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALL_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALLDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALLDATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALLDUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALLDUE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALLREASONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALLREASON
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALL_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALL_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECALL_VISIT_COMPLETEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECALL_VISIT_COMPLETE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As RecallsRow
            Get
                Return CType(Me.Rows(index),RecallsRow)
            End Get
        End Property
        
        Public Event RecallsRowChanging As RecallsRowChangeEventHandler
        
        Public Event RecallsRowChanged As RecallsRowChangeEventHandler
        
        Public Event RecallsRowDeleting As RecallsRowChangeEventHandler
        
        Public Event RecallsRowDeleted As RecallsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddRecallsRow(ByVal row As RecallsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddRecallsRow( _
                    ByVal TITLE As String,  _
                    ByVal PATIENTLAST As String,  _
                    ByVal PATIENTFIRST As String,  _
                    ByVal MI As String,  _
                    ByVal RECALL_NAME As String,  _
                    ByVal RECALLDATE As Date,  _
                    ByVal RECALLDUE As Date,  _
                    ByVal RECALLREASON As String,  _
                    ByVal RECALL_ID As Integer,  _
                    ByVal RECALL_VISIT_COMPLETE As String) As RecallsRow
            Dim rowRecallsRow As RecallsRow = CType(Me.NewRow,RecallsRow)
            Dim columnValuesArray() As Object = New Object() {TITLE, PATIENTLAST, PATIENTFIRST, MI, RECALL_NAME, RECALLDATE, RECALLDUE, RECALLREASON, RECALL_ID, RECALL_VISIT_COMPLETE}
            rowRecallsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRecallsRow)
            Return rowRecallsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RecallsDataTable = CType(MyBase.Clone,RecallsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RecallsDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnTITLE = MyBase.Columns("TITLE")
            Me.columnPATIENTLAST = MyBase.Columns("PATIENTLAST")
            Me.columnPATIENTFIRST = MyBase.Columns("PATIENTFIRST")
            Me.columnMI = MyBase.Columns("MI")
            Me.columnRECALL_NAME = MyBase.Columns("RECALL_NAME")
            Me.columnRECALLDATE = MyBase.Columns("RECALLDATE")
            Me.columnRECALLDUE = MyBase.Columns("RECALLDUE")
            Me.columnRECALLREASON = MyBase.Columns("RECALLREASON")
            Me.columnRECALL_ID = MyBase.Columns("RECALL_ID")
            Me.columnRECALL_VISIT_COMPLETE = MyBase.Columns("RECALL_VISIT_COMPLETE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnTITLE = New Global.System.Data.DataColumn("TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTITLE)
            Me.columnPATIENTLAST = New Global.System.Data.DataColumn("PATIENTLAST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENTLAST)
            Me.columnPATIENTFIRST = New Global.System.Data.DataColumn("PATIENTFIRST", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENTFIRST)
            Me.columnMI = New Global.System.Data.DataColumn("MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMI)
            Me.columnRECALL_NAME = New Global.System.Data.DataColumn("RECALL_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALL_NAME)
            Me.columnRECALLDATE = New Global.System.Data.DataColumn("RECALLDATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALLDATE)
            Me.columnRECALLDUE = New Global.System.Data.DataColumn("RECALLDUE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALLDUE)
            Me.columnRECALLREASON = New Global.System.Data.DataColumn("RECALLREASON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALLREASON)
            Me.columnRECALL_ID = New Global.System.Data.DataColumn("RECALL_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALL_ID)
            Me.columnRECALL_VISIT_COMPLETE = New Global.System.Data.DataColumn("RECALL_VISIT_COMPLETE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECALL_VISIT_COMPLETE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewRecallsRow() As RecallsRow
            Return CType(Me.NewRow,RecallsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RecallsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RecallsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RecallsRowChangedEvent) Is Nothing) Then
                RaiseEvent RecallsRowChanged(Me, New RecallsRowChangeEvent(CType(e.Row,RecallsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RecallsRowChangingEvent) Is Nothing) Then
                RaiseEvent RecallsRowChanging(Me, New RecallsRowChangeEvent(CType(e.Row,RecallsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RecallsRowDeletedEvent) Is Nothing) Then
                RaiseEvent RecallsRowDeleted(Me, New RecallsRowChangeEvent(CType(e.Row,RecallsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RecallsRowDeletingEvent) Is Nothing) Then
                RaiseEvent RecallsRowDeleting(Me, New RecallsRowChangeEvent(CType(e.Row,RecallsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveRecallsRow(ByVal row As RecallsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSuper = New DSSuper()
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
            attribute2.FixedValue = "RecallsDataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class MedicalHistoryRow
        Inherits Global.System.Data.DataRow
        
        Private tableMedicalHistory As MedicalHistoryDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMedicalHistory = CType(Me.Table,MedicalHistoryDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_ID' in table 'MedicalHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'MedicalHistory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_YEAR() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_YEARColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_YEAR' in table 'MedicalHistory' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_YEARColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_DATE_RECORDED() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_RECORDEDColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_DATE_RECORDED' in table 'MedicalHistory"& _ 
                            "' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_RECORDEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_DATE_OF_PROBLEM() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_OF_PROBLEMColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_DATE_OF_PROBLEM' in table 'MedicalHisto"& _ 
                            "ry' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_DATE_OF_PROBLEMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_PERIOD() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PERIODColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_PERIOD' in table 'MedicalHistory' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PERIODColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_AGE() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_AGEColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_AGE' in table 'MedicalHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_AGEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_SIDE() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_SIDEColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_SIDE' in table 'MedicalHistory' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_SIDEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_PROBLEMS() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PROBLEMSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_PROBLEMS' in table 'MedicalHistory' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_PROBLEMSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_HEREDITARY() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_HEREDITARYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_HEREDITARY' in table 'MedicalHistory' is "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_HEREDITARYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MEDICAL_HISTORY_CONFIDENTIAL() As String
            Get
                Try 
                    Return CType(Me(Me.tableMedicalHistory.MEDICAL_HISTORY_CONFIDENTIALColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MEDICAL_HISTORY_CONFIDENTIAL' in table 'MedicalHistory' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMedicalHistory.MEDICAL_HISTORY_CONFIDENTIALColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
