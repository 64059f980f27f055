Option Strict Off
Option Explicit On

Partial Public Class DSSuper
    Inherits Global.System.Data.DataSet
    
	Public Delegate Sub MedicalHistoryRowChangeEventHandler(ByVal sender As Object, ByVal e As MedicalHistoryRowChangeEvent)
	
	Public Delegate Sub FamilyHistoryRowChangeEventHandler(ByVal sender As Object, ByVal e As FamilyHistoryRowChangeEvent)
	
	Public Delegate Sub AllergyRowChangeEventHandler(ByVal sender As Object, ByVal e As AllergyRowChangeEvent)
	
	Public Delegate Sub PatientRowChangeEventHandler(ByVal sender As Object, ByVal e As PatientRowChangeEvent)
	
	Public Delegate Sub MIMS_CURRENT_MEDICATIONRowChangeEventHandler(ByVal sender As Object, ByVal e As MIMS_CURRENT_MEDICATIONRowChangeEvent)
	
	Public Delegate Sub Patient_s_a_habitRowChangeEventHandler(ByVal sender As Object, ByVal e As Patient_s_a_habitRowChangeEvent)
	
	Public Delegate Sub RecallsRowChangeEventHandler(ByVal sender As Object, ByVal e As RecallsRowChangeEvent)
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
	Public Class MedicalHistoryRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As MedicalHistoryRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As MedicalHistoryRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As MedicalHistoryRow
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
	Public Class FamilyHistoryRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As FamilyHistoryRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As FamilyHistoryRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As FamilyHistoryRow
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
	Public Class AllergyRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As AllergyRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As AllergyRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As AllergyRow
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
	Public Class PatientRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As PatientRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As PatientRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As PatientRow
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
	Public Class MIMS_CURRENT_MEDICATIONRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As MIMS_CURRENT_MEDICATIONRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As MIMS_CURRENT_MEDICATIONRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As MIMS_CURRENT_MEDICATIONRow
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
	Public Class Patient_s_a_habitRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As Patient_s_a_habitRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As Patient_s_a_habitRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As Patient_s_a_habitRow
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
	Public Class RecallsRowChangeEvent
		Inherits Global.System.EventArgs
		
		Private eventRow As RecallsRow
		
		Private eventAction As Global.System.Data.DataRowAction
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public Sub New(ByVal row As RecallsRow, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
		Public ReadOnly Property Row() As RecallsRow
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
