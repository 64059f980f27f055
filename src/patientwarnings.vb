' A typed list of PatientWarning items that records whether it has been modified. Handlers are
' attached to each item as it is inserted and detached as it is removed. An item's property change
' then raises an ItemChanged notification and marks the list dirty, and its RemoveMe event removes
' it from the list. Any change passing through OnListChanged sets the dirty flag, and clearDirty
' resets it.
Option Strict On
Option Explicit On 
Imports HWSCommon

Public Class PatientWarnings
	Inherits BindingListAdapter

#Region " Fields "

	Private mvarIsDirty As Boolean

#End Region

#Region " Constructor "

	Public Sub New()
		mvarIsDirty = False
	End Sub

#End Region

#Region " Public Methods and Properties "

	''' <summary>
	''' Adding through Add means OnInsertComplete attaches this item's handlers.
	''' </summary>
	Public Overrides Function AddNew() As Object

		Dim newItem As New PatientWarning
		Me.Add(newItem)
		Return newItem

	End Function

	Default Shadows Property Item(ByVal index As Integer) As PatientWarning
		Get
			Return CType(List(index), PatientWarning)
		End Get

		Set(ByVal Value As PatientWarning)
			List(index) = Value
		End Set
	End Property

	Overloads Sub Remove(ByVal item As PatientWarning)
		MyBase.List.Remove(item)
	End Sub

	Overloads Sub Add(ByVal item As PatientWarning)
		List.Add(item)
	End Sub

	Private Sub addHandlers(ByVal item As PatientWarning)
		' Paired with removeHandlers, so a removed item no longer edits or removes entries in this
		' list.
		AddHandler item.PropertyChanged, AddressOf PropChangedHnd
		AddHandler item.RemoveMe, AddressOf RemoveMeHnd
	End Sub

	Private Sub removeHandlers(ByVal item As PatientWarning)
		RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
		RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
	End Sub

	' When the list has been modified
	Public Event IsDirtyChanged As EventHandler
	Protected Overridable Sub OnIsDirtyChanged(ByVal e As System.EventArgs)
		RaiseEvent IsDirtyChanged(Me, e)
	End Sub

	ReadOnly Property IsDirty As Object
		Get
			Return mvarIsDirty
		End Get
	End Property

#End Region

#Region " Private Methods "

	Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
		Remove(CType(sender, PatientWarning))
	End Sub

	Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
		OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
		setIsDirty(True)
	End Sub

	Private Sub setIsDirty(ByVal dirty As Boolean)
		' The event fires only when the flag flips, so ten edits in a row raise IsDirtyChanged
		' once, not ten times.
		If mvarIsDirty <> dirty Then
			mvarIsDirty = dirty
			OnIsDirtyChanged(EventArgs.Empty)
		End If
	End Sub

	Public Sub clearDirty()
		setIsDirty(False)
	End Sub

#End Region

#Region " Overridables "

	Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
		addHandlers(CType(value, PatientWarning))
		MyBase.OnInsertComplete(index, value)
	End Sub

	Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
		removeHandlers(CType(value, PatientWarning))
		MyBase.OnRemoveComplete(index, value)
	End Sub

	Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
		' The base notification runs first, so list listeners see the change before
		' IsDirtyChanged.
		MyBase.OnListChanged(e)
		setIsDirty(True)
	End Sub

#End Region

End Class
