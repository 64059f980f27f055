' Typed list of ExamGIT items on top of BindingListAdapter. Inserting, removing or replacing an
' item ends in the matching On…Complete override, which attaches or detaches that item's RemoveMe
' and PropertyChanged handlers. This lets an item remove itself from the list, and makes its
' property changes appear as ItemChanged list notifications.
Imports HWSCommon

Public Class ExamGITs
    Inherits BindingListAdapter

    Public Overloads Sub Add(ByVal item As ExamGIT)
        List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As ExamGIT)
        List.Remove(item)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As ExamGIT
        Get
            Return DirectCast(Me.List(index), ExamGIT)
        End Get
        Set(ByVal value As ExamGIT)
            Me.List(index) = value
        End Set
    End Property
    ' AddNew override
    Public Overrides Function AddNew() As Object
        ' A blank ExamGIT is added first and then returned, so the bound caller receives an item
        ' already in the list.
        Dim item As New ExamGIT()
        Add(item)
        Return item
    End Function
    Private Sub addhandlers(ByVal item As ExamGIT)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamGIT)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Remove leads to OnRemoveComplete, which unhooks this handler from the item.
        Remove(DirectCast(sender, ExamGIT))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The reported index is the item's current position, found with IndexOf.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Int32, ByVal value As Object)
        addhandlers(DirectCast(value, ExamGIT))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Int32, ByVal value As Object)
        removeHandlers(DirectCast(value, ExamGIT))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    ''' <summary>
    ''' Swaps the handlers so the replaced item's events no longer reach this list.
    ''' </summary>
    Protected Overrides Sub OnSetComplete(ByVal index As Int32, ByVal oldValue As Object, ByVal newValue As Object)
        removeHandlers(DirectCast(oldValue, ExamGIT))
        addhandlers(DirectCast(newValue, ExamGIT))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub
End Class
