' Holds the ObsBaby items of one Obstetric record and tracks whether the list has changed. Adding
' an item stamps it with the parent's ID. Each inserted item is hooked for its RemoveMe and
' PropertyChanged events, and unhooked when it is removed. An item property change is reported as
' an ItemChanged list notification, and every list notification marks the collection dirty.
' Callers reset the flag with clearDirty.
Imports System.ComponentModel
Imports HWSCommon

Public Class ObsBabies
    Inherits BindingListAdapter

    Private mvarIsDirty As Boolean = False
    Private mvarParent As Obstetric

    Public Event IsDirtyChanged As EventHandler

    Public Sub New(ByVal obs As Obstetric)
        mvarParent = obs
    End Sub

    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property


    Public Sub Add(ByVal item As ObsBaby)
        ' With no parent, the item's ObsID is left as it was.
        If Not mvarParent Is Nothing Then item.ObsID = mvarParent.ID
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ObsBaby)
        List.Remove(item)
    End Sub

    Public Default Property Item(ByVal index As Integer) As ObsBaby
        Get
            Return CType(List(index), ObsBaby)
        End Get
        Set(ByVal Value As ObsBaby)
            List(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim m As New ObsBaby()
        Add(m)
        Return m
    End Function
    ''' <summary>
    ''' Called from OnInsertComplete and undone by removeHandlers from OnRemoveComplete, so the
    ''' subscriptions follow list membership.
    ''' </summary>
    Private Sub addhandlers(ByVal item As ObsBaby)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ObsBaby)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub


    ''' <summary>
    ''' Removal goes through Remove, so OnRemoveComplete also detaches this item's handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ObsBaby))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ObsBaby))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ObsBaby))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' Every notification marks the list dirty, including the ItemChanged ones raised by
    ''' propChangedHnd.
    ''' </summary>
    Protected Overrides Sub OnListChanged(ByVal e As ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    ''' <summary>
    ''' The event fires only on a real change: two edits in a row raise IsDirtyChanged once.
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
