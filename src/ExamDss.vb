' Typed binding list of ExamDS items that subscribes to each item's RemoveMe and PropertyChanged
' on insert and drops those subscriptions on removal. An item raising RemoveMe is taken out of the
' list, and any property change is reported as ItemChanged at the item's index.
Imports System.Collections.Generic
Imports System.ComponentModel
Public Class ExamDss
    Inherits HWSCommon.BindingListAdapter
    Public Overloads Sub Add(ByVal item As ExamDS)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As ExamDS)
        List.Remove(item)
    End Sub

    Public Overloads Default Property Item(ByVal index As Integer) As ExamDS
        Get
            Return CType(List(index), ExamDS)
        End Get
        Set(ByVal Value As ExamDS)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates, adds and returns in one step, so the item is already subscribed when a binding
    ''' control starts editing it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New ExamDS()
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamDS)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As ExamDS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
    '' if the object is removed from the collection call the Remove method    ''
    '' that removes it from the collecion                                     ''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(DirectCast(sender, ExamDS))
    End Sub

    ''' <summary>
    ''' IndexOf gives -1 if the sender is no longer in the list.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(DirectCast(value, ExamDS))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(DirectCast(value, ExamDS))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    ''' <summary>
    ''' Replacing an entry through the indexer moves the subscriptions from the old item to the new
    ''' one, so the replaced item stops affecting this list.
    ''' </summary>
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        removeHandlers(DirectCast(oldValue, ExamDS))
        addhandlers(DirectCast(newValue, ExamDS))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub

End Class
