Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class MIMS_CURRENT_MEDICATIONDataTable
        Inherits Global.System.Data.DataTable
        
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
            attribute2.FixedValue = "MIMS_CURRENT_MEDICATIONDataTable"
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
    Partial Public Class Patient_s_a_habitDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPATIENT_S_A_HABIT_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_ID As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_HABIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_FREQUENCY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_NO_IN_DAY As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_YR_COMMENCED As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_QUIT_DATE As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_ASSESSMENT_STG As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_LASTQUIT_ATMPT As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_ABSTINENCE As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_ABSTINENCE_UNIT As Global.System.Data.DataColumn
        
        Private columnPATIENT_SMOKING_COMMENTS As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_ASSESSMENT_DT As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_CONSUMPTION As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_SIXPLUS_CONS As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_NO_STD_DRINKS As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_CONCERNED As Global.System.Data.DataColumn
        
        Private columnPATIENT_ALCOHOL_COMMENTS As Global.System.Data.DataColumn
        
        Private columnPATIENT_SUBSTANCE_ABUSE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Patient_s_a_habit"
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
        Public ReadOnly Property PATIENT_S_A_HABIT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_S_A_HABIT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_HABITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_HABIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_FREQUENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_FREQUENCY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_NO_IN_DAYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_NO_IN_DAY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_YR_COMMENCEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_YR_COMMENCED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_QUIT_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_QUIT_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_ASSESSMENT_STGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_ASSESSMENT_STG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_LASTQUIT_ATMPTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_LASTQUIT_ATMPT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_ABSTINENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_ABSTINENCE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_ABSTINENCE_UNITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_ABSTINENCE_UNIT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SMOKING_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SMOKING_COMMENTS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_ASSESSMENT_DTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_ASSESSMENT_DT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_CONSUMPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_CONSUMPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_SIXPLUS_CONSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_SIXPLUS_CONS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_NO_STD_DRINKSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_NO_STD_DRINKS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_CONCERNEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_CONCERNED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_ALCOHOL_COMMENTSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ALCOHOL_COMMENTS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PATIENT_SUBSTANCE_ABUSEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_SUBSTANCE_ABUSE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As Patient_s_a_habitRow
            Get
                Return CType(Me.Rows(index),Patient_s_a_habitRow)
            End Get
        End Property
        
        Public Event Patient_s_a_habitRowChanging As Patient_s_a_habitRowChangeEventHandler
        
        Public Event Patient_s_a_habitRowChanged As Patient_s_a_habitRowChangeEventHandler
        
        Public Event Patient_s_a_habitRowDeleting As Patient_s_a_habitRowChangeEventHandler
        
        Public Event Patient_s_a_habitRowDeleted As Patient_s_a_habitRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPatient_s_a_habitRow(ByVal row As Patient_s_a_habitRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPatient_s_a_habitRow( _
                    ByVal PATIENT_S_A_HABIT_ID As Integer,  _
                    ByVal PATIENT_ID As Integer,  _
                    ByVal PATIENT_SMOKING_HABIT As String,  _
                    ByVal PATIENT_SMOKING_FREQUENCY As String,  _
                    ByVal PATIENT_SMOKING_NO_IN_DAY As Integer,  _
                    ByVal PATIENT_SMOKING_YR_COMMENCED As String,  _
                    ByVal PATIENT_SMOKING_QUIT_DATE As Date,  _
                    ByVal PATIENT_SMOKING_ASSESSMENT_STG As String,  _
                    ByVal PATIENT_SMOKING_LASTQUIT_ATMPT As Date,  _
                    ByVal PATIENT_SMOKING_ABSTINENCE As Decimal,  _
                    ByVal PATIENT_SMOKING_ABSTINENCE_UNIT As String,  _
                    ByVal PATIENT_SMOKING_COMMENTS As String,  _
                    ByVal PATIENT_ALCOHOL_ASSESSMENT_DT As Date,  _
                    ByVal PATIENT_ALCOHOL_CONSUMPTION As String,  _
                    ByVal PATIENT_ALCOHOL_SIXPLUS_CONS As String,  _
                    ByVal PATIENT_ALCOHOL_NO_STD_DRINKS As Integer,  _
                    ByVal PATIENT_ALCOHOL_CONCERNED As String,  _
                    ByVal PATIENT_ALCOHOL_COMMENTS As String,  _
                    ByVal PATIENT_SUBSTANCE_ABUSE As String) As Patient_s_a_habitRow
            Dim rowPatient_s_a_habitRow As Patient_s_a_habitRow = CType(Me.NewRow,Patient_s_a_habitRow)
            Dim columnValuesArray() As Object = New Object() {PATIENT_S_A_HABIT_ID, PATIENT_ID, PATIENT_SMOKING_HABIT, PATIENT_SMOKING_FREQUENCY, PATIENT_SMOKING_NO_IN_DAY, PATIENT_SMOKING_YR_COMMENCED, PATIENT_SMOKING_QUIT_DATE, PATIENT_SMOKING_ASSESSMENT_STG, PATIENT_SMOKING_LASTQUIT_ATMPT, PATIENT_SMOKING_ABSTINENCE, PATIENT_SMOKING_ABSTINENCE_UNIT, PATIENT_SMOKING_COMMENTS, PATIENT_ALCOHOL_ASSESSMENT_DT, PATIENT_ALCOHOL_CONSUMPTION, PATIENT_ALCOHOL_SIXPLUS_CONS, PATIENT_ALCOHOL_NO_STD_DRINKS, PATIENT_ALCOHOL_CONCERNED, PATIENT_ALCOHOL_COMMENTS, PATIENT_SUBSTANCE_ABUSE}
            rowPatient_s_a_habitRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPatient_s_a_habitRow)
            Return rowPatient_s_a_habitRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Patient_s_a_habitDataTable = CType(MyBase.Clone,Patient_s_a_habitDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Patient_s_a_habitDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnPATIENT_S_A_HABIT_ID = MyBase.Columns("PATIENT_S_A_HABIT_ID")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnPATIENT_SMOKING_HABIT = MyBase.Columns("PATIENT_SMOKING_HABIT")
            Me.columnPATIENT_SMOKING_FREQUENCY = MyBase.Columns("PATIENT_SMOKING_FREQUENCY")
            Me.columnPATIENT_SMOKING_NO_IN_DAY = MyBase.Columns("PATIENT_SMOKING_NO_IN_DAY")
            Me.columnPATIENT_SMOKING_YR_COMMENCED = MyBase.Columns("PATIENT_SMOKING_YR_COMMENCED")
            Me.columnPATIENT_SMOKING_QUIT_DATE = MyBase.Columns("PATIENT_SMOKING_QUIT_DATE")
            Me.columnPATIENT_SMOKING_ASSESSMENT_STG = MyBase.Columns("PATIENT_SMOKING_ASSESSMENT_STG")
            Me.columnPATIENT_SMOKING_LASTQUIT_ATMPT = MyBase.Columns("PATIENT_SMOKING_LASTQUIT_ATMPT")
            Me.columnPATIENT_SMOKING_ABSTINENCE = MyBase.Columns("PATIENT_SMOKING_ABSTINENCE")
            Me.columnPATIENT_SMOKING_ABSTINENCE_UNIT = MyBase.Columns("PATIENT_SMOKING_ABSTINENCE_UNIT")
            Me.columnPATIENT_SMOKING_COMMENTS = MyBase.Columns("PATIENT_SMOKING_COMMENTS")
            Me.columnPATIENT_ALCOHOL_ASSESSMENT_DT = MyBase.Columns("PATIENT_ALCOHOL_ASSESSMENT_DT")
            Me.columnPATIENT_ALCOHOL_CONSUMPTION = MyBase.Columns("PATIENT_ALCOHOL_CONSUMPTION")
            Me.columnPATIENT_ALCOHOL_SIXPLUS_CONS = MyBase.Columns("PATIENT_ALCOHOL_SIXPLUS_CONS")
            Me.columnPATIENT_ALCOHOL_NO_STD_DRINKS = MyBase.Columns("PATIENT_ALCOHOL_NO_STD_DRINKS")
            Me.columnPATIENT_ALCOHOL_CONCERNED = MyBase.Columns("PATIENT_ALCOHOL_CONCERNED")
            Me.columnPATIENT_ALCOHOL_COMMENTS = MyBase.Columns("PATIENT_ALCOHOL_COMMENTS")
            Me.columnPATIENT_SUBSTANCE_ABUSE = MyBase.Columns("PATIENT_SUBSTANCE_ABUSE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnPATIENT_S_A_HABIT_ID = New Global.System.Data.DataColumn("PATIENT_S_A_HABIT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_S_A_HABIT_ID)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnPATIENT_SMOKING_HABIT = New Global.System.Data.DataColumn("PATIENT_SMOKING_HABIT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_HABIT)
            Me.columnPATIENT_SMOKING_FREQUENCY = New Global.System.Data.DataColumn("PATIENT_SMOKING_FREQUENCY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_FREQUENCY)
            Me.columnPATIENT_SMOKING_NO_IN_DAY = New Global.System.Data.DataColumn("PATIENT_SMOKING_NO_IN_DAY", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_NO_IN_DAY)
            Me.columnPATIENT_SMOKING_YR_COMMENCED = New Global.System.Data.DataColumn("PATIENT_SMOKING_YR_COMMENCED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_YR_COMMENCED)
            Me.columnPATIENT_SMOKING_QUIT_DATE = New Global.System.Data.DataColumn("PATIENT_SMOKING_QUIT_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_QUIT_DATE)
            Me.columnPATIENT_SMOKING_ASSESSMENT_STG = New Global.System.Data.DataColumn("PATIENT_SMOKING_ASSESSMENT_STG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_ASSESSMENT_STG)
            Me.columnPATIENT_SMOKING_LASTQUIT_ATMPT = New Global.System.Data.DataColumn("PATIENT_SMOKING_LASTQUIT_ATMPT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_LASTQUIT_ATMPT)
            Me.columnPATIENT_SMOKING_ABSTINENCE = New Global.System.Data.DataColumn("PATIENT_SMOKING_ABSTINENCE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_ABSTINENCE)
            Me.columnPATIENT_SMOKING_ABSTINENCE_UNIT = New Global.System.Data.DataColumn("PATIENT_SMOKING_ABSTINENCE_UNIT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_ABSTINENCE_UNIT)
            Me.columnPATIENT_SMOKING_COMMENTS = New Global.System.Data.DataColumn("PATIENT_SMOKING_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SMOKING_COMMENTS)
            Me.columnPATIENT_ALCOHOL_ASSESSMENT_DT = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_ASSESSMENT_DT", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_ASSESSMENT_DT)
            Me.columnPATIENT_ALCOHOL_CONSUMPTION = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_CONSUMPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_CONSUMPTION)
            Me.columnPATIENT_ALCOHOL_SIXPLUS_CONS = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_SIXPLUS_CONS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_SIXPLUS_CONS)
            Me.columnPATIENT_ALCOHOL_NO_STD_DRINKS = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_NO_STD_DRINKS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_NO_STD_DRINKS)
            Me.columnPATIENT_ALCOHOL_CONCERNED = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_CONCERNED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_CONCERNED)
            Me.columnPATIENT_ALCOHOL_COMMENTS = New Global.System.Data.DataColumn("PATIENT_ALCOHOL_COMMENTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ALCOHOL_COMMENTS)
            Me.columnPATIENT_SUBSTANCE_ABUSE = New Global.System.Data.DataColumn("PATIENT_SUBSTANCE_ABUSE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_SUBSTANCE_ABUSE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPatient_s_a_habitRow() As Patient_s_a_habitRow
            Return CType(Me.NewRow,Patient_s_a_habitRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Patient_s_a_habitRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Patient_s_a_habitRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Patient_s_a_habitRowChangedEvent) Is Nothing) Then
                RaiseEvent Patient_s_a_habitRowChanged(Me, New Patient_s_a_habitRowChangeEvent(CType(e.Row,Patient_s_a_habitRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Patient_s_a_habitRowChangingEvent) Is Nothing) Then
                RaiseEvent Patient_s_a_habitRowChanging(Me, New Patient_s_a_habitRowChangeEvent(CType(e.Row,Patient_s_a_habitRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Patient_s_a_habitRowDeletedEvent) Is Nothing) Then
                RaiseEvent Patient_s_a_habitRowDeleted(Me, New Patient_s_a_habitRowChangeEvent(CType(e.Row,Patient_s_a_habitRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Patient_s_a_habitRowDeletingEvent) Is Nothing) Then
                RaiseEvent Patient_s_a_habitRowDeleting(Me, New Patient_s_a_habitRowChangeEvent(CType(e.Row,Patient_s_a_habitRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePatient_s_a_habitRow(ByVal row As Patient_s_a_habitRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
