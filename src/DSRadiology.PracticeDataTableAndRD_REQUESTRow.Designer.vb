Option Strict Off
Option Explicit On

Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class practiceDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PRACTICE_CREATE_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRACTICE_CREATE_DATE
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As practiceRow
            Get
                Return CType(Me.Rows(index),practiceRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddpracticeRow(ByVal row As practiceRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddpracticeRow(ByVal PRACTICE_ID As Integer, ByVal PRACTICE_ABN As String, ByVal PRACTICE_NAME As String, ByVal PRACTICE_MANAGER As String, ByVal PRACTICE_ADDRESS1 As String, ByVal PRACTICE_ADDRESS2 As String, ByVal PRACTICE_SUBURB As String, ByVal PRACTICE_STATE As String, ByVal PRACTICE_PCODE As String, ByVal PRACTICE_COUNTRY As String, ByVal PRACTICE_PHONE1 As String, ByVal PRACTICE_PHONE2 As String, ByVal PRACTICE_FAX As String, ByVal PRACTICE_EMAIL As String, ByVal PRACTICE_WEB As String, ByVal PRACTICE_DEFAULT As String, ByVal PRACTICE_IS_DELETED As String, ByVal PRACTICE_CREATE_DATE As Date) As practiceRow
            Dim rowpracticeRow As practiceRow = CType(Me.NewRow,practiceRow)
            Dim columnValuesArray() As Object = New Object() {PRACTICE_ID, PRACTICE_ABN, PRACTICE_NAME, PRACTICE_MANAGER, PRACTICE_ADDRESS1, PRACTICE_ADDRESS2, PRACTICE_SUBURB, PRACTICE_STATE, PRACTICE_PCODE, PRACTICE_COUNTRY, PRACTICE_PHONE1, PRACTICE_PHONE2, PRACTICE_FAX, PRACTICE_EMAIL, PRACTICE_WEB, PRACTICE_DEFAULT, PRACTICE_IS_DELETED, PRACTICE_CREATE_DATE}
            rowpracticeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowpracticeRow)
            Return rowpracticeRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As practiceDataTable = CType(MyBase.Clone,practiceDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New practiceDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnPRACTICE_ID = MyBase.Columns("PRACTICE_ID")
            Me.columnPRACTICE_ABN = MyBase.Columns("PRACTICE_ABN")
            Me.columnPRACTICE_NAME = MyBase.Columns("PRACTICE_NAME")
            Me.columnPRACTICE_MANAGER = MyBase.Columns("PRACTICE_MANAGER")
            Me.columnPRACTICE_ADDRESS1 = MyBase.Columns("PRACTICE_ADDRESS1")
            Me.columnPRACTICE_ADDRESS2 = MyBase.Columns("PRACTICE_ADDRESS2")
            Me.columnPRACTICE_SUBURB = MyBase.Columns("PRACTICE_SUBURB")
            Me.columnPRACTICE_STATE = MyBase.Columns("PRACTICE_STATE")
            Me.columnPRACTICE_PCODE = MyBase.Columns("PRACTICE_PCODE")
            Me.columnPRACTICE_COUNTRY = MyBase.Columns("PRACTICE_COUNTRY")
            Me.columnPRACTICE_PHONE1 = MyBase.Columns("PRACTICE_PHONE1")
            Me.columnPRACTICE_PHONE2 = MyBase.Columns("PRACTICE_PHONE2")
            Me.columnPRACTICE_FAX = MyBase.Columns("PRACTICE_FAX")
            Me.columnPRACTICE_EMAIL = MyBase.Columns("PRACTICE_EMAIL")
            Me.columnPRACTICE_WEB = MyBase.Columns("PRACTICE_WEB")
            Me.columnPRACTICE_DEFAULT = MyBase.Columns("PRACTICE_DEFAULT")
            Me.columnPRACTICE_IS_DELETED = MyBase.Columns("PRACTICE_IS_DELETED")
            Me.columnPRACTICE_CREATE_DATE = MyBase.Columns("PRACTICE_CREATE_DATE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnPRACTICE_ID = New Global.System.Data.DataColumn("PRACTICE_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ID)
            Me.columnPRACTICE_ABN = New Global.System.Data.DataColumn("PRACTICE_ABN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ABN)
            Me.columnPRACTICE_NAME = New Global.System.Data.DataColumn("PRACTICE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_NAME)
            Me.columnPRACTICE_MANAGER = New Global.System.Data.DataColumn("PRACTICE_MANAGER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_MANAGER)
            Me.columnPRACTICE_ADDRESS1 = New Global.System.Data.DataColumn("PRACTICE_ADDRESS1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ADDRESS1)
            Me.columnPRACTICE_ADDRESS2 = New Global.System.Data.DataColumn("PRACTICE_ADDRESS2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_ADDRESS2)
            Me.columnPRACTICE_SUBURB = New Global.System.Data.DataColumn("PRACTICE_SUBURB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_SUBURB)
            Me.columnPRACTICE_STATE = New Global.System.Data.DataColumn("PRACTICE_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_STATE)
            Me.columnPRACTICE_PCODE = New Global.System.Data.DataColumn("PRACTICE_PCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PCODE)
            Me.columnPRACTICE_COUNTRY = New Global.System.Data.DataColumn("PRACTICE_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_COUNTRY)
            Me.columnPRACTICE_PHONE1 = New Global.System.Data.DataColumn("PRACTICE_PHONE1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PHONE1)
            Me.columnPRACTICE_PHONE2 = New Global.System.Data.DataColumn("PRACTICE_PHONE2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_PHONE2)
            Me.columnPRACTICE_FAX = New Global.System.Data.DataColumn("PRACTICE_FAX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_FAX)
            Me.columnPRACTICE_EMAIL = New Global.System.Data.DataColumn("PRACTICE_EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_EMAIL)
            Me.columnPRACTICE_WEB = New Global.System.Data.DataColumn("PRACTICE_WEB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_WEB)
            Me.columnPRACTICE_DEFAULT = New Global.System.Data.DataColumn("PRACTICE_DEFAULT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_DEFAULT)
            Me.columnPRACTICE_IS_DELETED = New Global.System.Data.DataColumn("PRACTICE_IS_DELETED", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_IS_DELETED)
            Me.columnPRACTICE_CREATE_DATE = New Global.System.Data.DataColumn("PRACTICE_CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRACTICE_CREATE_DATE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewpracticeRow() As practiceRow
            Return CType(Me.NewRow,practiceRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New practiceRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(practiceRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.practiceRowChangedEvent) Is Nothing) Then
                RaiseEvent practiceRowChanged(Me, New practiceRowChangeEvent(CType(e.Row,practiceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.practiceRowChangingEvent) Is Nothing) Then
                RaiseEvent practiceRowChanging(Me, New practiceRowChangeEvent(CType(e.Row,practiceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.practiceRowDeletedEvent) Is Nothing) Then
                RaiseEvent practiceRowDeleted(Me, New practiceRowChangeEvent(CType(e.Row,practiceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.practiceRowDeletingEvent) Is Nothing) Then
                RaiseEvent practiceRowDeleting(Me, New practiceRowChangeEvent(CType(e.Row,practiceRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovepracticeRow(ByVal row As practiceRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSRadiology = New DSRadiology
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
            attribute2.FixedValue = "practiceDataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class RD_REQUESTRow
        Inherits Global.System.Data.DataRow
        
        Private tableRD_REQUEST As RD_REQUESTDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRD_REQUEST = CType(Me.Table,RD_REQUESTDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_ID' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DATE' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_TIME() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_TIMEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_TIME' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_TIMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PATIENT_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.PATIENT_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PATIENT_ID' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.PATIENT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_TITLE' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_LNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_FNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_MNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_MNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_MEDICARE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICAREColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_MEDICARE' in table 'RD_REQUEST' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICAREColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_PATIENT_MEDICARE_EXT() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICARE_EXTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_PATIENT_MEDICARE_EXT' in table 'RD_REQUEST' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_PATIENT_MEDICARE_EXTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_NOTES() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_NOTESColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_NOTES' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_NOTESColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_CODE' in table 'RD_REQUEST' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_TITLE() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_TITLEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_TITLE' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_TITLEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_LNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_LNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_LNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_LNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_FNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_FNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_FNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_FNAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RD_REQUEST_DOCTOR_MNAME() As String
            Get
                Try 
                    Return CType(Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_MNAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RD_REQUEST_DOCTOR_MNAME' in table 'RD_REQUEST' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableRD_REQUEST.RD_REQUEST_DOCTOR_MNAMEColumn) = value
            End Set
        End Property
        
    End Class
    
    
End Class
