''' <summary>
''' Keeps a typed, bindable list of ExamCns items, hooking each item's RemoveMe and PropertyChanged
''' events when it is inserted and unhooking them when it is removed. A RemoveMe event takes the
''' sender out of the list. A property change is reported to listeners as an ItemChanged notice at
''' the item's current index.
''' </summary>
Public Class ExamCnss
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As ExamCns)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As ExamCns)
        List.Remove(item)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As ExamCns
        Get
            Return CType(List(index), ExamCns)
        End Get
        Set(ByVal value As ExamCns)
            ' The old item is read before the slot is overwritten, so its handlers can be detached
            ' and the new item's attached.
            Dim old As ExamCns = CType(List(index), ExamCns)
            List(index) = value
            removeHandlers(old)
            addhandlers(value)
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As New ExamCns

        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamCns)
        AddHandler item.RemoveMe, New EventHandler(AddressOf removemeHnd)
        AddHandler item.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf propChangedHnd)
    End Sub
    Private Sub removeHandlers(ByVal item As ExamCns)
        ' A fresh delegate still detaches the earlier one, because delegates compare equal when
        ' their target and method match.
        RemoveHandler item.RemoveMe, New EventHandler(AddressOf removemeHnd)
        RemoveHandler item.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf propChangedHnd)
    End Sub
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(DirectCast(sender, ExamCns))
    End Sub
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf((sender))))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(DirectCast(value, ExamCns))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(DirectCast(value, ExamCns))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
