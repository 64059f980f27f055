' Keeps a bindable list of ObsPath items tied to an Obstetric parent and tracks whether the list
' is dirty. Add stamps each item with the parent's ID before storing it. Insert and remove hooks
' attach and detach per-item handlers: an item's PropertyChanged is reported as an ItemChanged
' list change, and its RemoveMe event takes it out of the list. Whenever the overridden
' OnListChanged runs, the list is marked dirty, and clearDirty resets that flag.
Imports System.ComponentModel

Public Class ObsPaths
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
    Sub Add(ByVal item As ObsPath)
        ' With no parent, the item keeps whatever ObsID it already had.
        If mvarParent IsNot Nothing Then
            item.ObsID = mvarParent.ID
        End If
        Me.List.Add(item)

    End Sub

    Sub Remove(ByVal item As ObsPath)
        Me.List.Remove(item)

    End Sub

    Default Property Item(ByVal index As Integer) As ObsPath
        Get
            Return CType(Me.List.Item(index), ObsPath)
        End Get
        Set(ByVal Value As ObsPath)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through Add, so a new blank path gets the parent's ID just like an explicitly added
    ''' one.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim path As New ObsPath
        Me.Add(path)
        Return path
    End Function

    Private Sub addhandlers(ByVal item As ObsPath)
        AddHandler item.RemoveMe, AddressOf removemeHnd

        AddHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    Private Sub removeHandlers(ByVal item As ObsPath)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd

    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ObsPath))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' IndexOf(sender) finds the position of the changed item, so bound views can refresh just
        ' that row.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ObsPath))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ObsPath))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' Raising only on an actual change means repeated marks, for example several edits in a
        ' row, fire IsDirtyChanged once.
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    Sub clearDirty()
        setIsDirty(False)
    End Sub
End Class
