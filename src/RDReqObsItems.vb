' A typed list of RDReqObsItem objects that records whether it has changed since the dirty flag
' was last cleared. The insert-complete hook subscribes to each item's RemoveMe and
' PropertyChanged events, and the remove-complete hook unsubscribes. RemoveMe takes the item out
' of this list, and a property edit is reported as an ItemChanged notification. Every notification
' passing through OnListChanged sets the dirty flag. clearDirty resets it.
Imports HWSCommon
Imports System.ComponentModel

Public Class RDReqObsItems
    Inherits BindingListAdapter
    Private mvarIsDirty As Boolean = False
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Reads mvarIsDirty, which only clearDirty sets back to False.
    ''' </summary>
    Public ReadOnly Property IsDirty()
        Get
            IsDirty = mvarIsDirty
        End Get

    End Property
    Public Sub Add(ByVal item As RDReqObsItem)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As RDReqObsItem)
        List.Remove(item)
    End Sub
    Default Public Shadows Property Item(ByVal index As Integer) As RDReqObsItem
        Get
            Item = List.Item(index)
        End Get
        Set(ByVal Value As RDReqObsItem)
            List.Item(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Appends through Add, so the new item reaches the insert hook and gets its handlers attached.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New RDReqObsItem()
        Me.Add(item)
        Return item
    End Function
    Private Sub addhandlers(ByVal item As RDReqObsItem)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As RDReqObsItem)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' The removal reaches OnRemoveComplete, which detaches these handlers so the removed item
    ''' stops affecting this list.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Remove(CType(sender, RDReqObsItem))
    End Sub
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Goes through the override below, so an item's property edit refreshes bound views at
        ' that item's index and also marks the list dirty.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, RDReqObsItem))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, RDReqObsItem))
        MyBase.OnRemoveComplete(index, value)

    End Sub

    ''' <summary>
    ''' The base runs before the flag changes, so ListChanged handlers still see the earlier IsDirty
    ''' value.
    ''' </summary>
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub
    ''' <summary>
    ''' The equality guard raises IsDirtyChanged only on transitions: two edits in a row raise it
    ''' once.
    ''' </summary>
    Private Sub setIsDirty(ByVal dirty As Boolean)
        If mvarIsDirty = dirty Then Return
        mvarIsDirty = dirty
        OnIsDirtyChanged(System.EventArgs.Empty)

    End Sub
    Public Sub clearDirty()
        setIsDirty(False)
    End Sub
End Class
