' Holds the ultrasound scans of one Obstetric record as a bindable list and tracks whether it has
' changed. Add stamps each item with the parent's ID. The insert and remove hooks attach and
' detach handlers for each item's RemoveMe and PropertyChanged events, so an item can drop itself
' from the list and its edits are announced as item changes. Changes routed through OnListChanged
' set the dirty flag, and IsDirtyChanged is raised whenever the flag flips, until clearDirty
' resets it.
Imports System.ComponentModel

''' <summary>
''' Ultrasound scans of one pregnancy; new entries are stamped with that pregnancy's ID.
''' </summary>
Public Class ObsUSS
    Inherits HWSCommon.BindingListAdapter

    Private mvarIsDirty As Boolean = False
    Private mvarParent As Obstetric

    Public Event IsDirtyChanged As EventHandler

    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get

    End Property

    Sub New(ByVal obs As Obstetric)
        mvarParent = obs
    End Sub
    Sub Add(ByVal item As ObsUS)
        ' With no parent, the item keeps whatever ObsID it already had.
        If mvarParent IsNot Nothing Then
            item.ObsID = mvarParent.ID
        End If
        Me.List.Add(item)

    End Sub

    Sub Remove(ByVal item As ObsUS)
        Me.List.Remove(item)

    End Sub

    Default Property Item(ByVal index As Integer) As ObsUS
        Get
            Return CType(Me.List.Item(index), ObsUS)
        End Get
        Set(ByVal Value As ObsUS)
            Me.List.Item(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim us As New ObsUS
        Me.Add(us)
        Return us
    End Function

    Private Sub addhandlers(ByVal item As ObsUS)
        AddHandler item.RemoveMe, AddressOf removemeHnd

        AddHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    Private Sub removeHandlers(ByVal item As ObsUS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    ''' <summary>
    ''' The removal goes through Remove, so OnRemoveComplete also unhooks the item's handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ObsUS))
    End Sub

    ''' <summary>
    ''' An item's edit is reported to the list's listeners as ItemChanged at the item's current
    ''' index.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ObsUS))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ObsUS))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' The event is raised only when the flag actually flips, so a second change while the list
        ' is already dirty raises nothing.
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    Sub clearDirty()
        setIsDirty(False)
    End Sub
End Class
