Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PracticeSummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AppFemaleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppFemale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AppATSIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppATSI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DurationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDuration
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AppRecallColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppRecall
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AppNewRecallColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppNewRecall
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AppChildrenColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAppChildren
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PathologyTestsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPathologyTests
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RadiologyTestColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRadiologyTest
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As PracticeSummaryRow
            Get
                Return CType(Me.Rows(index),PracticeSummaryRow)
            End Get
        End Property
        
        Public Event PracticeSummaryRowChanging As PracticeSummaryRowChangeEventHandler
        
        Public Event PracticeSummaryRowChanged As PracticeSummaryRowChangeEventHandler
        
        Public Event PracticeSummaryRowDeleting As PracticeSummaryRowChangeEventHandler
        
        Public Event PracticeSummaryRowDeleted As PracticeSummaryRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPracticeSummaryRow(ByVal row As PracticeSummaryRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPracticeSummaryRow(ByVal Code As String, ByVal ID As Integer, ByVal AppSeen As Integer, ByVal AppCancelled As Integer, ByVal AppDNA As Integer, ByVal AppNextDay As Integer, ByVal AppMale As Integer, ByVal AppFemale As Integer, ByVal AppATSI As Integer, ByVal Duration As Decimal, ByVal AppRecall As Integer, ByVal AppNewRecall As Integer, ByVal AppChildren As Integer, ByVal PathologyTests As Integer, ByVal RadiologyTest As Integer) As PracticeSummaryRow
            Dim rowPracticeSummaryRow As PracticeSummaryRow = CType(Me.NewRow,PracticeSummaryRow)
            Dim columnValuesArray() As Object = New Object() {Code, ID, AppSeen, AppCancelled, AppDNA, AppNextDay, AppMale, AppFemale, AppATSI, Duration, AppRecall, AppNewRecall, AppChildren, PathologyTests, RadiologyTest}
            rowPracticeSummaryRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPracticeSummaryRow)
            Return rowPracticeSummaryRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PracticeSummaryDataTable = CType(MyBase.Clone,PracticeSummaryDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PracticeSummaryDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnCode = MyBase.Columns("Code")
            Me.columnID = MyBase.Columns("ID")
            Me.columnAppSeen = MyBase.Columns("AppSeen")
            Me.columnAppCancelled = MyBase.Columns("AppCancelled")
            Me.columnAppDNA = MyBase.Columns("AppDNA")
            Me.columnAppNextDay = MyBase.Columns("AppNextDay")
            Me.columnAppMale = MyBase.Columns("AppMale")
            Me.columnAppFemale = MyBase.Columns("AppFemale")
            Me.columnAppATSI = MyBase.Columns("AppATSI")
            Me.columnDuration = MyBase.Columns("Duration")
            Me.columnAppRecall = MyBase.Columns("AppRecall")
            Me.columnAppNewRecall = MyBase.Columns("AppNewRecall")
            Me.columnAppChildren = MyBase.Columns("AppChildren")
            Me.columnPathologyTests = MyBase.Columns("PathologyTests")
            Me.columnRadiologyTest = MyBase.Columns("RadiologyTest")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnCode = New Global.System.Data.DataColumn("Code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCode)
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnAppSeen = New Global.System.Data.DataColumn("AppSeen", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppSeen)
            Me.columnAppCancelled = New Global.System.Data.DataColumn("AppCancelled", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppCancelled)
            Me.columnAppDNA = New Global.System.Data.DataColumn("AppDNA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppDNA)
            Me.columnAppNextDay = New Global.System.Data.DataColumn("AppNextDay", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppNextDay)
            Me.columnAppMale = New Global.System.Data.DataColumn("AppMale", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppMale)
            Me.columnAppFemale = New Global.System.Data.DataColumn("AppFemale", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppFemale)
            Me.columnAppATSI = New Global.System.Data.DataColumn("AppATSI", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppATSI)
            Me.columnDuration = New Global.System.Data.DataColumn("Duration", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDuration)
            Me.columnAppRecall = New Global.System.Data.DataColumn("AppRecall", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppRecall)
            Me.columnAppNewRecall = New Global.System.Data.DataColumn("AppNewRecall", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppNewRecall)
            Me.columnAppChildren = New Global.System.Data.DataColumn("AppChildren", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAppChildren)
            Me.columnPathologyTests = New Global.System.Data.DataColumn("PathologyTests", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPathologyTests)
            Me.columnRadiologyTest = New Global.System.Data.DataColumn("RadiologyTest", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRadiologyTest)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPracticeSummaryRow() As PracticeSummaryRow
            Return CType(Me.NewRow,PracticeSummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PracticeSummaryRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PracticeSummaryRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PracticeSummaryRowChangedEvent) Is Nothing) Then
                RaiseEvent PracticeSummaryRowChanged(Me, New PracticeSummaryRowChangeEvent(CType(e.Row,PracticeSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PracticeSummaryRowChangingEvent) Is Nothing) Then
                RaiseEvent PracticeSummaryRowChanging(Me, New PracticeSummaryRowChangeEvent(CType(e.Row,PracticeSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PracticeSummaryRowDeletedEvent) Is Nothing) Then
                RaiseEvent PracticeSummaryRowDeleted(Me, New PracticeSummaryRowChangeEvent(CType(e.Row,PracticeSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PracticeSummaryRowDeletingEvent) Is Nothing) Then
                RaiseEvent PracticeSummaryRowDeleting(Me, New PracticeSummaryRowChangeEvent(CType(e.Row,PracticeSummaryRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePracticeSummaryRow(ByVal row As PracticeSummaryRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DSMyReports = New DSMyReports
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
            attribute2.FixedValue = "PracticeSummaryDataTable"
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
    Partial Public Class ServiceAnalysisDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnSTAFF_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SERVICE_CODE As Global.System.Data.DataColumn
        
        Private columnSERVICE_DESCRIPTION As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_TOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_GST As Global.System.Data.DataColumn
        
        Private columncountno As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ServiceAnalysis"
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
        Public ReadOnly Property STAFF_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFF_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_SERVICE_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_SERVICE_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SERVICE_DESCRIPTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERVICE_DESCRIPTION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_TOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILL_ITEM_GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ITEM_GST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property countnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncountno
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ServiceAnalysisRow
            Get
                Return CType(Me.Rows(index),ServiceAnalysisRow)
            End Get
        End Property
        
        Public Event ServiceAnalysisRowChanging As ServiceAnalysisRowChangeEventHandler
        
        Public Event ServiceAnalysisRowChanged As ServiceAnalysisRowChangeEventHandler
        
        Public Event ServiceAnalysisRowDeleting As ServiceAnalysisRowChangeEventHandler
        
        Public Event ServiceAnalysisRowDeleted As ServiceAnalysisRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddServiceAnalysisRow(ByVal row As ServiceAnalysisRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddServiceAnalysisRow(ByVal STAFF_CODE As String, ByVal BILL_ITEM_SERVICE_CODE As String, ByVal SERVICE_DESCRIPTION As String, ByVal BILL_ITEM_TOTAL As Decimal, ByVal BILL_ITEM_GST As Decimal, ByVal countno As Integer) As ServiceAnalysisRow
            Dim rowServiceAnalysisRow As ServiceAnalysisRow = CType(Me.NewRow,ServiceAnalysisRow)
            Dim columnValuesArray() As Object = New Object() {STAFF_CODE, BILL_ITEM_SERVICE_CODE, SERVICE_DESCRIPTION, BILL_ITEM_TOTAL, BILL_ITEM_GST, countno}
            rowServiceAnalysisRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowServiceAnalysisRow)
            Return rowServiceAnalysisRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ServiceAnalysisDataTable = CType(MyBase.Clone,ServiceAnalysisDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ServiceAnalysisDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnSTAFF_CODE = MyBase.Columns("STAFF_CODE")
            Me.columnBILL_ITEM_SERVICE_CODE = MyBase.Columns("BILL_ITEM_SERVICE_CODE")
            Me.columnSERVICE_DESCRIPTION = MyBase.Columns("SERVICE_DESCRIPTION")
            Me.columnBILL_ITEM_TOTAL = MyBase.Columns("BILL_ITEM_TOTAL")
            Me.columnBILL_ITEM_GST = MyBase.Columns("BILL_ITEM_GST")
            Me.columncountno = MyBase.Columns("COUNTNO")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnSTAFF_CODE = New Global.System.Data.DataColumn("STAFF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFF_CODE)
            Me.columnBILL_ITEM_SERVICE_CODE = New Global.System.Data.DataColumn("BILL_ITEM_SERVICE_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_SERVICE_CODE)
            Me.columnSERVICE_DESCRIPTION = New Global.System.Data.DataColumn("SERVICE_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERVICE_DESCRIPTION)
            Me.columnBILL_ITEM_TOTAL = New Global.System.Data.DataColumn("BILL_ITEM_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_TOTAL)
            Me.columnBILL_ITEM_GST = New Global.System.Data.DataColumn("BILL_ITEM_GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILL_ITEM_GST)
            Me.columncountno = New Global.System.Data.DataColumn("COUNTNO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.columncountno.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "countno")
            Me.columncountno.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "countnoColumn")
            Me.columncountno.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columncountno")
            Me.columncountno.ExtendedProperties.Add("Generator_UserColumnName", "COUNTNO")
            MyBase.Columns.Add(Me.columncountno)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewServiceAnalysisRow() As ServiceAnalysisRow
            Return CType(Me.NewRow,ServiceAnalysisRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ServiceAnalysisRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ServiceAnalysisRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ServiceAnalysisRowChangedEvent) Is Nothing) Then
                RaiseEvent ServiceAnalysisRowChanged(Me, New ServiceAnalysisRowChangeEvent(CType(e.Row,ServiceAnalysisRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ServiceAnalysisRowChangingEvent) Is Nothing) Then
                RaiseEvent ServiceAnalysisRowChanging(Me, New ServiceAnalysisRowChangeEvent(CType(e.Row,ServiceAnalysisRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ServiceAnalysisRowDeletedEvent) Is Nothing) Then
                RaiseEvent ServiceAnalysisRowDeleted(Me, New ServiceAnalysisRowChangeEvent(CType(e.Row,ServiceAnalysisRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ServiceAnalysisRowDeletingEvent) Is Nothing) Then
                RaiseEvent ServiceAnalysisRowDeleting(Me, New ServiceAnalysisRowChangeEvent(CType(e.Row,ServiceAnalysisRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveServiceAnalysisRow(ByVal row As ServiceAnalysisRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
