' Keeps a typed list of ExamRS items that reports item changes as list-change notifications and
' drops any item that asks to be removed. The insert and remove hooks at the end attach and detach
' each item's two event handlers, and the indexer setter swaps them itself when an entry is
' replaced.
Imports HWSCommon

Public Class ExamRSs
    Inherits BindingListAdapter
    Public Sub Add(ByVal item As ExamRS)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamRS)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As ExamRS
        Get
            Return CType(List(index), ExamRS)
        End Get
        Set(ByVal Value As ExamRS)
            ' Handlers are swapped here so the replaced item stops raising into this list and the
            ' new one starts.
            Dim oldItem As ExamRS = CType(List(index), ExamRS)
            List(index) = Value
            If oldItem IsNot Nothing Then removeHandlers(oldItem)
            If Value IsNot Nothing Then addhandlers(Value)
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As New ExamRS
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamRS)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamRS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Removal goes through Remove, so OnRemoveComplete also detaches this item's handlers.
        Remove(CType(sender, ExamRS))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' A property change is reported as ItemChanged at the sender's current index, looked up
        ' when the event arrives.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ExamRS))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ExamRS))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
