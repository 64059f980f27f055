''' <summary>
''' Keeps a bindable list of CurrentMedication items and records which saved ones were removed. Each
''' item put into the underlying list has its PropertyChanged and RemoveMe events attached when the
''' insert completes and detached when the removal completes. A property change on an item is raised
''' as an ItemChanged list notification at that item's current index, and an item raising RemoveMe
''' is taken out of the list. Remove also keeps items whose IsNew is False in ItemsDeleted.
''' </summary>
Public Class CurrentMedications
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Filled only by Remove and never cleared here; an item that leaves through its own RemoveMe
    ''' event is not added.
    ''' </summary>
    Private mvarItemsDeleted As New ArrayList()              'Deleted Items in memory

    'Default property
    Default Public Property Item(ByVal index As Integer) As CurrentMedication
        Get
            Return CType(List(index), CurrentMedication)
        End Get
        Set(ByVal Value As CurrentMedication)
            List(index) = Value
        End Set
    End Property


    Public ReadOnly Property ItemsDeleted() As ArrayList
        Get
            Return mvarItemsDeleted
        End Get
    End Property

    ''' <summary>
    ''' Goes through Add so the insert hook attaches the new item's events before it is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim cm As New CurrentMedication

        Add(cm)

        Return cm
    End Function

    Public Sub Add(ByVal cm As CurrentMedication)
        Me.List.Add(cm)
    End Sub


    ''' <summary>
    ''' Runs after an insert into the underlying list, so items added through List directly are
    ''' wired as well.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, CurrentMedication))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are detached first so the removed item can no longer raise list notifications.
        removeHandlers(CType(value, CurrentMedication))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    'PropertyChanged Handlers
    Private Sub addHandlers(ByVal cm As CurrentMedication)
        AddHandler cm.PropertyChanged, AddressOf ItemPropertyChanged
        AddHandler cm.RemoveMe, AddressOf ItemRemoveMe
    End Sub

    Private Sub removeHandlers(ByVal cm As CurrentMedication)
        RemoveHandler cm.PropertyChanged, AddressOf ItemPropertyChanged
        RemoveHandler cm.RemoveMe, AddressOf ItemRemoveMe
    End Sub

  
    'BindingListAdapter
    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf is looked up at event time, so the notification points at the item's position
        ' even after earlier items have moved.
        OnListChanged( _
            New System.ComponentModel.ListChangedEventArgs( _
                System.ComponentModel.ListChangedType.ItemChanged, _
                Me.List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)
        List.Remove(sender)
    End Sub

    'Remove an item
    Public Sub Remove(ByVal item As CurrentMedication)
        ' The Contains check makes removing an absent item a no-op, so nothing is recorded twice.
        If List.Contains(item) Then
            List.Remove(item)
            If Not item.IsNew Then
                ItemsDeleted.Add(item)
            End If
        End If
    End Sub
End Class
