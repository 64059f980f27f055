' Keeps a typed list of Action items for binding. Each item's events are hooked when its insert
' completes and unhooked when its removal completes. While it is listed, an item's RemoveMe event
' takes it out of the list, and its PropertyChanged event is reported as an ItemChanged change at
' its index.
Imports HWSCommon
Imports System.ComponentModel

Public Class Actions
    Inherits BindingListAdapter

    Public Sub Add(ByVal item As Action)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As Action)
        List.Remove(item)
    End Sub
    Default Public Property Item(ByVal index As Integer) As Action
        Get
            Return CType(List(index), Action)
        End Get
        Set(ByVal Value As Action)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new Action goes through Add, so it gets the same event hooks as any other insert.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim a As Action = New Action
        Add(a)
        Return a
    End Function

    Private Sub addhandlers(ByVal item As Action)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Action)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Action))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' IndexOf runs when the event fires, so the reported index is the item's position at that
        ' moment.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Action))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Unhooking here stops a removed item from raising list changes or removing itself again.
        removeHandlers(CType(value, Action))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
