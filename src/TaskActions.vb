''' <summary>
''' A list of TaskAction objects that relays each member's PropertyChanged as a ListChanged
''' ItemChanged notification and reports whether any member has unsaved changes. Handlers are
''' attached once an item finishes inserting and detached once it finishes removing, so only current
''' members are watched.
''' </summary>
Public Class TaskActions
    Inherits HWSCommon.BindingListAdapter
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Dirty "
    ''' <summary>
    ''' Returns True at the first dirty item; an empty list returns False.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            For i As Integer = 0 To Me.List.Count - 1
                If Me.Item(i).IsDirty Then Return True
            Next
            Return False
        End Get
    End Property
#End Region

#Region " Wrapper Functions "
    Public Overloads Sub Add(ByVal item As TaskAction)
        List.Add(item)
    End Sub
    Public Overloads Sub Remove(ByVal item As TaskAction)
        List.Remove(item)
    End Sub

    Public Overloads Default ReadOnly Property Item(ByVal index As Integer) As TaskAction
        Get
            Return CType(List.Item(index), TaskAction)
        End Get
    End Property

    ''' <summary>
    ''' Creates an action with the constructor's defaults, adds it to the list and returns it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim nitem As New TaskAction
        Me.Add(nitem)
        Return nitem
    End Function
#End Region

#Region " Overriden Functions "
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, TaskAction))
    End Sub

    ''' <summary>
    ''' Detaches before the base notification, so later edits to the removed action no longer reach
    ''' this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, TaskAction))
        MyBase.OnRemoveComplete(index, value)
    End Sub
#End Region

#Region " Event Handlers "
    ' Add any event handlers to watch for changes in the child records, these children should
    ' fire this event handler itself anytimes it's properties change.

    Private Sub addHandlers(ByVal r As TaskAction)
        AddHandler r.PropertyChanged, AddressOf Me.ItemPropertyChanged
    End Sub

    Private Sub removeHandlers(ByVal r As TaskAction)
        RemoveHandler r.PropertyChanged, AddressOf Me.ItemPropertyChanged
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up when the event fires, so it reflects the item's current position
        ' in the list.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(CType(sender, TaskAction))
    End Sub
#End Region

End Class
