''' <summary>
''' Holds ExamEnt objects in a typed list for data binding and keeps list notifications in step with
''' the items. When an item is inserted, replaced or removed, the completion hooks attach or detach
''' its RemoveMe and PropertyChanged handlers before calling the base hook, and a replacement
''' detaches the old item and attaches the new one. A PropertyChanged from an item is raised again
''' as an ItemChanged list change at the item's current index. RemoveMe makes the list remove the
''' sender. AddNew creates a blank ExamEnt, adds it and returns it.
''' </summary>
Public Class ExamEnts
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As ExamEnt)
        MyBase.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamEnt)
        MyBase.List.Remove(item)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As ExamEnt
        Get
            Return CType(MyBase.List.Item(index), ExamEnt)
        End Get
        Set(ByVal Value As ExamEnt)
            MyBase.List.Item(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As ExamEnt = New ExamEnt
        Me.Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamEnt)
        AddHandler item.RemoveMe, AddressOf Me.removemeHnd
        AddHandler item.PropertyChanged, AddressOf Me.propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamEnt)
        RemoveHandler item.RemoveMe, AddressOf Me.removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf Me.propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, ExamEnt))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, MyBase.List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ExamEnt))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ExamEnt))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        removeHandlers(CType(oldValue, ExamEnt))
        addhandlers(CType(newValue, ExamEnt))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub

End Class
