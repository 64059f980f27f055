' Keeps a typed list of ExamLocomotor items and relays their events. Each item gets RemoveMe and
' PropertyChanged handlers when inserted, swaps them with the old item when replaced, and loses
' them when removed. So an item's RemoveMe takes it out of the list, and its property changes are
' reported as ItemChanged list changes.
Imports System.ComponentModel
Imports HWSCommon

Public Class ExamLocomotors
    Inherits BindingListAdapter

    'Wrap the indexer for accessing data objects
    Default Public Property Item(ByVal index As Integer) As ExamLocomotor
        Get
            Item = CType(Me.List(index), ExamLocomotor)
        End Get
        Set(ByVal Value As ExamLocomotor)
            Me.List(index) = Value
        End Set
    End Property

    'Wrap the Add method for adding data objects.
    Public Shadows Sub Add(ByVal item As ExamLocomotor)
        MyBase.List.Add(item)
    End Sub

    'Wrap the Remove method for removing data objects.
    Public Shadows Sub Remove(ByVal item As ExamLocomotor)
        MyBase.List.Remove(item)
    End Sub

    'See if the objects are added by clients
    Public Overrides Function AddNew() As Object
        ' AddNew creates a default ExamLocomotor and inserts it through Add, so the insert hook
        ' wires its handlers before the item is returned.
        Dim obj As New ExamLocomotor()
        Add(obj)
        Return obj
    End Function

    Private Sub addhandlers(ByVal item As ExamLocomotor)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As ExamLocomotor)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ExamLocomotor))
    End Sub
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' IndexOf is looked up when the event fires, so the reported index follows the item's
        ' current position.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ExamLocomotor))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        ' Handlers come off the replaced item first, so it no longer removes itself from or
        ' reports through this list.
        removeHandlers(CType(oldValue, ExamLocomotor))
        addhandlers(CType(newValue, ExamLocomotor))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ExamLocomotor))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
