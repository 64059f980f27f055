Imports HWSCommon
Imports System.ComponentModel

''' <summary>
''' Creates a default AppRecall and adds it through Add, so the insert hook wires up its events
''' before the new item goes back to the caller that asked for a row.
''' </summary>
Public Class AppRecalls
    Inherits BindingListAdapter
    Implements ITypedList
    Public Overloads Overrides Function AddNew() As Object
        Dim item As New AppRecall
        Add(item)
        Return item
    End Function

    ''' <summary>
    ''' Typed indexer over the underlying list. The getter casts the stored object, so an entry of
    ''' any other type fails the cast.
    ''' </summary>
    Default Public Overloads Property Item(ByVal index As Integer) As AppRecall
        Get
            Return CType(List(index), AppRecall)
        End Get
        Set(ByVal Value As AppRecall)
            List(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal item As AppRecall)
        List.Remove(item)
    End Sub

    Public Sub Add(ByVal item As AppRecall)
        List.Add(item)
    End Sub

    ''' <summary>
    ''' Subscribes the collection to an item's change and removal events. It is paired with
    ''' removeHandlers so that an item is only listened to while it sits in the list.
    ''' </summary>
    Private Sub addHandlers(ByVal item As AppRecall)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Private Sub removeHandlers(ByVal item As AppRecall)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    ''' <summary>
    ''' Lets an item ask to leave the collection. Removing it through Remove also runs the remove
    ''' hook, which detaches this handler.
    ''' </summary>
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Remove(CType(sender, AppRecall))
    End Sub

    ''' <summary>
    ''' Turns an item's property change into an ItemChanged list notification at that item's current
    ''' index, so bound views refresh just that row.
    ''' </summary>
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    ' overriding OnInsertComplete
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached before the base hook runs, so the item is already wired when
        ' listeners hear of the insert.
        addHandlers(CType(value, AppRecall))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ' overriding OnRemoveComplete
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching here stops a removed item from raising events into this list and from keeping
        ' the list referenced.
        removeHandlers(CType(value, AppRecall))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' Tells binding which columns to show. With no accessors it returns AppRecall's properties.
    ''' With one accessor named Actions, as when a grid binds to the Actions child list, it returns
    ''' Action's properties. Any other path, such as two accessors, falls through to an empty
    ''' collection.
    ''' </summary>
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        If listAccessors Is Nothing OrElse listAccessors.Length = 0 Then
            Return TypeDescriptor.GetProperties(GetType(AppRecall))
        Else
            If (listAccessors.Length = 1 AndAlso listAccessors(0).Name = "Actions") Then
                Return TypeDescriptor.GetProperties(GetType(Action))
            End If
        End If
        Dim invalidBinding As PropertyDescriptorCollection = PropertyDescriptorCollection.Empty
        Return invalidBinding
    End Function

    ''' <summary>
    ''' Reports the runtime type name, so a subclass reports its own name.
    ''' </summary>
    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Return Me.GetType.Name
    End Function
End Class
