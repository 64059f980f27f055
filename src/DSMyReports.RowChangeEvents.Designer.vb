Option Strict Off
Option Explicit On

Partial Public Class DSMyReports
    Inherits Global.System.Data.DataSet
    
    Public Delegate Sub AppointmentWtgRowChangeEventHandler(ByVal sender As Object, ByVal e As AppointmentWtgRowChangeEvent)
    
    Public Delegate Sub BP_ListRowChangeEventHandler(ByVal sender As Object, ByVal e As BP_ListRowChangeEvent)
    
    Public Delegate Sub BP_SummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As BP_SummaryRowChangeEvent)
    
    Public Delegate Sub Banking_ChequeListRowChangeEventHandler(ByVal sender As Object, ByVal e As Banking_ChequeListRowChangeEvent)
    
    Public Delegate Sub Banking_ListRowChangeEventHandler(ByVal sender As Object, ByVal e As Banking_ListRowChangeEvent)
    
    Public Delegate Sub Banking_SummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As Banking_SummaryRowChangeEvent)
    
    Public Delegate Sub Debtors_AccountSummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As Debtors_AccountSummaryRowChangeEvent)
    
    Public Delegate Sub Debtors_AgeSummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As Debtors_AgeSummaryRowChangeEvent)
    
    Public Delegate Sub Debtors_ListRowChangeEventHandler(ByVal sender As Object, ByVal e As Debtors_ListRowChangeEvent)
    
    Public Delegate Sub Medicare_DetailRowChangeEventHandler(ByVal sender As Object, ByVal e As Medicare_DetailRowChangeEvent)
    
    Public Delegate Sub Medicare_ListRowChangeEventHandler(ByVal sender As Object, ByVal e As Medicare_ListRowChangeEvent)
    
    Public Delegate Sub PracticeSummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As PracticeSummaryRowChangeEvent)
    
    Public Delegate Sub ProviderFinancialAgreementsRowChangeEventHandler(ByVal sender As Object, ByVal e As ProviderFinancialAgreementsRowChangeEvent)
    
    Public Delegate Sub ServiceAnalysisRowChangeEventHandler(ByVal sender As Object, ByVal e As ServiceAnalysisRowChangeEvent)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class PracticeSummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As PracticeSummaryRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As PracticeSummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As PracticeSummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AppointmentWtgRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AppointmentWtgRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As AppointmentWtgRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As AppointmentWtgRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Debtors_AgeSummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Debtors_AgeSummaryRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Debtors_AgeSummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Debtors_AgeSummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Medicare_DetailRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Medicare_DetailRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Medicare_DetailRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Medicare_DetailRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Partial Public Class Debtors_AccountSummaryRowChangeEvent
        Inherits Global.System.EventArgs
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class Banking_ChequeListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Banking_ChequeListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As Banking_ChequeListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As Banking_ChequeListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ProviderFinancialAgreementsRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ProviderFinancialAgreementsRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ProviderFinancialAgreementsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ProviderFinancialAgreementsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ServiceAnalysisRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ServiceAnalysisRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ServiceAnalysisRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ServiceAnalysisRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
