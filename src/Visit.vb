' Holds one visit's fields and tracks its row state for the data layer, which picks insert or
' update from RowState. Property setters go through [Set] or SetNullable. Each stores a changed
' value, raises PropertyChanged and calls RowUpdated, which turns Clean into Modified and marks
' the current edit dirty. BeginEdit snapshots the fields into the E_ fields. CancelEdit either
' raises RemoveMe for an item never ended or restores that snapshot through the setters, and
' EndEdit raises EditComplete only when something changed during the edit. AcceptChanges,
' SetAdded, SetModified and SetDelete set the row state directly.
Imports System.ComponentModel
Imports GPC.Application.Common
Imports GPC.Interfaces

Partial Public Class Visit
    Implements INotifyPropertyChanged
    Implements IEditableObject
    Implements IHDataObject
    Implements GPC.Interfaces.IVisit
    Implements IGPCDataObject
    Private _ID As Integer
    Private _TreatmentID As Integer
    Private _VisitNo As Integer
    Private _VisitComment As String
    Private _VisitDue As Nullable(Of Date)
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Nullable(Of Date)
    Private _LastUpdatedTimestamp As Nullable(Of Date)
    ''' <summary>
    ''' Created with the object and never reassigned here, so VisitItems and VisitItemsList share
    ''' one list.
    ''' </summary>
    Private _VisitItems As New HList(Of VisitItem)
    Private _Parent As TreatmentPlan

    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = GPC.Application.Common.ObjectState.Deleted
    End Sub
    Public Sub SetModified() Implements IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub
    Public Sub SetAdded() Implements IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Private _RowState As GPC.Application.Common.ObjectState
    Public ReadOnly Property RowState() As GPC.Application.Common.ObjectState Implements IHDataObject.RowState

        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Only Clean becomes Modified, so an Added row still inserts and a Deleted row keeps its
    ''' state. The edit-dirty flag is set even outside BeginEdit.
    ''' </summary>
    Protected Sub RowUpdated()

        If _RowState = GPC.Application.Common.ObjectState.Clean Then
            _RowState = GPC.Application.Common.ObjectState.Modified
        End If
        _IsEditableDirty = True
    End Sub

    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
        _RowState = GPC.Application.Common.ObjectState.Clean
    End Sub

    ''' <summary>
    ''' For value types, src Is Nothing is never true here, so Integers fall through to the text
    ''' comparison: setting 5 over 5 compares "5" with "5" and does nothing. For strings, Nothing
    ''' and "" count as different, so setting "" over Nothing raises the events.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        If src Is Nothing AndAlso value Is Nothing Then

        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()

        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()

        ElseIf src.ToString <> value.ToString Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()

        End If

    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Two Nothings are equal, and a value against Nothing differs, so only a real change
        ' notifies.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub
    ''' <summary>
    ''' Plain field set: it raises no PropertyChanged, leaves RowState alone and is not part of the
    ''' edit snapshot.
    ''' </summary>
    Public Property Parent() As TreatmentPlan
        Set(ByVal Value As TreatmentPlan)
            _Parent = Value
        End Set
        Get
            Return _Parent
        End Get
    End Property

    Public Property ID() As Integer Implements GPC.Application.Common.DALObjects.Visit.ID
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            [Set](_ID, value, "ID")
        End Set
    End Property
    Public Property TreatmentID() As Integer Implements GPC.Application.Common.DALObjects.Visit.TreatmentID
        Get
            Return _TreatmentID
        End Get
        Set(ByVal value As Integer)
            [Set](_TreatmentID, value, "TreatmentID")
        End Set
    End Property

	Public Property VisitNo() As Integer Implements GPC.Application.Common.DALObjects.Visit.VisitNo, GPC.Interfaces.IVisit.VisitNo
		Get
			Return _VisitNo
		End Get
		Set(ByVal value As Integer)
			[Set](_VisitNo, value, "VisitNo")
		End Set
	End Property

	''' <summary>
	''' Builds e.g. "Visit: 3  " plus the due date and " - " plus the comment, or "Visit: 3  Check"
	''' with no due date. The escaped slash in the format prints a literal "/" whatever the
	''' culture's separator.
	''' </summary>
	Public ReadOnly Property GridName() As String
		Get
			Dim vd As Nullable(Of Date) = VisitDue
			If vd IsNot Nothing Then
				Return "Visit: " & VisitNo & "  " & VisitDue.GetValueOrDefault().ToString("dd\/MM\/yyyy") & " - " & VisitComment
			Else
				Return "Visit: " & VisitNo & "  " & VisitComment
			End If
		End Get
	End Property

	Public Property VisitComment() As String Implements GPC.Application.Common.DALObjects.Visit.VisitComment
		Get
			Return _VisitComment
		End Get
		Set(ByVal value As String)
			[Set](_VisitComment, value, "VisitComment")
		End Set
	End Property
	Public Property VisitDue() As Nullable(Of Date) Implements GPC.Application.Common.DALObjects.Visit.VisitDue
		Get
			Return _VisitDue
		End Get
		Set(ByVal value As Nullable(Of Date))
			SetNullable(_VisitDue, value, "VisitDue")
		End Set
	End Property

	Public Property LastUpdatedByCode() As String Implements GPC.Application.Common.DALObjects.Visit.LastUpdatedByCode
		Get
			Return _LastUpdatedByCode
		End Get
		Set(ByVal value As String)
			[Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
		End Set
	End Property
	Public Property CreatedTimestamp() As Nullable(Of Date) Implements GPC.Application.Common.DALObjects.Visit.CreatedTimestamp
		Get
			Return _CreatedTimestamp
		End Get
		Set(ByVal value As Nullable(Of Date))
			SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
		End Set
	End Property
	Public Property LastUpdatedTimestamp() As Nullable(Of Date) Implements GPC.Application.Common.DALObjects.Visit.LastUpdatedTimestamp
		Get
			Return _LastUpdatedTimestamp
		End Get
		Set(ByVal value As Nullable(Of Date))
			SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
		End Set
	End Property
	Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	Public Event RemoveMe(ByVal sender As Object, ByVal e As System.EventArgs) Implements GPC.Application.Common.IHDataObject.RemoveMe
	Public Event EditComplete(ByVal sender As Object, ByVal e As System.EventArgs) Implements GPC.Application.Common.IHDataObject.EditComplete

	'IEditableObject
	'----------------------------------------------------------
	Private _IsEditing As Boolean
	''' <summary>
	''' Starts True and is cleared only by EndEdit, so a CancelEdit before any EndEdit asks for
	''' removal instead of restoring.
	''' </summary>
	Private _IsEditableNew As Boolean = True
	Private _IsEditableDirty As Boolean

	Private ReadOnly Property IsEditing() As Boolean Implements IHDataObject.IsEditing
		Get
			Return _IsEditing
		End Get
	End Property
	Private ReadOnly Property IsEditableNew() As Boolean Implements IHDataObject.IsEditableNew
		Get
			Return _IsEditableNew
		End Get
	End Property


	''' <summary>
	''' The snapshot is taken only on the first BeginEdit, so nested calls keep the original values
	''' to restore.
	''' </summary>
	Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
		If Not _IsEditing Then
			SaveState()
		End If
		_IsEditing = True
	End Sub
	''' <summary>
	''' A restore goes through the setters, so it raises PropertyChanged for each reverted field and
	''' never returns RowState to Clean. In the RemoveMe branch _IsEditing is left as it was.
	''' </summary>
	Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
		If _IsEditableNew Then
			RaiseEvent RemoveMe(Me, System.EventArgs.Empty) 'response is to remove item
		ElseIf _IsEditing Then
			RestoreState()
			_IsEditing = False
		End If
		_IsEditableDirty = False
	End Sub
	''' <summary>
	''' EditComplete fires only if some setter changed a value since the last SaveState or
	''' RestoreState. Clearing _IsEditableNew here turns later cancels into restores.
	''' </summary>
	Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
		_IsEditing = False
		If _IsEditableDirty Then
			RaiseEvent EditComplete(Me, System.EventArgs.Empty)
		End If
		_IsEditableDirty = False
		_IsEditableNew = False
	End Sub
	Private E_ID As Integer
	Private E_TreatmentID As Integer
	Private E_VisitNo As Integer
	Private E_VisitComment As String
	Private E_VisitDue As Nullable(Of Date)
	Private E_LastUpdatedByCode As String
	Private E_CreatedTimestamp As Nullable(Of Date)
	Private E_LastUpdatedTimestamp As Nullable(Of Date)
	Protected Overridable Sub SaveState()
		E_ID = _ID
		E_TreatmentID = _TreatmentID
		E_VisitNo = _VisitNo
		E_VisitComment = _VisitComment
		E_VisitDue = _VisitDue
		E_LastUpdatedByCode = _LastUpdatedByCode
		E_CreatedTimestamp = _CreatedTimestamp
		E_LastUpdatedTimestamp = _LastUpdatedTimestamp
		' Dirtiness is measured from this snapshot, not from earlier changes.
		_IsEditableDirty = False
	End Sub
	Protected Overridable Sub RestoreState()
		' Restores through the public setters rather than the fields, so change notification and
		' RowUpdated run for each field that differs. VisitItems and Parent are not part of the
		' snapshot.
		ID = E_ID
		TreatmentID = E_TreatmentID
		VisitNo = E_VisitNo
		VisitComment = E_VisitComment
		VisitDue = E_VisitDue
		LastUpdatedByCode = E_LastUpdatedByCode
		CreatedTimestamp = E_CreatedTimestamp
		LastUpdatedTimestamp = E_LastUpdatedTimestamp
		_IsEditableDirty = False
	End Sub


	''' <summary>
	''' Non-generic view of the same list as VisitItemsList, for the IVisit interface.
	''' </summary>
	Public ReadOnly Property VisitItems() As System.Collections.IList Implements IVisit.VisitItems
		Get
			Return _VisitItems
		End Get
	End Property

	Public ReadOnly Property VisitItemsList() As HList(Of VisitItem)
		Get
			Return _VisitItems
		End Get
	End Property
	Private _VisitItemsDirty As Boolean
	''' <summary>
	''' A plain flag; no setter in this class changes it, and RowUpdated does not touch it.
	''' </summary>
	Public Property VisitItemsDirty() As Boolean
		Get
			Return _VisitItemsDirty
		End Get
		Set(ByVal Value As Boolean)
			_VisitItemsDirty = Value
		End Set
	End Property

End Class
