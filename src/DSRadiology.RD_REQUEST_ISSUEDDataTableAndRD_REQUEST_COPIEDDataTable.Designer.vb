Partial Public Class DSRadiology
    Inherits Global.System.Data.DataSet
    
    Partial Public Class RD_REQUEST_ISSUEDDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RD_REQUEST_ISSUEDDataTable = CType(MyBase.Clone,RD_REQUEST_ISSUEDDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RD_REQUEST_ISSUEDDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnRD_REQUEST_ID = MyBase.Columns("RD_REQUEST_ID")
            Me.columnRD_REQUEST_MASTER_ID = MyBase.Columns("RD_REQUEST_MASTER_ID")
            Me.columnRD_REQUEST_MASTER_NAME = MyBase.Columns("RD_REQUEST_MASTER_NAME")
            Me.columnRD_REQUEST_ISSUED_SIDE = MyBase.Columns("RD_REQUEST_ISSUED_SIDE")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnRD_REQUEST_ID = New Global.System.Data.DataColumn("RD_REQUEST_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_ID)
            Me.columnRD_REQUEST_MASTER_ID = New Global.System.Data.DataColumn("RD_REQUEST_MASTER_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_MASTER_ID)
            Me.columnRD_REQUEST_MASTER_NAME = New Global.System.Data.DataColumn("RD_REQUEST_MASTER_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_MASTER_NAME)
            Me.columnRD_REQUEST_ISSUED_SIDE = New Global.System.Data.DataColumn("RD_REQUEST_ISSUED_SIDE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_ISSUED_SIDE)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewRD_REQUEST_ISSUEDRow() As RD_REQUEST_ISSUEDRow
            Return CType(Me.NewRow,RD_REQUEST_ISSUEDRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RD_REQUEST_ISSUEDRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RD_REQUEST_ISSUEDRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RD_REQUEST_ISSUEDRowChangedEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_ISSUEDRowChanged(Me, New RD_REQUEST_ISSUEDRowChangeEvent(CType(e.Row,RD_REQUEST_ISSUEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RD_REQUEST_ISSUEDRowChangingEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_ISSUEDRowChanging(Me, New RD_REQUEST_ISSUEDRowChangeEvent(CType(e.Row,RD_REQUEST_ISSUEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RD_REQUEST_ISSUEDRowDeletedEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_ISSUEDRowDeleted(Me, New RD_REQUEST_ISSUEDRowChangeEvent(CType(e.Row,RD_REQUEST_ISSUEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RD_REQUEST_ISSUEDRowDeletingEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_ISSUEDRowDeleting(Me, New RD_REQUEST_ISSUEDRowChangeEvent(CType(e.Row,RD_REQUEST_ISSUEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveRD_REQUEST_ISSUEDRow(ByVal row As RD_REQUEST_ISSUEDRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSRadiology = New DSRadiology()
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
            attribute2.FixedValue = "RD_REQUEST_ISSUEDDataTable"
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class RD_REQUEST_COPIEDDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnRD_REQUEST_COPIED_ID As Global.System.Data.DataColumn
        
        Private columnRD_REQUEST_ID As Global.System.Data.DataColumn
        
        Private columnAB_ID As Global.System.Data.DataColumn
        
        Private columnRD_RC_DISPLAY_NAME As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "RD_REQUEST_COPIED"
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
        Public ReadOnly Property RD_REQUEST_COPIED_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_COPIED_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_REQUEST_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_REQUEST_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AB_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAB_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RD_RC_DISPLAY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRD_RC_DISPLAY_NAME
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As RD_REQUEST_COPIEDRow
            Get
                Return CType(Me.Rows(index),RD_REQUEST_COPIEDRow)
            End Get
        End Property
        
        Public Event RD_REQUEST_COPIEDRowChanging As RD_REQUEST_COPIEDRowChangeEventHandler
        
        Public Event RD_REQUEST_COPIEDRowChanged As RD_REQUEST_COPIEDRowChangeEventHandler
        
        Public Event RD_REQUEST_COPIEDRowDeleting As RD_REQUEST_COPIEDRowChangeEventHandler
        
        Public Event RD_REQUEST_COPIEDRowDeleted As RD_REQUEST_COPIEDRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddRD_REQUEST_COPIEDRow(ByVal row As RD_REQUEST_COPIEDRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddRD_REQUEST_COPIEDRow(ByVal RD_REQUEST_COPIED_ID As Integer, ByVal RD_REQUEST_ID As Integer, ByVal AB_ID As Integer, ByVal RD_RC_DISPLAY_NAME As String) As RD_REQUEST_COPIEDRow
            Dim rowRD_REQUEST_COPIEDRow As RD_REQUEST_COPIEDRow = CType(Me.NewRow,RD_REQUEST_COPIEDRow)
            Dim columnValuesArray() As Object = New Object() {RD_REQUEST_COPIED_ID, RD_REQUEST_ID, AB_ID, RD_RC_DISPLAY_NAME}
            rowRD_REQUEST_COPIEDRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowRD_REQUEST_COPIEDRow)
            Return rowRD_REQUEST_COPIEDRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As RD_REQUEST_COPIEDDataTable = CType(MyBase.Clone,RD_REQUEST_COPIEDDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New RD_REQUEST_COPIEDDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnRD_REQUEST_COPIED_ID = MyBase.Columns("RD_REQUEST_COPIED_ID")
            Me.columnRD_REQUEST_ID = MyBase.Columns("RD_REQUEST_ID")
            Me.columnAB_ID = MyBase.Columns("AB_ID")
            Me.columnRD_RC_DISPLAY_NAME = MyBase.Columns("RD_RC_DISPLAY_NAME")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnRD_REQUEST_COPIED_ID = New Global.System.Data.DataColumn("RD_REQUEST_COPIED_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_COPIED_ID)
            Me.columnRD_REQUEST_ID = New Global.System.Data.DataColumn("RD_REQUEST_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_REQUEST_ID)
            Me.columnAB_ID = New Global.System.Data.DataColumn("AB_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAB_ID)
            Me.columnRD_RC_DISPLAY_NAME = New Global.System.Data.DataColumn("RD_RC_DISPLAY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRD_RC_DISPLAY_NAME)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewRD_REQUEST_COPIEDRow() As RD_REQUEST_COPIEDRow
            Return CType(Me.NewRow,RD_REQUEST_COPIEDRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RD_REQUEST_COPIEDRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RD_REQUEST_COPIEDRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.RD_REQUEST_COPIEDRowChangedEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_COPIEDRowChanged(Me, New RD_REQUEST_COPIEDRowChangeEvent(CType(e.Row,RD_REQUEST_COPIEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.RD_REQUEST_COPIEDRowChangingEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_COPIEDRowChanging(Me, New RD_REQUEST_COPIEDRowChangeEvent(CType(e.Row,RD_REQUEST_COPIEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.RD_REQUEST_COPIEDRowDeletedEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_COPIEDRowDeleted(Me, New RD_REQUEST_COPIEDRowChangeEvent(CType(e.Row,RD_REQUEST_COPIEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.RD_REQUEST_COPIEDRowDeletingEvent) Is Nothing) Then
                RaiseEvent RD_REQUEST_COPIEDRowDeleting(Me, New RD_REQUEST_COPIEDRowChangeEvent(CType(e.Row,RD_REQUEST_COPIEDRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveRD_REQUEST_COPIEDRow(ByVal row As RD_REQUEST_COPIEDRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSRadiology = New DSRadiology()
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
            attribute2.FixedValue = "RD_REQUEST_COPIEDDataTable"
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
    
End Class
