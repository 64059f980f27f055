Option Strict Off
Option Explicit On

Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AppointmentDataTable
        Inherits Global.System.Data.DataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base handler runs first, so plain RowChanged subscribers hear of the change
            ' before the typed event is raised.
            MyBase.OnRowChanged(e)
            ' The typed event argument is built only when a handler is attached.
            If (Not (Me.AppointmentRowChangedEvent) Is Nothing) Then
                RaiseEvent AppointmentRowChanged(Me, New AppointmentRowChangeEvent(CType(e.Row,AppointmentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AppointmentRowChangingEvent) Is Nothing) Then
                RaiseEvent AppointmentRowChanging(Me, New AppointmentRowChangeEvent(CType(e.Row,AppointmentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AppointmentRowDeletedEvent) Is Nothing) Then
                RaiseEvent AppointmentRowDeleted(Me, New AppointmentRowChangeEvent(CType(e.Row,AppointmentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AppointmentRowDeletingEvent) Is Nothing) Then
                RaiseEvent AppointmentRowDeleting(Me, New AppointmentRowChangeEvent(CType(e.Row,AppointmentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAppointmentRow(ByVal row As AppointmentRow)
            ' Rows.Remove takes the row out of the collection at once instead of marking it
            ' Deleted. No pending deletion is left behind for a later update.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Builds the XML schema type for this table: any number of XML Schema elements followed by
        ''' exactly one diffgram element. It also adds the dataset schema to xs unless a
        ''' byte-identical copy is already found there.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            ' A fresh dataset is created only to read its Namespace and its serialized schema.
            ' None of its data is used.
            Dim ds As DSSummary = New DSSummary
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            ' MinOccurs 0 with MaxOccurs Decimal.MaxValue lets any number of schema elements
            ' appear, including none.
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 with the default MaxOccurs of 1 makes exactly one diffgram element
            ' required.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            ' The fixed attribute values tie the serialized element to this dataset's namespace
            ' and to the table type name.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "AppointmentDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Schemas already held for this target namespace are each written out and compared
            ' with this one. If a match is found, the method returns before xs.Add is called.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' Truncate before each write. Otherwise bytes left over from a longer
                        ' earlier schema would stay in s2 and be compared as if current.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' The byte walk runs only when both outputs have the same length.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' The loop body is empty on purpose. The condition reads one byte from
                            ' each stream per pass and stops at the end of s1 or at the first
                            ' unequal pair.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 counts as a match, so type is returned
                            ' without adding dsSchema again.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' The Finally closes both streams on every exit, including the early Return
                    ' inside the loop.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' This is reached when xs had no schemas for the namespace or when no compared copy
            ' matched.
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
    Partial Public Class BillSummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "BillSummary"
            ' InitClass runs between BeginInit and EndInit, so the columns are set up inside one
            ' initialization block.
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Each setting is copied only where it differs from the dataset's value, so matching
            ' values stay inherited from the dataset.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names.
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
            ' The columns come back with the serialized data, so InitVars only looks them up by
            ' name. InitClass is not called because it would add duplicate columns.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILLED_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILLED_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_TOTAL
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As BillSummaryRow
            Get
                ' Index runs from 0 to Count - 1, and Rows throws outside that range. The cast
                ' holds because NewRowFromBuilder creates only BillSummaryRow instances.
                Return CType(Me.Rows(index),BillSummaryRow)
            End Get
        End Property
        
        Public Event BillSummaryRowChanging As BillSummaryRowChangeEventHandler
        
        Public Event BillSummaryRowChanged As BillSummaryRowChangeEventHandler
        
        Public Event BillSummaryRowDeleting As BillSummaryRowChangeEventHandler
        
        Public Event BillSummaryRowDeleted As BillSummaryRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBillSummaryRow(ByVal row As BillSummaryRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBillSummaryRow(ByVal V_BILLED_FROM As String, ByVal V_AMOUNT As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As BillSummaryRow
            Dim rowBillSummaryRow As BillSummaryRow = CType(Me.NewRow,BillSummaryRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_AMOUNT, V_GST, V_TOTAL}
            rowBillSummaryRow.ItemArray = columnValuesArray
            ' NewRow leaves the row detached. It joins the table only here, which raises the
            ' changing and changed events.
            Me.Rows.Add(rowBillSummaryRow)
            Return rowBillSummaryRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Yields the BillSummaryRow objects in Rows, typed as Object.
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' InitVars rebinds the column fields by name to the columns the clone actually holds,
            ' so the typed column properties refer to the clone and not to this table.
            Dim cln As BillSummaryDataTable = CType(MyBase.Clone,BillSummaryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' The base Clone uses this to create the copy, and the cast in Clone depends on it
            ' returning a BillSummaryDataTable.
            Return New BillSummaryDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' A name that is not found leaves its field Nothing, and the matching column property
            ' then returns Nothing.
            Me.columnV_BILLED_FROM = Me.Columns("V_BILLED_FROM")
            Me.columnV_AMOUNT = Me.Columns("V_AMOUNT")
            Me.columnV_GST = Me.Columns("V_GST")
            Me.columnV_TOTAL = Me.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Column order here sets the ItemArray positions: V_BILLED_FROM, V_AMOUNT, V_GST,
            ' V_TOTAL. No column changes AllowDBNull, so each keeps the default and accepts
            ' DBNull.
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_AMOUNT = New Global.System.Data.DataColumn("V_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_AMOUNT)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBillSummaryRow() As BillSummaryRow
            ' The row is detached and holds column defaults until it is passed to
            ' AddBillSummaryRow.
            Return CType(Me.NewRow,BillSummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' This makes NewRow return BillSummaryRow, which every CType to BillSummaryRow in this
            ' class relies on.
            Return New BillSummaryRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BillSummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base handlers run before the typed BillSummaryRowChanged event.
            MyBase.OnRowChanged(e)
            If (Not (Me.BillSummaryRowChangedEvent) Is Nothing) Then
                RaiseEvent BillSummaryRowChanged(Me, New BillSummaryRowChangeEvent(CType(e.Row,BillSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' This is raised before the change is committed, with the row cast to BillSummaryRow
            ' for typed handlers.
            MyBase.OnRowChanging(e)
            If (Not (Me.BillSummaryRowChangingEvent) Is Nothing) Then
                RaiseEvent BillSummaryRowChanging(Me, New BillSummaryRowChangeEvent(CType(e.Row,BillSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' By the time this runs, the row is in the Deleted state.
            MyBase.OnRowDeleted(e)
            If (Not (Me.BillSummaryRowDeletedEvent) Is Nothing) Then
                RaiseEvent BillSummaryRowDeleted(Me, New BillSummaryRowChangeEvent(CType(e.Row,BillSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BillSummaryRowDeletingEvent) Is Nothing) Then
                RaiseEvent BillSummaryRowDeleting(Me, New BillSummaryRowChangeEvent(CType(e.Row,BillSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveBillSummaryRow(ByVal row As BillSummaryRow)
            ' The row leaves the collection at once instead of being marked Deleted.
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' XmlSchemaProviderAttribute on this class names this method as the schema source. The
        ''' logic matches the Appointment table's version; only the tableTypeName value differs.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSSummary = New DSSummary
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
            attribute2.FixedValue = "BillSummaryDataTable"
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
                        ' Clears the previous candidate's bytes so a shorter schema is not
                        ' compared against stale data.
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' The loop body is empty on purpose. The condition itself reads and
                            ' compares one byte from each stream per pass.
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
            ' Added only when no identical schema was found for the namespace.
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
    Partial Public Class BillSummaryPresentDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_GST As Global.System.Data.DataColumn
        
        Private columnV_TOTAL As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "BillSummaryPresent"
            ' Columns are created by InitClass inside the BeginInit and EndInit block.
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
            ' Columns come from the serialized data, so they are looked up by name instead of
            ' being added again.
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILLED_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILLED_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_TOTAL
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As BillSummaryPresentRow
            Get
                Return CType(Me.Rows(index),BillSummaryPresentRow)
            End Get
        End Property
        
        Public Event BillSummaryPresentRowChanging As BillSummaryPresentRowChangeEventHandler
        
        Public Event BillSummaryPresentRowChanged As BillSummaryPresentRowChangeEventHandler
        
        Public Event BillSummaryPresentRowDeleting As BillSummaryPresentRowChangeEventHandler
        
        Public Event BillSummaryPresentRowDeleted As BillSummaryPresentRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddBillSummaryPresentRow(ByVal row As BillSummaryPresentRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddBillSummaryPresentRow(ByVal V_BILLED_FROM As String, ByVal V_AMOUNT As Decimal, ByVal V_GST As Decimal, ByVal V_TOTAL As Decimal) As BillSummaryPresentRow
            Dim rowBillSummaryPresentRow As BillSummaryPresentRow = CType(Me.NewRow,BillSummaryPresentRow)
            Dim columnValuesArray() As Object = New Object() {V_BILLED_FROM, V_AMOUNT, V_GST, V_TOTAL}
            rowBillSummaryPresentRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowBillSummaryPresentRow)
            Return rowBillSummaryPresentRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' Rebinds the column fields to the clone's own columns so the typed properties refer
            ' to the copy.
            Dim cln As BillSummaryPresentDataTable = CType(MyBase.Clone,BillSummaryPresentDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New BillSummaryPresentDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            ' A column name that is not found leaves its field Nothing.
            Me.columnV_BILLED_FROM = Me.Columns("V_BILLED_FROM")
            Me.columnV_AMOUNT = Me.Columns("V_AMOUNT")
            Me.columnV_GST = Me.Columns("V_GST")
            Me.columnV_TOTAL = Me.Columns("V_TOTAL")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnV_BILLED_FROM = New Global.System.Data.DataColumn("V_BILLED_FROM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_BILLED_FROM)
            Me.columnV_AMOUNT = New Global.System.Data.DataColumn("V_AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_AMOUNT)
            Me.columnV_GST = New Global.System.Data.DataColumn("V_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_GST)
            Me.columnV_TOTAL = New Global.System.Data.DataColumn("V_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnV_TOTAL)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewBillSummaryPresentRow() As BillSummaryPresentRow
            Return CType(Me.NewRow,BillSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' This makes NewRow return BillSummaryPresentRow, which the casts in this class rely
            ' on.
            Return New BillSummaryPresentRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(BillSummaryPresentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base handlers run first, then the typed event if any handler is attached.
            MyBase.OnRowChanged(e)
            If (Not (Me.BillSummaryPresentRowChangedEvent) Is Nothing) Then
                RaiseEvent BillSummaryPresentRowChanged(Me, New BillSummaryPresentRowChangeEvent(CType(e.Row,BillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BillSummaryPresentRowChangingEvent) Is Nothing) Then
                RaiseEvent BillSummaryPresentRowChanging(Me, New BillSummaryPresentRowChangeEvent(CType(e.Row,BillSummaryPresentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BillSummaryPresentRowDeletedEvent) Is Nothing) Then
                RaiseEvent BillSummaryPresentRowDeleted(Me, New BillSummaryPresentRowChangeEvent(CType(e.Row,BillSummaryPresentRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
