Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet

    Partial Public Class FamilyHistoryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnFAMILY_HISTORY_ID = New Global.System.Data.DataColumn("FAMILY_HISTORY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_ID)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnFAMILY_HISTORY_YEAR = New Global.System.Data.DataColumn("FAMILY_HISTORY_YEAR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_YEAR)
            Me.columnFAMILY_HISTORY_DATE_RECORDED = New Global.System.Data.DataColumn("FAMILY_HISTORY_DATE_RECORDED", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_DATE_RECORDED)
            Me.columnFAMILY_HISTORY_DATE_OF_PROBLEM = New Global.System.Data.DataColumn("FAMILY_HISTORY_DATE_OF_PROBLEM", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_DATE_OF_PROBLEM)
            Me.columnFAMILY_HISTORY_PERIOD = New Global.System.Data.DataColumn("FAMILY_HISTORY_PERIOD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_PERIOD)
            Me.columnFAMILY_HISTORY_AGE = New Global.System.Data.DataColumn("FAMILY_HISTORY_AGE", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_AGE)
            Me.columnFAMILY_HISTORY_SIDE = New Global.System.Data.DataColumn("FAMILY_HISTORY_SIDE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_SIDE)
            Me.columnFAMILY_HISTORY_PROBLEMS = New Global.System.Data.DataColumn("FAMILY_HISTORY_PROBLEMS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_PROBLEMS)
            Me.columnFAMILY_HISTORY_HEREDITARY = New Global.System.Data.DataColumn("FAMILY_HISTORY_HEREDITARY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_HEREDITARY)
            Me.columnFAMILY_HISTORY_CONFIDENTIAL = New Global.System.Data.DataColumn("FAMILY_HISTORY_CONFIDENTIAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_CONFIDENTIAL)
            Me.columnFAMILY_HISTORY_IS_SURGICAL = New Global.System.Data.DataColumn("FAMILY_HISTORY_IS_SURGICAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_IS_SURGICAL)
            Me.columnFAMILY_HISTORY_IS_ACTIVE = New Global.System.Data.DataColumn("FAMILY_HISTORY_IS_ACTIVE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_IS_ACTIVE)
            Me.columnFAMILY_HISTORY_NOTES = New Global.System.Data.DataColumn("FAMILY_HISTORY_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_NOTES)
            Me.columnFAMILY_HISTORY_FAMILY_DETAILS = New Global.System.Data.DataColumn("FAMILY_HISTORY_FAMILY_DETAILS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_FAMILY_DETAILS)
            Me.columnFAMILY_HISTORY_MEDICAL = New Global.System.Data.DataColumn("FAMILY_HISTORY_MEDICAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_MEDICAL)
            Me.columnFAMILY_HISTORY_PATERNAL = New Global.System.Data.DataColumn("FAMILY_HISTORY_PATERNAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_PATERNAL)
            Me.columnFAMILY_HISTORY_MATERNAL = New Global.System.Data.DataColumn("FAMILY_HISTORY_MATERNAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_MATERNAL)
            Me.columnFAMILY_HISTORY_SIBLING = New Global.System.Data.DataColumn("FAMILY_HISTORY_SIBLING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFAMILY_HISTORY_SIBLING)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewFamilyHistoryRow() As FamilyHistoryRow
            Return CType(Me.NewRow, FamilyHistoryRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FamilyHistoryRow(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FamilyHistoryRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.FamilyHistoryRowChangedEvent) Is Nothing) Then
                RaiseEvent FamilyHistoryRowChanged(Me, New FamilyHistoryRowChangeEvent(CType(e.Row, FamilyHistoryRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.FamilyHistoryRowChangingEvent) Is Nothing) Then
                RaiseEvent FamilyHistoryRowChanging(Me, New FamilyHistoryRowChangeEvent(CType(e.Row, FamilyHistoryRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.FamilyHistoryRowDeletedEvent) Is Nothing) Then
                RaiseEvent FamilyHistoryRowDeleted(Me, New FamilyHistoryRowChangeEvent(CType(e.Row, FamilyHistoryRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.FamilyHistoryRowDeletingEvent) Is Nothing) Then
                RaiseEvent FamilyHistoryRowDeleting(Me, New FamilyHistoryRowChangeEvent(CType(e.Row, FamilyHistoryRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveFamilyHistoryRow(ByVal row As FamilyHistoryRow)
            Me.Rows.Remove(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
            attribute2.FixedValue = "FamilyHistoryDataTable"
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
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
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
    <Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")> _
    Partial Public Class AllergyDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnALLERGY_ID As Global.System.Data.DataColumn

        Private columnPATIENT_ID As Global.System.Data.DataColumn

        Private columnALLERGY_NAME As Global.System.Data.DataColumn

        Private columnALLERGY_TYPE As Global.System.Data.DataColumn

        Private columnALLERGY_REACTION As Global.System.Data.DataColumn

        Private columnALLERGY_NOTES As Global.System.Data.DataColumn

        Private columnALLERGY_WARNINGS As Global.System.Data.DataColumn

        Private columnALLERGY_IS_ACTIVE As Global.System.Data.DataColumn

        Private columnALLERGY_REFERENCE As Global.System.Data.DataColumn

        Private columnALLERGY_OLD As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "Allergy"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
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

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PATIENT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPATIENT_ID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_NAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_TYPE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_REACTIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_REACTION
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_NOTESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_NOTES
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_WARNINGSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_WARNINGS
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_IS_ACTIVEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_IS_ACTIVE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_REFERENCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_REFERENCE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property ALLERGY_OLDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALLERGY_OLD
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As AllergyRow
            Get
                Return CType(Me.Rows(index), AllergyRow)
            End Get
        End Property

        Public Event AllergyRowChanging As AllergyRowChangeEventHandler

        Public Event AllergyRowChanged As AllergyRowChangeEventHandler

        Public Event AllergyRowDeleting As AllergyRowChangeEventHandler

        Public Event AllergyRowDeleted As AllergyRowChangeEventHandler

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddAllergyRow(ByVal row As AllergyRow)
            Me.Rows.Add(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddAllergyRow(ByVal ALLERGY_ID As Integer, ByVal PATIENT_ID As Integer, ByVal ALLERGY_NAME As String, ByVal ALLERGY_TYPE As String, ByVal ALLERGY_REACTION As String, ByVal ALLERGY_NOTES As String, ByVal ALLERGY_WARNINGS As String, ByVal ALLERGY_IS_ACTIVE As String, ByVal ALLERGY_REFERENCE As String, ByVal ALLERGY_OLD As String) As AllergyRow
            Dim rowAllergyRow As AllergyRow = CType(Me.NewRow, AllergyRow)
            Dim columnValuesArray() As Object = New Object() {ALLERGY_ID, PATIENT_ID, ALLERGY_NAME, ALLERGY_TYPE, ALLERGY_REACTION, ALLERGY_NOTES, ALLERGY_WARNINGS, ALLERGY_IS_ACTIVE, ALLERGY_REFERENCE, ALLERGY_OLD}
            rowAllergyRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAllergyRow)
            Return rowAllergyRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AllergyDataTable = CType(MyBase.Clone, AllergyDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AllergyDataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.columnALLERGY_ID = MyBase.Columns("ALLERGY_ID")
            Me.columnPATIENT_ID = MyBase.Columns("PATIENT_ID")
            Me.columnALLERGY_NAME = MyBase.Columns("ALLERGY_NAME")
            Me.columnALLERGY_TYPE = MyBase.Columns("ALLERGY_TYPE")
            Me.columnALLERGY_REACTION = MyBase.Columns("ALLERGY_REACTION")
            Me.columnALLERGY_NOTES = MyBase.Columns("ALLERGY_NOTES")
            Me.columnALLERGY_WARNINGS = MyBase.Columns("ALLERGY_WARNINGS")
            Me.columnALLERGY_IS_ACTIVE = MyBase.Columns("ALLERGY_IS_ACTIVE")
            Me.columnALLERGY_REFERENCE = MyBase.Columns("ALLERGY_REFERENCE")
            Me.columnALLERGY_OLD = MyBase.Columns("ALLERGY_OLD")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.columnALLERGY_ID = New Global.System.Data.DataColumn("ALLERGY_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_ID)
            Me.columnPATIENT_ID = New Global.System.Data.DataColumn("PATIENT_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPATIENT_ID)
            Me.columnALLERGY_NAME = New Global.System.Data.DataColumn("ALLERGY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_NAME)
            Me.columnALLERGY_TYPE = New Global.System.Data.DataColumn("ALLERGY_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_TYPE)
            Me.columnALLERGY_REACTION = New Global.System.Data.DataColumn("ALLERGY_REACTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_REACTION)
            Me.columnALLERGY_NOTES = New Global.System.Data.DataColumn("ALLERGY_NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_NOTES)
            Me.columnALLERGY_WARNINGS = New Global.System.Data.DataColumn("ALLERGY_WARNINGS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_WARNINGS)
            Me.columnALLERGY_IS_ACTIVE = New Global.System.Data.DataColumn("ALLERGY_IS_ACTIVE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_IS_ACTIVE)
            Me.columnALLERGY_REFERENCE = New Global.System.Data.DataColumn("ALLERGY_REFERENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_REFERENCE)
            Me.columnALLERGY_OLD = New Global.System.Data.DataColumn("ALLERGY_OLD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALLERGY_OLD)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewAllergyRow() As AllergyRow
            Return CType(Me.NewRow, AllergyRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AllergyRow(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AllergyRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AllergyRowChangedEvent) Is Nothing) Then
                RaiseEvent AllergyRowChanged(Me, New AllergyRowChangeEvent(CType(e.Row, AllergyRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AllergyRowChangingEvent) Is Nothing) Then
                RaiseEvent AllergyRowChanging(Me, New AllergyRowChangeEvent(CType(e.Row, AllergyRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AllergyRowDeletedEvent) Is Nothing) Then
                RaiseEvent AllergyRowDeleted(Me, New AllergyRowChangeEvent(CType(e.Row, AllergyRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AllergyRowDeletingEvent) Is Nothing) Then
                RaiseEvent AllergyRowDeleting(Me, New AllergyRowChangeEvent(CType(e.Row, AllergyRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemoveAllergyRow(ByVal row As AllergyRow)
            Me.Rows.Remove(row)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
            attribute2.FixedValue = "AllergyDataTable"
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
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class

End Class
