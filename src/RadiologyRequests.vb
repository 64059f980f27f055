' Two bindable collections built on BindingListAdapter track whether their contents changed since
' the last clearDirty. Each inserted item gets handlers for its RemoveMe and PropertyChanged
' events, and they are detached when it is removed. This lets an item take itself out of the list
' and reports a property edit as an ItemChanged list change. Every change that reaches
' OnListChanged sets the dirty flag, and IsDirtyChanged fires only when the flag flips.
Imports HWSCommon
Public Class RadiologyRequests
    Inherits BindingListAdapter
    Private mvarIsDirty As Boolean = False

    Public Event IsDirtyChanged As EventHandler

    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Returns the Boolean flag typed as Object, unlike Radiologys.IsDirty.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Object
        Get
            Return mvarIsDirty
        End Get
    End Property
    Public Sub Add(ByVal item As RadiologyRequest)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As RadiologyRequest)
        List.Remove(item)
    End Sub
    Public Shadows Property Item(ByVal index As Integer) As RadiologyRequest
        Get
            Return CType(List(index), RadiologyRequest)
        End Get
        Set(ByVal Value As RadiologyRequest)
            List(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a request with the default constructor, adds it and returns it, so a newly bound row
    ''' is already in the list.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New RadiologyRequest()
        Add(item)
        Return item
    End Function
    Private Sub addhandlers(ByVal item As RadiologyRequest)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As RadiologyRequest)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    ''' <summary>
    ''' Runs when an item raises RemoveMe. Once the removal completes, OnRemoveComplete detaches
    ''' these handlers, so the removed item stops reporting into this list.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(sender)
    End Sub
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Goes through this class's OnListChanged override, so the edit also reaches setIsDirty.
        ' The index is the sender's position in the list.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Handlers are attached on each completed insert and detached in OnRemoveComplete, so only
    ''' items in the list feed edits into it.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, RadiologyRequest))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, RadiologyRequest))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' The base notification runs first, and then the collection is marked dirty. Any change
    ''' reported here counts as a modification, including item edits forwarded by propChangedHnd.
    ''' </summary>
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    ''' <summary>
    ''' Fires only on a transition. After clearDirty, three edits fire IsDirtyChanged once, and a
    ''' second clearDirty in a row fires nothing.
    ''' </summary>
    Private Sub setIsDirty(ByVal dirty As Boolean)

        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub
    Public Sub clearDirty()
        setIsDirty(False)

    End Sub
End Class

''' <summary>
''' Same change tracking as RadiologyRequests, applied to Radiology items, with IsDirty typed
''' Boolean.
''' </summary>
Public Class Radiologys
    Inherits BindingListAdapter
    Private mvarIsDirty As Boolean = False
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
    Public Sub Add(ByVal item As Radiology)
        List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As Radiology)
        List.Remove(item)
    End Sub
    Public Shadows Property Item(ByVal index As Integer) As Radiology
        Get
            Return CType(List(index), Radiology)
        End Get
        Set(ByVal Value As Radiology)
            List(index) = Value
        End Set
    End Property
    Public Overrides Function AddNew() As Object
        Dim item As New Radiology()
        Add(item)
        Return item
    End Function
    Private Sub addhandlers(ByVal item As Radiology)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As Radiology)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    ''' <summary>
    ''' Remove takes a Radiology, so sender is converted from Object here. A sender of any other
    ''' type fails that conversion.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(sender)
    End Sub
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' As in RadiologyRequests, this call goes through this class's override, so setIsDirty is
        ' reached from here.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))

    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Radiology))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, Radiology))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)

    End Sub

    ''' <summary>
    ''' As in RadiologyRequests, IsDirtyChanged fires only when the stored value actually changes.
    ''' </summary>
    Private Sub setIsDirty(ByVal dirty As Boolean)

        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub
    Public Sub clearDirty()
        setIsDirty(False)

    End Sub
End Class
