Imports System.ComponentModel

Namespace Global.HWSCommon

    ''' <summary>
    ''' Base of the bindable lists: a CollectionBase that is also an IBindingList. Inserting,
    ''' removing, replacing and clearing items raise ListChanged through OnListChanged, which the
    ''' lists override to track their own dirty state. AddNew is the list's own.
    ''' </summary>
    Public Class BindingListAdapter
        Inherits CollectionBase
        Implements IBindingList

        ''' <summary>
        ''' Backs both AllowAdd and the interface's AllowNew, so the two always agree; it starts
        ''' True, so bound controls may add rows until a list sets AllowAdd to False.
        ''' </summary>
        Private mAllowAdd As Boolean = True

        Public Sub New()
            MyBase.New()
        End Sub

        Public Event ListChanged As ListChangedEventHandler Implements IBindingList.ListChanged

        ''' <summary>
        ''' Every ListChanged goes through here, so a derived list can override it to note changes
        ''' or call it itself, as HL7RequestDBObjectCollection does to report an item's property
        ''' change as ItemChanged.
        ''' </summary>
        Protected Overridable Sub OnListChanged(ByVal e As ListChangedEventArgs)
            RaiseEvent ListChanged(Me, e)
        End Sub

        ''' <summary>
        ''' CollectionBase calls this after the item is in the list, so the index is valid when
        ''' listeners read it. A derived list that hooks item events before calling this base method
        ''' has them attached by the time ItemAdded is raised.
        ''' </summary>
        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
            MyBase.OnInsertComplete(index, value)
            OnListChanged(New ListChangedEventArgs(ListChangedType.ItemAdded, index))
        End Sub

        ''' <summary>
        ''' The item is already gone, so the index is where it used to be; listeners cannot read the
        ''' removed item through the list at that index.
        ''' </summary>
        Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
            MyBase.OnRemoveComplete(index, value)
            OnListChanged(New ListChangedEventArgs(ListChangedType.ItemDeleted, index))
        End Sub

        ''' <summary>
        ''' A replacement is reported as one ItemChanged at that index, not as a delete followed by
        ''' an add.
        ''' </summary>
        Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
            MyBase.OnSetComplete(index, oldValue, newValue)
            OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, index))
        End Sub

        ''' <summary>
        ''' A clear sends a single Reset with index -1 instead of one ItemDeleted per item, so a
        ''' bound control rebuilds its whole view.
        ''' </summary>
        Protected Overrides Sub OnClearComplete()
            MyBase.OnClearComplete()
            OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
        End Sub

        ''' <summary>Each list makes its own new item; the base has none to make.</summary>
        Public Overridable Function AddNew() As Object Implements IBindingList.AddNew
            ' Any list that does not override AddNew fails here when a bound control tries to add
            ' a row.
            Throw New NotSupportedException()
        End Function

        ''' <summary>Whether a bound control may add new items (AllowNew).</summary>
        Public Property AllowAdd() As Boolean
            Get
                Return mAllowAdd
            End Get
            Set(ByVal value As Boolean)
                mAllowAdd = value
            End Set
        End Property

        ''' <summary>
        ''' This is implemented privately, so it is reached only through IBindingList, for example
        ''' by data binding.
        ''' </summary>
        Private ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
            Get
                Return mAllowAdd
            End Get
        End Property

        ''' <summary>
        ''' Edit and remove are granted for every list; only adding can be switched off.
        ''' </summary>
        Private ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
            Get
                Return True
            End Get
        End Property

        Private ReadOnly Property AllowRemove() As Boolean Implements IBindingList.AllowRemove
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' This is True because every insert, remove, replace and clear raises ListChanged.
        ''' </summary>
        Private ReadOnly Property SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Searching and sorting are not supported, so the sort properties below return fixed
        ''' values: not sorted, Ascending and Nothing.
        ''' </summary>
        Private ReadOnly Property SupportsSearching() As Boolean Implements IBindingList.SupportsSearching
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property SupportsSorting() As Boolean Implements IBindingList.SupportsSorting
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property IsSorted() As Boolean Implements IBindingList.IsSorted
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property SortDirection() As ListSortDirection Implements IBindingList.SortDirection
            Get
                Return ListSortDirection.Ascending
            End Get
        End Property

        Private ReadOnly Property SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Index requests are accepted and ignored.
        ''' </summary>
        Private Sub AddIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.AddIndex
        End Sub

        ''' <summary>
        ''' This throws NotSupportedException, which matches SupportsSorting being False, so binders
        ''' that check that flag never call it.
        ''' </summary>
        Private Sub ApplySort(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection) Implements IBindingList.ApplySort
            Throw New NotSupportedException()
        End Sub

        Private Function Find(ByVal [property] As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
            Throw New NotSupportedException()
        End Function

        Private Sub RemoveIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.RemoveIndex
        End Sub

        Private Sub RemoveSort() Implements IBindingList.RemoveSort
            Throw New NotSupportedException()
        End Sub
    End Class

    ''' <summary>The typed form of BindingListAdapter.</summary>
    Public Class BindingListAdapter(Of T)
        Inherits BindingListAdapter

        ''' <summary>
        ''' Going through List runs CollectionBase's checks and hooks, so removal raises
        ''' ItemDeleted. An item that is not in the list makes List.Remove throw ArgumentException.
        ''' </summary>
        Public Sub Remove(ByVal item As T)
            List.Remove(item)
        End Sub
    End Class

    ''' <summary>A bindable list of T.</summary>
    Public Class BindingListAdapterGeneric(Of T)
        Inherits BindingList(Of T)
    End Class

    ''' <summary>A bindable list of keyed objects.</summary>
    Public Class BindingListAdapterKeyGeneric(Of T As IHaveKey)
        Inherits BindingListAdapterGeneric(Of T)
    End Class

End Namespace
