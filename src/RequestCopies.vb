''' <summary>
''' Typed list of RequestCopy objects that passes each item's changes on to bound controls. An item
''' is hooked to PropChangedHnd and RemoveMeHnd when inserted and unhooked when removed. A property
''' change then raises ItemChanged at the item's index, and a RemoveMe event drops the item from the
''' list.
''' </summary>
Public Class RequestCopies
    Inherits HWSCommon.BindingListAdapter

    Public Overrides Function AddNew() As Object
        Dim item As RequestCopy

        item = New RequestCopy()
        Add(item)
        Return item
    End Function

    Default Public Property Item(ByVal index As Integer) As RequestCopy
        Get
            Return CType(List.Item(index), RequestCopy)
        End Get
        Set(ByVal vNewValue As RequestCopy)
            List.Item(index) = vNewValue
        End Set
    End Property

    Public Sub Remove(ByVal item As RequestCopy)
        If List.Contains(item) Then
            List.Remove(item)
        End If
    End Sub

    Public Sub Add(ByVal item As RequestCopy)
        List.Add(item)
    End Sub

    Private Sub addHandlers(ByVal item As RequestCopy)

        'Use AddHandler to attach the event. 
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd

    End Sub

    Private Sub removeHandlers(ByVal item As RequestCopy)

        'Use RemoveHandler to detach the event.
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs)

        ' RequestCopy.CancelEdit raises RemoveMe for an item that has never finished an edit, so
        ' cancelling a newly added row removes it here.
        Me.Remove(CType(sender, RequestCopy))

    End Sub

    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up on every change, so it stays correct after earlier inserts or
        ' removals. A sender not in the list gives -1.
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Protected Overloads Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(CType(value, RequestCopy))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching on removal stops a removed item's later events from reaching this list.
        removeHandlers(CType(value, RequestCopy))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
