Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class HICPaymentSummarypastDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.HICPaymentSummarypastRowDeletedEvent) Is Nothing) Then
                RaiseEvent HICPaymentSummarypastRowDeleted(Me, New HICPaymentSummarypastRowChangeEvent(CType(e.Row,HICPaymentSummarypastRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.HICPaymentSummarypastRowDeletingEvent) Is Nothing) Then
                RaiseEvent HICPaymentSummarypastRowDeleting(Me, New HICPaymentSummarypastRowChangeEvent(CType(e.Row,HICPaymentSummarypastRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveHICPaymentSummarypastRow(ByVal row As HICPaymentSummarypastRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSSummary = New DSSummary()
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
            attribute2.FixedValue = "HICPaymentSummarypastDataTable"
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
    Public Class PracticeRow
        Inherits Global.System.Data.DataRow
        
        Private tablePractice As PracticeDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePractice = CType(Me.Table,PracticeDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ID' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ABN() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ABNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ABN' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ABNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_NAME() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_NAMEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_NAME' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_NAMEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_MANAGER() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_MANAGERColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_MANAGER' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_MANAGERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_ADDRESS2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_ADDRESS2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_ADDRESS2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_SUBURB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_SUBURBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_SUBURB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_SUBURBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_STATE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_STATEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_STATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_STATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PCODE() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PCODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PCODE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PCODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_COUNTRYColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_COUNTRY' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE1() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE1' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PHONE1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_PHONE2() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_PHONE2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_PHONE2' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_PHONE2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_FAX() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_FAXColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_FAX' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_FAXColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_EMAILColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_EMAIL' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_EMAILColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_WEB() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_WEBColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_WEB' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_WEBColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_DEFAULT() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_DEFAULTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_DEFAULT' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_IS_DELETED() As String
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_IS_DELETED' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PRACTICE_CREATE_DATE() As Date
            Get
                Try 
                    Return CType(Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRACTICE_CREATE_DATE' in table 'Practice' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_IDNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_IDNull()
            Me(Me.tablePractice.PRACTICE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ABNNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ABNColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ABNNull()
            Me(Me.tablePractice.PRACTICE_ABNColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_NAMENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_NAMEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_NAMENull()
            Me(Me.tablePractice.PRACTICE_NAMEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_MANAGERNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_MANAGERColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_MANAGERNull()
            Me(Me.tablePractice.PRACTICE_MANAGERColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS1Null()
            Me(Me.tablePractice.PRACTICE_ADDRESS1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_ADDRESS2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_ADDRESS2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_ADDRESS2Null()
            Me(Me.tablePractice.PRACTICE_ADDRESS2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_SUBURBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_SUBURBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_SUBURBNull()
            Me(Me.tablePractice.PRACTICE_SUBURBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_STATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_STATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_STATENull()
            Me(Me.tablePractice.PRACTICE_STATEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PCODENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PCODEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PCODENull()
            Me(Me.tablePractice.PRACTICE_PCODEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_COUNTRYNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_COUNTRYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_COUNTRYNull()
            Me(Me.tablePractice.PRACTICE_COUNTRYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE1Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE1Null()
            Me(Me.tablePractice.PRACTICE_PHONE1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_PHONE2Null() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_PHONE2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_PHONE2Null()
            Me(Me.tablePractice.PRACTICE_PHONE2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_FAXNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_FAXColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_FAXNull()
            Me(Me.tablePractice.PRACTICE_FAXColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_EMAILNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_EMAILColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_EMAILNull()
            Me(Me.tablePractice.PRACTICE_EMAILColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_WEBNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_WEBColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_WEBNull()
            Me(Me.tablePractice.PRACTICE_WEBColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_DEFAULTNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_DEFAULTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_DEFAULTNull()
            Me(Me.tablePractice.PRACTICE_DEFAULTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_IS_DELETEDNull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_IS_DELETEDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_IS_DELETEDNull()
            Me(Me.tablePractice.PRACTICE_IS_DELETEDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPRACTICE_CREATE_DATENull() As Boolean
            Return Me.IsNull(Me.tablePractice.PRACTICE_CREATE_DATEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPRACTICE_CREATE_DATENull()
            Me(Me.tablePractice.PRACTICE_CREATE_DATEColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BillRow
        Inherits Global.System.Data.DataRow
        
        Private tableBill As BillDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableBill = CType(Me.Table,BillDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_BILLED_FROM() As String
            Get
                Try 
                    Return CType(Me(Me.tableBill.V_BILLED_FROMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_BILLED_FROM' in table 'Bill' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBill.V_BILLED_FROMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_AMOUNT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBill.V_AMOUNTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_AMOUNT' in table 'Bill' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBill.V_AMOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_GST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBill.V_GSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_GST' in table 'Bill' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBill.V_GSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property V_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableBill.V_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'V_TOTAL' in table 'Bill' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableBill.V_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_BILLED_FROMNull() As Boolean
            Return Me.IsNull(Me.tableBill.V_BILLED_FROMColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_BILLED_FROMNull()
            Me(Me.tableBill.V_BILLED_FROMColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_AMOUNTNull() As Boolean
            Return Me.IsNull(Me.tableBill.V_AMOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetV_AMOUNTNull()
            Me(Me.tableBill.V_AMOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsV_GSTNull() As Boolean
            Return Me.IsNull(Me.tableBill.V_GSTColumn)
        End Function
        
    End Class
    
End Class
