''' <summary>
''' Keeps a typed list of RDItem objects for data binding and tracks whether it has changed since
''' the last clearDirty call. Each inserted item gets its RemoveMe and PropertyChanged events wired,
''' and removal unwires them. Changes that pass through the overridden OnListChanged set the dirty
''' flag, and IsDirtyChanged is raised only when that flag flips.
''' </summary>
Public Class RDItems : Inherits HWSCommon.BindingListAdapter

#Region "IsDirty"
  Private mvarIsDirty As Boolean = False

  Public Event IsDirtyChanged As EventHandler
  Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
    RaiseEvent IsDirtyChanged(Me, e)
  End Sub
  Public ReadOnly Property IsDirty()
    Get
      Return mvarIsDirty
    End Get
  End Property
#End Region

  Public Sub Add(ByVal item As RDItem)
    List.Add(item)
  End Sub
  Public Sub Remove(ByVal item As RDItem)
    List.Remove(item)
  End Sub
  Default Public Property Item(ByVal index As Integer) As RDItem
    Get
      Return CType(List.Item(index), RDItem)
    End Get
    Set(ByVal value As RDItem)
      List.Item(index) = value
    End Set
  End Property
  ''' <summary>
  ''' Creates and appends a fresh RDItem, then returns it so a binding source can edit the new row.
  ''' </summary>
  Public Overrides Function AddNew() As Object
    Dim item As RDItem = New RDItem()
    Add(item)
    Return item
  End Function
#Region "Hook Events"
  Private Sub addhandlers(ByVal item As RDItem)
    AddHandler item.RemoveMe, AddressOf removemeHnd
    'notify list of child modification
    AddHandler item.PropertyChanged, AddressOf propChangedHnd
  End Sub
  Private Sub removeHandlers(ByVal item As RDItem)
    RemoveHandler item.RemoveMe, AddressOf removemeHnd
    'remove handler
    RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
  End Sub
  ''' <summary>
  ''' An item asks to leave the list through RemoveMe, and the removal then unwires its handlers.
  ''' </summary>
  Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
    Remove(CType(sender, RDItem))
  End Sub
  Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    'notify list of child modification
    MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
  End Sub
  ''' <summary>
  ''' Wiring runs after the base insert completes, and OnRemoveComplete unwires the same two
  ''' handlers.
  ''' </summary>
  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    addhandlers(CType(value, RDItem))
    MyBase.OnInsertComplete(index, value)
  End Sub
  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    removeHandlers(CType(value, RDItem))
    MyBase.OnRemoveComplete(index, value)
  End Sub
  Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
    ' The base raises first, so ListChanged listeners still read the old IsDirty value.
    MyBase.OnListChanged(e)
    setIsDirty(True)
  End Sub
#End Region
#Region "Set Dirty Flag"
  Private Sub setIsDirty(ByVal dirty As Boolean)
    ' Comparing first means two changes in a row raise IsDirtyChanged only once.
    If mvarIsDirty <> dirty Then
      mvarIsDirty = dirty
      OnIsDirtyChanged(EventArgs.Empty)
    End If
  End Sub
  Public Sub clearDirty()
    setIsDirty(False)
  End Sub
#End Region
End Class
