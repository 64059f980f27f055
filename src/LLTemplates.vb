''' <summary>
''' Keeps LLTemplate objects in a bindable list built on the shared BindingListAdapter. When an
''' insert or removal completes, the list attaches or detaches that item's PropertyChanged and
''' RemoveMe handlers, so the handlers follow list membership. A PropertyChanged from an item
''' becomes a ListChanged ItemChanged at that item's index. RemoveMe, raised when a never-committed
''' item's edit is cancelled, takes the item out of the list. AddNew creates an empty template, adds
''' it and returns it for a grid to edit.
''' </summary>
Public Class LLTemplates
    Inherits HWSCommon.BindingListAdapter

    Default Public Overloads Property Item(ByVal index As Integer) As LLTemplate
        Get
            Return CType(Me.List(index), LLTemplate)
        End Get
        Set(ByVal Value As LLTemplate)
            Me.List(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim lltemp As New LLTemplate
        Me.add(lltemp)
        Return lltemp
    End Function

    Public Overloads Sub add(ByVal item As LLTemplate)
        List.Add(item)
    End Sub

    Private Sub addHandlers(ByVal item As LLTemplate)
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
        AddHandler item.RemoveMe, AddressOf removeMeHnd
    End Sub

    Private Sub removeHandlers(ByVal item As LLTemplate)
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
        RemoveHandler item.RemoveMe, AddressOf removeMeHnd
    End Sub

    Private Overloads Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub
    Private Overloads Sub removeMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        List.Remove(sender)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(CType(value, LLTemplate))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, LLTemplate))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
