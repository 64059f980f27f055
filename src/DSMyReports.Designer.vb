'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DSMyReports"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Private tableBP_List As BP_ListDataTable
    
    Private tableMedicare_List As Medicare_ListDataTable
    
    Private tableBanking_List As Banking_ListDataTable
    
    Private tableBanking_Summary As Banking_SummaryDataTable
    
    Private tableBP_Summary As BP_SummaryDataTable
    
    Private tableDebtors_List As Debtors_ListDataTable
    
    Private tableDebtors_AccountSummary As Debtors_AccountSummaryDataTable
    
    Private tableDebtors_AgeSummary As Debtors_AgeSummaryDataTable
    
    Private tablePracticeSummary As PracticeSummaryDataTable
    
    Private tableServiceAnalysis As ServiceAnalysisDataTable
    
    Private tableAppointmentWtg As AppointmentWtgDataTable
    
    Private tableBanking_ChequeList As Banking_ChequeListDataTable
    
    Private tableProviderFinancialAgreements As ProviderFinancialAgreementsDataTable
    
    Private tableMedicare_Detail As Medicare_DetailDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BP_List")) Is Nothing) Then
                MyBase.Tables.Add(New BP_ListDataTable(ds.Tables("BP_List")))
            End If
            If (Not (ds.Tables("Medicare_List")) Is Nothing) Then
                MyBase.Tables.Add(New Medicare_ListDataTable(ds.Tables("Medicare_List")))
            End If
            If (Not (ds.Tables("Banking_List")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_ListDataTable(ds.Tables("Banking_List")))
            End If
            If (Not (ds.Tables("Banking_Summary")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_SummaryDataTable(ds.Tables("Banking_Summary")))
            End If
            If (Not (ds.Tables("BP_Summary")) Is Nothing) Then
                MyBase.Tables.Add(New BP_SummaryDataTable(ds.Tables("BP_Summary")))
            End If
            If (Not (ds.Tables("Debtors_List")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_ListDataTable(ds.Tables("Debtors_List")))
            End If
            If (Not (ds.Tables("Debtors_AccountSummary")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_AccountSummaryDataTable(ds.Tables("Debtors_AccountSummary")))
            End If
            If (Not (ds.Tables("Debtors_AgeSummary")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_AgeSummaryDataTable(ds.Tables("Debtors_AgeSummary")))
            End If
            If (Not (ds.Tables("PracticeSummary")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeSummaryDataTable(ds.Tables("PracticeSummary")))
            End If
            If (Not (ds.Tables("ServiceAnalysis")) Is Nothing) Then
                MyBase.Tables.Add(New ServiceAnalysisDataTable(ds.Tables("ServiceAnalysis")))
            End If
            If (Not (ds.Tables("AppointmentWtg")) Is Nothing) Then
                MyBase.Tables.Add(New AppointmentWtgDataTable(ds.Tables("AppointmentWtg")))
            End If
            If (Not (ds.Tables("Banking_ChequeList")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_ChequeListDataTable(ds.Tables("Banking_ChequeList")))
            End If
            If (Not (ds.Tables("ProviderFinancialAgreements")) Is Nothing) Then
                MyBase.Tables.Add(New ProviderFinancialAgreementsDataTable(ds.Tables("ProviderFinancialAgreements")))
            End If
            If (Not (ds.Tables("Medicare_Detail")) Is Nothing) Then
                MyBase.Tables.Add(New Medicare_DetailDataTable(ds.Tables("Medicare_Detail")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property BP_List() As BP_ListDataTable
        Get
            Return Me.tableBP_List
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Medicare_List() As Medicare_ListDataTable
        Get
            Return Me.tableMedicare_List
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Banking_List() As Banking_ListDataTable
        Get
            Return Me.tableBanking_List
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Banking_Summary() As Banking_SummaryDataTable
        Get
            Return Me.tableBanking_Summary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property BP_Summary() As BP_SummaryDataTable
        Get
            Return Me.tableBP_Summary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Debtors_List() As Debtors_ListDataTable
        Get
            Return Me.tableDebtors_List
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Debtors_AccountSummary() As Debtors_AccountSummaryDataTable
        Get
            Return Me.tableDebtors_AccountSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Debtors_AgeSummary() As Debtors_AgeSummaryDataTable
        Get
            Return Me.tableDebtors_AgeSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property PracticeSummary() As PracticeSummaryDataTable
        Get
            Return Me.tablePracticeSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property ServiceAnalysis() As ServiceAnalysisDataTable
        Get
            Return Me.tableServiceAnalysis
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property AppointmentWtg() As AppointmentWtgDataTable
        Get
            Return Me.tableAppointmentWtg
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Banking_ChequeList() As Banking_ChequeListDataTable
        Get
            Return Me.tableBanking_ChequeList
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property ProviderFinancialAgreements() As ProviderFinancialAgreementsDataTable
        Get
            Return Me.tableProviderFinancialAgreements
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.Browsable(false)>  _
    Public ReadOnly Property Medicare_Detail() As Medicare_DetailDataTable
        Get
            Return Me.tableMedicare_Detail
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DSMyReports = CType(MyBase.Clone,DSMyReports)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BP_List")) Is Nothing) Then
                MyBase.Tables.Add(New BP_ListDataTable(ds.Tables("BP_List")))
            End If
            If (Not (ds.Tables("Medicare_List")) Is Nothing) Then
                MyBase.Tables.Add(New Medicare_ListDataTable(ds.Tables("Medicare_List")))
            End If
            If (Not (ds.Tables("Banking_List")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_ListDataTable(ds.Tables("Banking_List")))
            End If
            If (Not (ds.Tables("Banking_Summary")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_SummaryDataTable(ds.Tables("Banking_Summary")))
            End If
            If (Not (ds.Tables("BP_Summary")) Is Nothing) Then
                MyBase.Tables.Add(New BP_SummaryDataTable(ds.Tables("BP_Summary")))
            End If
            If (Not (ds.Tables("Debtors_List")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_ListDataTable(ds.Tables("Debtors_List")))
            End If
            If (Not (ds.Tables("Debtors_AccountSummary")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_AccountSummaryDataTable(ds.Tables("Debtors_AccountSummary")))
            End If
            If (Not (ds.Tables("Debtors_AgeSummary")) Is Nothing) Then
                MyBase.Tables.Add(New Debtors_AgeSummaryDataTable(ds.Tables("Debtors_AgeSummary")))
            End If
            If (Not (ds.Tables("PracticeSummary")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeSummaryDataTable(ds.Tables("PracticeSummary")))
            End If
            If (Not (ds.Tables("ServiceAnalysis")) Is Nothing) Then
                MyBase.Tables.Add(New ServiceAnalysisDataTable(ds.Tables("ServiceAnalysis")))
            End If
            If (Not (ds.Tables("AppointmentWtg")) Is Nothing) Then
                MyBase.Tables.Add(New AppointmentWtgDataTable(ds.Tables("AppointmentWtg")))
            End If
            If (Not (ds.Tables("Banking_ChequeList")) Is Nothing) Then
                MyBase.Tables.Add(New Banking_ChequeListDataTable(ds.Tables("Banking_ChequeList")))
            End If
            If (Not (ds.Tables("ProviderFinancialAgreements")) Is Nothing) Then
                MyBase.Tables.Add(New ProviderFinancialAgreementsDataTable(ds.Tables("ProviderFinancialAgreements")))
            End If
            If (Not (ds.Tables("Medicare_Detail")) Is Nothing) Then
                MyBase.Tables.Add(New Medicare_DetailDataTable(ds.Tables("Medicare_Detail")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableBP_List = CType(MyBase.Tables("BP_List"),BP_ListDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBP_List) Is Nothing) Then
                Me.tableBP_List.InitVars
            End If
        End If
        Me.tableMedicare_List = CType(MyBase.Tables("Medicare_List"),Medicare_ListDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMedicare_List) Is Nothing) Then
                Me.tableMedicare_List.InitVars
            End If
        End If
        Me.tableBanking_List = CType(MyBase.Tables("Banking_List"),Banking_ListDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBanking_List) Is Nothing) Then
                Me.tableBanking_List.InitVars
            End If
        End If
        Me.tableBanking_Summary = CType(MyBase.Tables("Banking_Summary"),Banking_SummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBanking_Summary) Is Nothing) Then
                Me.tableBanking_Summary.InitVars
            End If
        End If
        Me.tableBP_Summary = CType(MyBase.Tables("BP_Summary"),BP_SummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBP_Summary) Is Nothing) Then
                Me.tableBP_Summary.InitVars
            End If
        End If
        Me.tableDebtors_List = CType(MyBase.Tables("Debtors_List"),Debtors_ListDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDebtors_List) Is Nothing) Then
                Me.tableDebtors_List.InitVars
            End If
        End If
        Me.tableDebtors_AccountSummary = CType(MyBase.Tables("Debtors_AccountSummary"),Debtors_AccountSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDebtors_AccountSummary) Is Nothing) Then
                Me.tableDebtors_AccountSummary.InitVars
            End If
        End If
        Me.tableDebtors_AgeSummary = CType(MyBase.Tables("Debtors_AgeSummary"),Debtors_AgeSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDebtors_AgeSummary) Is Nothing) Then
                Me.tableDebtors_AgeSummary.InitVars
            End If
        End If
        Me.tablePracticeSummary = CType(MyBase.Tables("PracticeSummary"),PracticeSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePracticeSummary) Is Nothing) Then
                Me.tablePracticeSummary.InitVars
            End If
        End If
        Me.tableServiceAnalysis = CType(MyBase.Tables("ServiceAnalysis"),ServiceAnalysisDataTable)
        If (initTable = true) Then
            If (Not (Me.tableServiceAnalysis) Is Nothing) Then
                Me.tableServiceAnalysis.InitVars
            End If
        End If
        Me.tableAppointmentWtg = CType(MyBase.Tables("AppointmentWtg"),AppointmentWtgDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAppointmentWtg) Is Nothing) Then
                Me.tableAppointmentWtg.InitVars
            End If
        End If
        Me.tableBanking_ChequeList = CType(MyBase.Tables("Banking_ChequeList"),Banking_ChequeListDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBanking_ChequeList) Is Nothing) Then
                Me.tableBanking_ChequeList.InitVars
            End If
        End If
        Me.tableProviderFinancialAgreements = CType(MyBase.Tables("ProviderFinancialAgreements"),ProviderFinancialAgreementsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableProviderFinancialAgreements) Is Nothing) Then
                Me.tableProviderFinancialAgreements.InitVars
            End If
        End If
        Me.tableMedicare_Detail = CType(MyBase.Tables("Medicare_Detail"),Medicare_DetailDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMedicare_Detail) Is Nothing) Then
                Me.tableMedicare_Detail.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSMyReports"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableBP_List = New BP_ListDataTable()
        MyBase.Tables.Add(Me.tableBP_List)
        Me.tableMedicare_List = New Medicare_ListDataTable()
        MyBase.Tables.Add(Me.tableMedicare_List)
        Me.tableBanking_List = New Banking_ListDataTable()
        MyBase.Tables.Add(Me.tableBanking_List)
        Me.tableBanking_Summary = New Banking_SummaryDataTable()
        MyBase.Tables.Add(Me.tableBanking_Summary)
        Me.tableBP_Summary = New BP_SummaryDataTable()
        MyBase.Tables.Add(Me.tableBP_Summary)
        Me.tableDebtors_List = New Debtors_ListDataTable()
        MyBase.Tables.Add(Me.tableDebtors_List)
        Me.tableDebtors_AccountSummary = New Debtors_AccountSummaryDataTable()
        MyBase.Tables.Add(Me.tableDebtors_AccountSummary)
        Me.tableDebtors_AgeSummary = New Debtors_AgeSummaryDataTable()
        MyBase.Tables.Add(Me.tableDebtors_AgeSummary)
        Me.tablePracticeSummary = New PracticeSummaryDataTable()
        MyBase.Tables.Add(Me.tablePracticeSummary)
        Me.tableServiceAnalysis = New ServiceAnalysisDataTable()
        MyBase.Tables.Add(Me.tableServiceAnalysis)
        Me.tableAppointmentWtg = New AppointmentWtgDataTable()
        MyBase.Tables.Add(Me.tableAppointmentWtg)
        Me.tableBanking_ChequeList = New Banking_ChequeListDataTable()
        MyBase.Tables.Add(Me.tableBanking_ChequeList)
        Me.tableProviderFinancialAgreements = New ProviderFinancialAgreementsDataTable()
        MyBase.Tables.Add(Me.tableProviderFinancialAgreements)
        Me.tableMedicare_Detail = New Medicare_DetailDataTable()
        MyBase.Tables.Add(Me.tableMedicare_Detail)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBP_List() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMedicare_List() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBanking_List() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBanking_Summary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBP_Summary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDebtors_List() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDebtors_AccountSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDebtors_AgeSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePracticeSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeServiceAnalysis() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAppointmentWtg() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBanking_ChequeList() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeProviderFinancialAgreements() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeMedicare_Detail() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DSMyReports = New DSMyReports()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class BP_ListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnHCLMD_TBL_REF As Global.System.Data.DataColumn
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnINVOICE_NO As Global.System.Data.DataColumn
        
        Private columnBILL_DATE As Global.System.Data.DataColumn
        
        Private columnRCVD_DATE As Global.System.Data.DataColumn
        
        Private columnBILL_STATUS As Global.System.Data.DataColumn
        
        Private columnBILL_TO_AGENCY_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_PAID As Global.System.Data.DataColumn
        
        Private columnBILL_FOR_LNAME As Global.System.Data.DataColumn
        
        Private columnBILL_FOR_FNAME As Global.System.Data.DataColumn
        
        Private columnBILL_PATIENT_ID As Global.System.Data.DataColumn
        
        Private columnBILL_DOCTOR_ID As Global.System.Data.DataColumn
        
        Private columnBILL_IND_FAMILY_AGENCY As Global.System.Data.DataColumn
        
        Private columnSTAFF_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_DRAWN_BY_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SUBTOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_GST As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_TOTAL As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_PAID_AMOUNT As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_SERVICE_CODE As Global.System.Data.DataColumn
        
        Private columnBILL_ITEM_GST_APPL As Global.System.Data.DataColumn
        
        Private columnHCLMD_PAY_RUN_NUM As Global.System.Data.DataColumn
        
        Private columnITYPE As Global.System.Data.DataColumn
        
        Private columnINVDT As Global.System.Data.DataColumn
        
        Private columnHCLMD_PMS_CLAIM_ID As Global.System.Data.DataColumn
        
        Private columnHCLMD_REJECTIONID As Global.System.Data.DataColumn
        
        Private columnBILL_FEETYPE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "BP_List"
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
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event BP_ListRowChanging As BP_ListRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event BP_ListRowChanged As BP_ListRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event BP_ListRowDeleting As BP_ListRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event BP_ListRowDeleted As BP_ListRowChangeEventHandler
        
    End Class
    
End Class
