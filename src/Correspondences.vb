Imports HWSCommon

''' <summary>
''' Each item is subscribed to PropertyChanged and RemoveMe when it is inserted, and unsubscribed
''' when it is removed, so an item's events reach the list only while it is a member.
''' </summary>
Public Class Correspondences
	Inherits BindingListAdapter

	''' <summary>
	''' Creates an empty Correspondence and adds it through Add, so the insert hook below wires its
	''' events before the new item is returned.
	''' </summary>
	Public Overrides Function AddNew() As Object
		Dim newItem As New Correspondence
		Me.Add(newItem)
		Return newItem
	End Function

	Default Public Property Item(ByVal index As Integer) As Correspondence
		Get
			Return CType(List(index), Correspondence)
		End Get
		Set(ByVal Value As Correspondence)
			List(index) = Value
		End Set
	End Property

	Public Sub Remove(ByVal item As Correspondence)
		List.Remove(item)
	End Sub
	Public Sub Add(ByVal item As Correspondence)
		List.Add(item)
	End Sub

	''' <summary>
	''' Subscribes the collection to an item's change and self-removal events. OnInsertComplete and
	''' OnRemoveComplete keep the subscription paired with membership.
	''' </summary>
	Private Sub addHandlers(ByVal item As Correspondence)
		AddHandler item.PropertyChanged, AddressOf PropChangedHnd
		AddHandler item.RemoveMe, AddressOf RemoveMeHnd
	End Sub
	Private Sub removeHandlers(ByVal item As Correspondence)
		RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
		RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
	End Sub

	''' <summary>
	''' Lets an item ask to be taken out of the list. The removal then detaches its handlers through
	''' OnRemoveComplete.
	''' </summary>
	Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
		Remove(CType(sender, Correspondence))
	End Sub
	''' <summary>
	''' Turns an item's property change into an ItemChanged notification at the item's current
	''' position, so bound views refresh that row.
	''' </summary>
	Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
		OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
	End Sub

	Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
		addHandlers(CType(value, Correspondence))
		MyBase.OnInsertComplete(index, value)
	End Sub

	Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
		removeHandlers(CType(value, Correspondence))
		MyBase.OnRemoveComplete(index, value)
	End Sub

End Class
