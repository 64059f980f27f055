''' <summary>
''' A bindable ArrayList of PickListItem entries that starts with a "None" entry. Once AddAddNew has
''' run, it also holds an "Add New" entry that Add re-appends after each other item. Each change
''' made through Add, Remove, RemoveAt, Clear and Sort raises ListChanged so bound controls can
''' refresh. Through IBindingList, new items are allowed, but editing, removal, searching and
''' sorting are not. Clone copies the ordinary entries into a fresh list that has its own None and
''' Add New entries, then sorts it.
''' </summary>
Public Class PickList
    Inherits ArrayList
    Implements System.ComponentModel.IBindingList

#Region " Construction "

    ' Restrict object creation to other classes in this assembly 
    ' (i.e. business classes within this DLL, but not client code)
    Friend Sub New(ByVal type As PickListType)
        Me.New()
        mvarType = type
    End Sub

    ''' <summary>
    ''' Private, so lists are created only through the Friend constructor or Clone. It inserts the
    ''' None entry, which is at index 0 in each new list.
    ''' </summary>
    Private Sub New()

        mvarNone = New PickListItem
        mvarNone.Text = "None"
        mvarNone.setNone()
        Me.Add(mvarNone)
    End Sub

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Set by the Friend constructor and copied by Clone. AddNew writes it into each new item's
    ''' Number.
    ''' </summary>
    Private mvarType As PickListType
    ''' <summary>
    ''' Nothing until AddAddNew runs. While it is set, Add moves this entry back to the end after
    ''' every other insertion.
    ''' </summary>
    Private mvarAddNewItem As PickListItem
    Private mvarNone As PickListItem
    Private mvarHasAddNew As Boolean = False
    Private mvarSorted As Boolean = False

#End Region

    Public ReadOnly Property Type() As PickListType
        Get
            Return mvarType
        End Get
    End Property

    ''' <summary>
    ''' The field is assigned before the call to Add, and the item being added is that same entry,
    ''' so Add appends it without trying to move it.
    ''' </summary>
    Friend Sub AddAddNew()
        mvarAddNewItem = New PickListItem
        mvarAddNewItem.Text = "Add New"
        mvarAddNewItem.setIsAddNew()
        Me.Add(mvarAddNewItem)
        mvarHasAddNew = True
    End Sub

    Public ReadOnly Property HasAddNew()
        Get
            Return mvarHasAddNew
        End Get
    End Property

    Default Public Shadows Property Item(ByVal index As Integer) As PickListItem
        Get
            Return CType(MyBase.Item(index), PickListItem)
        End Get
        Set(ByVal Value As PickListItem)
            MyBase.Item(index) = Value
        End Set
    End Property

    Public Overloads Function Contains(ByVal item As PickListItem) As Boolean
        Return MyBase.Contains(item)
    End Function

    ''' <summary>
    ''' Raises Reset because any item may change position. Sorted reports mvarSorted, while IsSorted
    ''' returns False no matter what.
    ''' </summary>
    Public Overrides Sub Sort()
        MyBase.Sort()
        mvarSorted = True
        RaiseEvent ListChanged(Me, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
    End Sub

    Public ReadOnly Property Sorted() As Boolean
        Get
            Return mvarSorted
        End Get
    End Property
    Public Sub AddIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex

    End Sub

    ''' <summary>
    ''' Called by data binding when a row is added. Because the item goes through Add, it lands
    ''' before the Add New entry whenever one exists.
    ''' </summary>
    Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
        Dim item As PickListItem = New PickListItem
        item.Number = Me.mvarType
        Me.Add(item)
        Return item
    End Function

    Public ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
        Get
            Return False
        End Get
    End Property

    Public Sub ApplySort(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort

    End Sub

    Public Function Find(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find

    End Function

    Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Return False
        End Get
    End Property

    Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Implements System.ComponentModel.IBindingList.ListChanged

    Public Sub RemoveIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex

    End Sub

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort

    End Sub

    Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
        Get
        End Get
    End Property

    Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
        Get
        End Get
    End Property

    Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Keeps Add New last: it is removed, the item is appended, and then a nested Add puts the
    ''' entry back. In the nested call the item is the entry itself, so nothing more moves. With
    ''' None and Add New present, adding X gives None, then None, X, then None, X, Add New, and
    ''' returns 1. The removal and both adds each raise their own event.
    ''' </summary>
    Public Overrides Function Add(ByVal Item As Object) As Integer

        If Me.mvarAddNewItem IsNot Nothing AndAlso Item IsNot Me.mvarAddNewItem Then Me.Remove(Me.mvarAddNewItem)
        MyBase.Add(Item)
        If Me.mvarAddNewItem IsNot Nothing AndAlso Item IsNot Me.mvarAddNewItem Then Me.Add(Me.mvarAddNewItem)
        mvarSorted = False
        RaiseEvent ListChanged(Me, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, Me.IndexOf(Item)))
        Return Me.IndexOf(Item)
    End Function
    ''' <summary>
    ''' This also drops the None and Add New entries. mvarAddNewItem stays set, so the next Add
    ''' appends Add New again after the new item.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        RaiseEvent ListChanged(Me, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
    End Sub

    ''' <summary>
    ''' The index is read before removal so that ItemDeleted reports the position the item held.
    ''' </summary>
    Public Overrides Sub Remove(ByVal obj As Object)
        Dim index As Integer = Me.IndexOf(obj)
        MyBase.Remove(obj)
        RaiseEvent ListChanged(Me, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, index))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
        RaiseEvent ListChanged(Me, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, index))
    End Sub

    ''' <summary>
    ''' Uses the private constructor, so mvarType has to be copied by hand. This list's None and Add
    ''' New entries are skipped because colNew already has its own, and each copied item is placed
    ''' before colNew's Add New.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim colNew As New PickList
        colNew.AddAddNew()
        colNew.mvarType = Me.mvarType
        For Each item As PickListItem In Me
            If Not (item.IsAddNew OrElse item.IsNone) Then
                colNew.Add(item)
            End If
        Next
        colNew.Sort()
        Return colNew
    End Function
End Class
