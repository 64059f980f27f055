Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DSSummary"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DSSummary
    Inherits Global.System.Data.DataSet
    
    Private tablePractice As PracticeDataTable
    
    Private tableBill As BillDataTable
    
    Private tablePayment As PaymentDataTable
    
    Private tableAppointment As AppointmentDataTable
    
    Private tableBillSummary As BillSummaryDataTable
    
    Private tableBillSummaryPresent As BillSummaryPresentDataTable
    
    Private tablePaymentSummaryPresent As PaymentSummaryPresentDataTable
    
    Private tablePaymentSummaryPast As PaymentSummaryPastDataTable
    
    Private tableAgencyBillSummary As AgencyBillSummaryDataTable
    
    Private tableAgencyBillSummaryPresent As AgencyBillSummaryPresentDataTable
    
    Private tableAgencyPaymentSummaryPresent As AgencyPaymentSummaryPresentDataTable
    
    Private tableAgencyPaymentSummarypast As AgencyPaymentSummarypastDataTable
    
    Private tableHICBillSummary As HICBillSummaryDataTable
    
    Private tableHICPaymentSummaryPresent As HICPaymentSummaryPresentDataTable
    
    Private tableHICPaymentSummarypast As HICPaymentSummarypastDataTable
    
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
            If (Not (ds.Tables("Practice")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeDataTable(ds.Tables("Practice")))
            End If
            If (Not (ds.Tables("Bill")) Is Nothing) Then
                MyBase.Tables.Add(New BillDataTable(ds.Tables("Bill")))
            End If
            If (Not (ds.Tables("Payment")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentDataTable(ds.Tables("Payment")))
            End If
            If (Not (ds.Tables("Appointment")) Is Nothing) Then
                MyBase.Tables.Add(New AppointmentDataTable(ds.Tables("Appointment")))
            End If
            If (Not (ds.Tables("BillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New BillSummaryDataTable(ds.Tables("BillSummary")))
            End If
            If (Not (ds.Tables("BillSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New BillSummaryPresentDataTable(ds.Tables("BillSummaryPresent")))
            End If
            If (Not (ds.Tables("PaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentSummaryPresentDataTable(ds.Tables("PaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("PaymentSummaryPast")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentSummaryPastDataTable(ds.Tables("PaymentSummaryPast")))
            End If
            If (Not (ds.Tables("AgencyBillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyBillSummaryDataTable(ds.Tables("AgencyBillSummary")))
            End If
            If (Not (ds.Tables("AgencyBillSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyBillSummaryPresentDataTable(ds.Tables("AgencyBillSummaryPresent")))
            End If
            If (Not (ds.Tables("AgencyPaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyPaymentSummaryPresentDataTable(ds.Tables("AgencyPaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("AgencyPaymentSummarypast")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyPaymentSummarypastDataTable(ds.Tables("AgencyPaymentSummarypast")))
            End If
            If (Not (ds.Tables("HICBillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New HICBillSummaryDataTable(ds.Tables("HICBillSummary")))
            End If
            If (Not (ds.Tables("HICPaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentSummaryPresentDataTable(ds.Tables("HICPaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("HICPaymentSummarypast")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentSummarypastDataTable(ds.Tables("HICPaymentSummarypast")))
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
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Practice() As PracticeDataTable
        Get
            Return Me.tablePractice
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Bill() As BillDataTable
        Get
            Return Me.tableBill
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Payment() As PaymentDataTable
        Get
            Return Me.tablePayment
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Appointment() As AppointmentDataTable
        Get
            Return Me.tableAppointment
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BillSummary() As BillSummaryDataTable
        Get
            Return Me.tableBillSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BillSummaryPresent() As BillSummaryPresentDataTable
        Get
            Return Me.tableBillSummaryPresent
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PaymentSummaryPresent() As PaymentSummaryPresentDataTable
        Get
            Return Me.tablePaymentSummaryPresent
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PaymentSummaryPast() As PaymentSummaryPastDataTable
        Get
            Return Me.tablePaymentSummaryPast
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AgencyBillSummary() As AgencyBillSummaryDataTable
        Get
            Return Me.tableAgencyBillSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AgencyBillSummaryPresent() As AgencyBillSummaryPresentDataTable
        Get
            Return Me.tableAgencyBillSummaryPresent
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AgencyPaymentSummaryPresent() As AgencyPaymentSummaryPresentDataTable
        Get
            Return Me.tableAgencyPaymentSummaryPresent
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AgencyPaymentSummarypast() As AgencyPaymentSummarypastDataTable
        Get
            Return Me.tableAgencyPaymentSummarypast
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property HICBillSummary() As HICBillSummaryDataTable
        Get
            Return Me.tableHICBillSummary
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property HICPaymentSummaryPresent() As HICPaymentSummaryPresentDataTable
        Get
            Return Me.tableHICPaymentSummaryPresent
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property HICPaymentSummarypast() As HICPaymentSummarypastDataTable
        Get
            Return Me.tableHICPaymentSummarypast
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
        Dim cln As DSSummary = CType(MyBase.Clone,DSSummary)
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
            If (Not (ds.Tables("Practice")) Is Nothing) Then
                MyBase.Tables.Add(New PracticeDataTable(ds.Tables("Practice")))
            End If
            If (Not (ds.Tables("Bill")) Is Nothing) Then
                MyBase.Tables.Add(New BillDataTable(ds.Tables("Bill")))
            End If
            If (Not (ds.Tables("Payment")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentDataTable(ds.Tables("Payment")))
            End If
            If (Not (ds.Tables("Appointment")) Is Nothing) Then
                MyBase.Tables.Add(New AppointmentDataTable(ds.Tables("Appointment")))
            End If
            If (Not (ds.Tables("BillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New BillSummaryDataTable(ds.Tables("BillSummary")))
            End If
            If (Not (ds.Tables("BillSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New BillSummaryPresentDataTable(ds.Tables("BillSummaryPresent")))
            End If
            If (Not (ds.Tables("PaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentSummaryPresentDataTable(ds.Tables("PaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("PaymentSummaryPast")) Is Nothing) Then
                MyBase.Tables.Add(New PaymentSummaryPastDataTable(ds.Tables("PaymentSummaryPast")))
            End If
            If (Not (ds.Tables("AgencyBillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyBillSummaryDataTable(ds.Tables("AgencyBillSummary")))
            End If
            If (Not (ds.Tables("AgencyBillSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyBillSummaryPresentDataTable(ds.Tables("AgencyBillSummaryPresent")))
            End If
            If (Not (ds.Tables("AgencyPaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyPaymentSummaryPresentDataTable(ds.Tables("AgencyPaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("AgencyPaymentSummarypast")) Is Nothing) Then
                MyBase.Tables.Add(New AgencyPaymentSummarypastDataTable(ds.Tables("AgencyPaymentSummarypast")))
            End If
            If (Not (ds.Tables("HICBillSummary")) Is Nothing) Then
                MyBase.Tables.Add(New HICBillSummaryDataTable(ds.Tables("HICBillSummary")))
            End If
            If (Not (ds.Tables("HICPaymentSummaryPresent")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentSummaryPresentDataTable(ds.Tables("HICPaymentSummaryPresent")))
            End If
            If (Not (ds.Tables("HICPaymentSummarypast")) Is Nothing) Then
                MyBase.Tables.Add(New HICPaymentSummarypastDataTable(ds.Tables("HICPaymentSummarypast")))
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
        Me.tablePractice = CType(MyBase.Tables("Practice"),PracticeDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePractice) Is Nothing) Then
                Me.tablePractice.InitVars
            End If
        End If
        Me.tableBill = CType(MyBase.Tables("Bill"),BillDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBill) Is Nothing) Then
                Me.tableBill.InitVars
            End If
        End If
        Me.tablePayment = CType(MyBase.Tables("Payment"),PaymentDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePayment) Is Nothing) Then
                Me.tablePayment.InitVars
            End If
        End If
        Me.tableAppointment = CType(MyBase.Tables("Appointment"),AppointmentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAppointment) Is Nothing) Then
                Me.tableAppointment.InitVars
            End If
        End If
        Me.tableBillSummary = CType(MyBase.Tables("BillSummary"),BillSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBillSummary) Is Nothing) Then
                Me.tableBillSummary.InitVars
            End If
        End If
        Me.tableBillSummaryPresent = CType(MyBase.Tables("BillSummaryPresent"),BillSummaryPresentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableBillSummaryPresent) Is Nothing) Then
                Me.tableBillSummaryPresent.InitVars
            End If
        End If
        Me.tablePaymentSummaryPresent = CType(MyBase.Tables("PaymentSummaryPresent"),PaymentSummaryPresentDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePaymentSummaryPresent) Is Nothing) Then
                Me.tablePaymentSummaryPresent.InitVars
            End If
        End If
        Me.tablePaymentSummaryPast = CType(MyBase.Tables("PaymentSummaryPast"),PaymentSummaryPastDataTable)
        If (initTable = true) Then
            If (Not (Me.tablePaymentSummaryPast) Is Nothing) Then
                Me.tablePaymentSummaryPast.InitVars
            End If
        End If
        Me.tableAgencyBillSummary = CType(MyBase.Tables("AgencyBillSummary"),AgencyBillSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAgencyBillSummary) Is Nothing) Then
                Me.tableAgencyBillSummary.InitVars
            End If
        End If
        Me.tableAgencyBillSummaryPresent = CType(MyBase.Tables("AgencyBillSummaryPresent"),AgencyBillSummaryPresentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAgencyBillSummaryPresent) Is Nothing) Then
                Me.tableAgencyBillSummaryPresent.InitVars
            End If
        End If
        Me.tableAgencyPaymentSummaryPresent = CType(MyBase.Tables("AgencyPaymentSummaryPresent"),AgencyPaymentSummaryPresentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAgencyPaymentSummaryPresent) Is Nothing) Then
                Me.tableAgencyPaymentSummaryPresent.InitVars
            End If
        End If
        Me.tableAgencyPaymentSummarypast = CType(MyBase.Tables("AgencyPaymentSummarypast"),AgencyPaymentSummarypastDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAgencyPaymentSummarypast) Is Nothing) Then
                Me.tableAgencyPaymentSummarypast.InitVars
            End If
        End If
        Me.tableHICBillSummary = CType(MyBase.Tables("HICBillSummary"),HICBillSummaryDataTable)
        If (initTable = true) Then
            If (Not (Me.tableHICBillSummary) Is Nothing) Then
                Me.tableHICBillSummary.InitVars
            End If
        End If
        Me.tableHICPaymentSummaryPresent = CType(MyBase.Tables("HICPaymentSummaryPresent"),HICPaymentSummaryPresentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableHICPaymentSummaryPresent) Is Nothing) Then
                Me.tableHICPaymentSummaryPresent.InitVars
            End If
        End If
        Me.tableHICPaymentSummarypast = CType(MyBase.Tables("HICPaymentSummarypast"),HICPaymentSummarypastDataTable)
        If (initTable = true) Then
            If (Not (Me.tableHICPaymentSummarypast) Is Nothing) Then
                Me.tableHICPaymentSummarypast.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DSSummary"
        Me.Prefix = ""
        Me.Locale = New Global.System.Globalization.CultureInfo("en-AU")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablePractice = New PracticeDataTable()
        MyBase.Tables.Add(Me.tablePractice)
        Me.tableBill = New BillDataTable()
        MyBase.Tables.Add(Me.tableBill)
        Me.tablePayment = New PaymentDataTable()
        MyBase.Tables.Add(Me.tablePayment)
        Me.tableAppointment = New AppointmentDataTable()
        MyBase.Tables.Add(Me.tableAppointment)
        Me.tableBillSummary = New BillSummaryDataTable()
        MyBase.Tables.Add(Me.tableBillSummary)
        Me.tableBillSummaryPresent = New BillSummaryPresentDataTable()
        MyBase.Tables.Add(Me.tableBillSummaryPresent)
        Me.tablePaymentSummaryPresent = New PaymentSummaryPresentDataTable()
        MyBase.Tables.Add(Me.tablePaymentSummaryPresent)
        Me.tablePaymentSummaryPast = New PaymentSummaryPastDataTable()
        MyBase.Tables.Add(Me.tablePaymentSummaryPast)
        Me.tableAgencyBillSummary = New AgencyBillSummaryDataTable()
        MyBase.Tables.Add(Me.tableAgencyBillSummary)
        Me.tableAgencyBillSummaryPresent = New AgencyBillSummaryPresentDataTable()
        MyBase.Tables.Add(Me.tableAgencyBillSummaryPresent)
        Me.tableAgencyPaymentSummaryPresent = New AgencyPaymentSummaryPresentDataTable()
        MyBase.Tables.Add(Me.tableAgencyPaymentSummaryPresent)
        Me.tableAgencyPaymentSummarypast = New AgencyPaymentSummarypastDataTable()
        MyBase.Tables.Add(Me.tableAgencyPaymentSummarypast)
        Me.tableHICBillSummary = New HICBillSummaryDataTable()
        MyBase.Tables.Add(Me.tableHICBillSummary)
        Me.tableHICPaymentSummaryPresent = New HICPaymentSummaryPresentDataTable()
        MyBase.Tables.Add(Me.tableHICPaymentSummaryPresent)
        Me.tableHICPaymentSummarypast = New HICPaymentSummarypastDataTable()
        MyBase.Tables.Add(Me.tableHICPaymentSummarypast)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePractice() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBill() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePayment() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAppointment() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBillSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeBillSummaryPresent() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePaymentSummaryPresent() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializePaymentSummaryPast() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAgencyBillSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAgencyBillSummaryPresent() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAgencyPaymentSummaryPresent() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAgencyPaymentSummarypast() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeHICBillSummary() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeHICPaymentSummaryPresent() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeHICPaymentSummarypast() As Boolean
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
        Dim ds As DSSummary = New DSSummary()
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
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PracticeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPRACTICE_ID As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ABN As Global.System.Data.DataColumn
        
        Private columnPRACTICE_NAME As Global.System.Data.DataColumn
        
        Private columnPRACTICE_MANAGER As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_ADDRESS2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_SUBURB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_STATE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PCODE As Global.System.Data.DataColumn
        
        Private columnPRACTICE_COUNTRY As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE1 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_PHONE2 As Global.System.Data.DataColumn
        
        Private columnPRACTICE_FAX As Global.System.Data.DataColumn
        
        Private columnPRACTICE_EMAIL As Global.System.Data.DataColumn
        
        Private columnPRACTICE_WEB As Global.System.Data.DataColumn
        
        Private columnPRACTICE_DEFAULT As Global.System.Data.DataColumn
        
        Private columnPRACTICE_IS_DELETED As Global.System.Data.DataColumn
        
        Private columnPRACTICE_CREATE_DATE As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PracticeRowChanging As PracticeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PracticeRowChanged As PracticeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PracticeRowDeleting As PracticeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
        Public Event PracticeRowDeleted As PracticeRowChangeEventHandler
        
    End Class
    
End Class
