''' <summary>
''' Keeps DOBaseUser objects in a CollectionBase and reports additions, removals and property
''' changes of held items through one ListChanged event, with the affected item as sender.
''' </summary>
Public Class ColBaseUser
    Inherits CollectionBase
    Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
    Default Public ReadOnly Property item(ByVal i As Integer) As DOBaseUser
        Get
            Return CType(InnerList.Item(i), DOBaseUser)
        End Get
    End Property
    Public Sub Add(ByVal obj As DOBaseUser)
        List.Add(obj)
        ' From here on, any property change on this item raises ItemChanged; Remove unhooks one
        ' handler, so an item added twice and removed once stays hooked.
        AddHandler obj.PropertyChanged, AddressOf FilePropertyChangedListner
        OnListChanged(obj, System.ComponentModel.ListChangedType.ItemAdded)
    End Sub
    Public Sub Remove(ByVal obj As DOBaseUser)
        List.Remove(obj)
        RemoveHandler obj.PropertyChanged, AddressOf FilePropertyChangedListner
        OnListChanged(obj, System.ComponentModel.ListChangedType.ItemDeleted)
    End Sub

    Protected Overridable Sub OnListChanged(ByVal args As DOBaseUser, ByVal e As System.ComponentModel.ListChangedType)
        ' The index is always -1, so listeners learn the kind of change and the item but not its
        ' position.
        RaiseEvent ListChanged(args, New System.ComponentModel.ListChangedEventArgs(e, -1))
    End Sub

    Private Sub FilePropertyChangedListner(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        OnListChanged(CType(sender, DOBaseUser), System.ComponentModel.ListChangedType.ItemChanged)
    End Sub
End Class
