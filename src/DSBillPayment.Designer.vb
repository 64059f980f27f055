Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"), _
 Global.System.Serializable(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.ComponentModel.ToolboxItem(True), _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"), _
 Global.System.Xml.Serialization.XmlRootAttribute("DSBillPayment"), _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")> _
Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet

    Private tableBILLDETAILS As BILLDETAILSDataTable

    Private tableSERVICE_BILL_ITEM As SERVICE_BILL_ITEMDataTable

    Private tableSERVICE_DETAIL As SERVICE_DETAILDataTable

    Private tablePAYMENT_REPORT_NEW As PAYMENT_REPORT_NEWDataTable

    Private tablePR_PAT_OUTSTANDING As PR_PAT_OUTSTANDINGDataTable

    Private tablePR_PATFAM_OUTSTANDING As PR_PATFAM_OUTSTANDINGDataTable

    Private tablePractice As PracticeDataTable

    Private tablePR_OUTSTANDING As PR_OUTSTANDINGDataTable

    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BILLDETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New BILLDETAILSDataTable(ds.Tables("BILLDETAILS")))
            End If
            If (Not (ds.Tables("SERVICE_BILL_ITEM")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_BILL_ITEMDataTable(ds.Tables("SERVICE_BILL_ITEM")))
            End If
            If (Not (ds.Tables("SERVICE_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_DETAILDataTable(ds.Tables("SERVICE_DETAIL")))
            End If
            If (Not (ds.Tables("PAYMENT_REPORT_NEW")) Is Nothing) Then
                MyBase.Tables.Add(New PAYMENT_REPORT_NEWDataTable(ds.Tables("PAYMENT_REPORT_NEW")))
            End If
            If (Not (ds.Tables("PR_PAT_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_PAT_OUTSTANDINGDataTable(ds.Tables("PR_PAT_OUTSTANDING")))
            End If
            If (Not (ds.Tables("PR_PATFAM_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_PATFAM_OUTSTANDINGDataTable(ds.Tables("PR_PATFAM_OUTSTANDING")))
            End If
            If (Not (ds.Tables("Practice")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeDataTable(ds.Tables("Practice")))
            End If
            If (Not (ds.Tables("PR_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_OUTSTANDINGDataTable(ds.Tables("PR_OUTSTANDING")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BILLDETAILS() As BILLDETAILSDataTable
        Get
            Return Me.tableBILLDETAILS
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SERVICE_BILL_ITEM() As SERVICE_BILL_ITEMDataTable
        Get
            Return Me.tableSERVICE_BILL_ITEM
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SERVICE_DETAIL() As SERVICE_DETAILDataTable
        Get
            Return Me.tableSERVICE_DETAIL
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PAYMENT_REPORT_NEW() As PAYMENT_REPORT_NEWDataTable
        Get
            Return Me.tablePAYMENT_REPORT_NEW
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PR_PAT_OUTSTANDING() As PR_PAT_OUTSTANDINGDataTable
        Get
            Return Me.tablePR_PAT_OUTSTANDING
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PR_PATFAM_OUTSTANDING() As PR_PATFAM_OUTSTANDINGDataTable
        Get
            Return Me.tablePR_PATFAM_OUTSTANDING
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Practice() As PracticeDataTable
        Get
            Return Me.tablePractice
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PR_OUTSTANDING() As PR_OUTSTANDINGDataTable
        Get
            Return Me.tablePR_OUTSTANDING
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DSBillPayment = CType(MyBase.Clone, DSBillPayment)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BILLDETAILS")) Is Nothing) Then
                MyBase.Tables.Add(New BILLDETAILSDataTable(ds.Tables("BILLDETAILS")))
            End If
            If (Not (ds.Tables("SERVICE_BILL_ITEM")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_BILL_ITEMDataTable(ds.Tables("SERVICE_BILL_ITEM")))
            End If
            If (Not (ds.Tables("SERVICE_DETAIL")) Is Nothing) Then
                MyBase.Tables.Add(New SERVICE_DETAILDataTable(ds.Tables("SERVICE_DETAIL")))
            End If
            If (Not (ds.Tables("PAYMENT_REPORT_NEW")) Is Nothing) Then
                MyBase.Tables.Add(New PAYMENT_REPORT_NEWDataTable(ds.Tables("PAYMENT_REPORT_NEW")))
            End If
            If (Not (ds.Tables("PR_PAT_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_PAT_OUTSTANDINGDataTable(ds.Tables("PR_PAT_OUTSTANDING")))
            End If
            If (Not (ds.Tables("PR_PATFAM_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_PATFAM_OUTSTANDINGDataTable(ds.Tables("PR_PATFAM_OUTSTANDING")))
            End If
            If (Not (ds.Tables("Practice")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeDataTable(ds.Tables("Practice")))
            End If
            If (Not (ds.Tables("PR_OUTSTANDING")) Is Nothing) Then
                MyBase.Tables.Add(New PR_OUTSTANDINGDataTable(ds.Tables("PR_OUTSTANDING")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableBILLDETAILS = CType(MyBase.Tables("BILLDETAILS"), BILLDETAILSDataTable)
        If (initTable = True) Then
            If (Not (Me.tableBILLDETAILS) Is Nothing) Then
                Me.tableBILLDETAILS.InitVars()
            End If
        End If
        Me.tableSERVICE_BILL_ITEM = CType(MyBase.Tables("SERVICE_BILL_ITEM"), SERVICE_BILL_ITEMDataTable)
        If (initTable = True) Then
            If (Not (Me.tableSERVICE_BILL_ITEM) Is Nothing) Then
                Me.tableSERVICE_BILL_ITEM.InitVars()
            End If
        End If
        Me.tableSERVICE_DETAIL = CType(MyBase.Tables("SERVICE_DETAIL"), SERVICE_DETAILDataTable)
        If (initTable = True) Then
            If (Not (Me.tableSERVICE_DETAIL) Is Nothing) Then
                Me.tableSERVICE_DETAIL.InitVars()
            End If
        End If
        Me.tablePAYMENT_REPORT_NEW = CType(MyBase.Tables("PAYMENT_REPORT_NEW"), PAYMENT_REPORT_NEWDataTable)
        If (initTable = True) Then
            If (Not (Me.tablePAYMENT_REPORT_NEW) Is Nothing) Then
                Me.tablePAYMENT_REPORT_NEW.InitVars()
            End If
        End If
        Me.tablePR_PAT_OUTSTANDING = CType(MyBase.Tables("PR_PAT_OUTSTANDING"), PR_PAT_OUTSTANDINGDataTable)
        If (initTable = True) Then
            If (Not (Me.tablePR_PAT_OUTSTANDING) Is Nothing) Then
                Me.tablePR_PAT_OUTSTANDING.InitVars()
            End If
        End If
        Me.tablePR_PATFAM_OUTSTANDING = CType(MyBase.Tables("PR_PATFAM_OUTSTANDING"), PR_PATFAM_OUTSTANDINGDataTable)
        If (initTable = True) Then
            If (Not (Me.tablePR_PATFAM_OUTSTANDING) Is Nothing) Then
                Me.tablePR_PATFAM_OUTSTANDING.InitVars()
            End If
        End If
        Me.tablePractice = CType(MyBase.Tables("Practice"), PracticeDataTable)
        If (initTable = True) Then
            If (Not (Me.tablePractice) Is Nothing) Then
                Me.tablePractice.InitVars()
            End If
        End If
        Me.tablePR_OUTSTANDING = CType(MyBase.Tables("PR_OUTSTANDING"), PR_OUTSTANDINGDataTable)
        If (initTable = True) Then
            If (Not (Me.tablePR_OUTSTANDING) Is Nothing) Then
                Me.tablePR_OUTSTANDING.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitClass()
        Me.DataSetName = "DSBillPayment"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableBILLDETAILS = New BILLDETAILSDataTable()
        MyBase.Tables.Add(Me.tableBILLDETAILS)
        Me.tableSERVICE_BILL_ITEM = New SERVICE_BILL_ITEMDataTable()
        MyBase.Tables.Add(Me.tableSERVICE_BILL_ITEM)
        Me.tableSERVICE_DETAIL = New SERVICE_DETAILDataTable()
        MyBase.Tables.Add(Me.tableSERVICE_DETAIL)
        Me.tablePAYMENT_REPORT_NEW = New PAYMENT_REPORT_NEWDataTable()
        MyBase.Tables.Add(Me.tablePAYMENT_REPORT_NEW)
        Me.tablePR_PAT_OUTSTANDING = New PR_PAT_OUTSTANDINGDataTable()
        MyBase.Tables.Add(Me.tablePR_PAT_OUTSTANDING)
        Me.tablePR_PATFAM_OUTSTANDING = New PR_PATFAM_OUTSTANDINGDataTable()
        MyBase.Tables.Add(Me.tablePR_PATFAM_OUTSTANDING)
        Me.tablePractice = New PracticeDataTable()
        MyBase.Tables.Add(Me.tablePractice)
        Me.tablePR_OUTSTANDING = New PR_OUTSTANDINGDataTable()
        MyBase.Tables.Add(Me.tablePR_OUTSTANDING)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializeBILLDETAILS() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializeSERVICE_BILL_ITEM() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializeSERVICE_DETAIL() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializePAYMENT_REPORT_NEW() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializePR_PAT_OUTSTANDING() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializePR_PATFAM_OUTSTANDING() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializePractice() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function ShouldSerializePR_OUTSTANDING() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DSBillPayment = New DSBillPayment()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"), _
     Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class BILLDETAILSDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnBILLDATE As Global.System.Data.DataColumn

        Private columnSTAFFCODE As Global.System.Data.DataColumn

        Private columnBILLFORLNAME As Global.System.Data.DataColumn

        Private columnBILLFORFNAME As Global.System.Data.DataColumn

        Private columnBILLFORMI As Global.System.Data.DataColumn

        Private columnBILLFORTITLE As Global.System.Data.DataColumn

        Private columnBILLTOLNAME As Global.System.Data.DataColumn

        Private columnBILLTOFNAME As Global.System.Data.DataColumn

        Private columnBILLTOMI As Global.System.Data.DataColumn

        Private columnBILLTOTITLE As Global.System.Data.DataColumn

        Private columnINVOICE As Global.System.Data.DataColumn

        Private columnBILLAMOUNT As Global.System.Data.DataColumn

        Private columnDISCOUNT As Global.System.Data.DataColumn

        Private columnSUBTOTAL As Global.System.Data.DataColumn

        Private columnGST As Global.System.Data.DataColumn

        Private columnTOTAL As Global.System.Data.DataColumn

        Private columnPAID As Global.System.Data.DataColumn

        Private columnDOCTITLE As Global.System.Data.DataColumn

        Private columnDOCLAST As Global.System.Data.DataColumn

        Private columnDOCFIRST As Global.System.Data.DataColumn

        Private columnDOCMI As Global.System.Data.DataColumn

        Private columnBILL_ABN_OF As Global.System.Data.DataColumn

        Private columnAMTDUE As Global.System.Data.DataColumn

        Private columnBILLID As Global.System.Data.DataColumn

        Private columnBILLTOID As Global.System.Data.DataColumn

        Private columnBILLINDFAMAGENCY As Global.System.Data.DataColumn

        Private columnBILL_PRINTED As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "BILLDETAILS"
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
        Public ReadOnly Property BILLDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLDATE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property STAFFCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFFCODE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLFORLNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLFORLNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLFORFNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLFORFNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLFORMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLFORMI
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLFORTITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLFORTITLE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLTOLNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLTOLNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLTOFNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLTOFNAME
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLTOMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLTOMI
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLTOTITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLTOTITLE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property INVOICEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnINVOICE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLAMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLAMOUNT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DISCOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDISCOUNT
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property SUBTOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSUBTOTAL
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTOTAL
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property PAIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DOCTITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCTITLE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DOCLASTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCLAST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DOCFIRSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCFIRST
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property DOCMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCMI
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILL_ABN_OFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_ABN_OF
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property AMTDUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAMTDUE
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLTOIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLTOID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILLINDFAMAGENCYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLINDFAMAGENCY
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property BILL_PRINTEDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILL_PRINTED
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As BILLDETAILSRow
            Get
                Return CType(Me.Rows(index), BILLDETAILSRow)
            End Get
        End Property

        Public Event BILLDETAILSRowChanging As BILLDETAILSRowChangeEventHandler

        Public Event BILLDETAILSRowChanged As BILLDETAILSRowChangeEventHandler

    End Class

End Class
