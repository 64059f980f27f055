''' <summary>
''' Holds a bindable list of Allergy items and keeps a dirty flag for the list as a whole. When an
''' item is inserted, the list subscribes to its PropertyChanged and RemoveMe events, and it
''' unsubscribes when the item is removed. Any item property change or list change sets the flag,
''' while clearDirty resets it. IsDirtyChanged fires only when the flag actually flips.
''' </summary>
Public Class Allergies
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Changed only through setIsDirty, so every change raises IsDirtyChanged.
    ''' </summary>
    Private mvarIsDirty As Boolean = False

    Public Overrides Function AddNew() As Object
        ' Creates a blank Allergy and adds it through Add so that the insert hooks run, then
        ' returns it to the binding caller.
        Dim tmpElem As New Allergy

        Me.Add(tmpElem)

        Return tmpElem
    End Function

    Default Public Property Item(ByVal index As Integer) As Allergy
        Get
            ' Items are read from and written to the underlying untyped List, and a set replaces
            ' the entry in place.
            Return Me.List.Item(index)
        End Get
        Set(ByVal Value As Allergy)
            Me.List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal item As Allergy)
        Me.List.Remove(item)
    End Sub

    Public Sub Add(ByVal item As Allergy)
        Me.List.Add(item)
    End Sub

    ''' <summary>
    ''' Called from OnInsertComplete, so every item that enters the list is wired up.
    ''' </summary>
    Private Sub addHandlers(ByVal item As Allergy)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Allergy)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Lets an item ask to be dropped, and Remove then unhooks it through OnRemoveComplete.
        Remove(sender)
    End Sub

    ' handles when some property changed
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reports ItemChanged at the sender's index. The OnListChanged override already sets the
        ' flag, so the setIsDirty call that follows finds it set and does nothing.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
        setIsDirty(True)
    End Sub

    ' sets this object as changed/not changed
    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' Raises the event only on a real change: false to true fires once, and further true calls
        ' are ignored.
        If mvarIsDirty = dirty Then
        Else
            mvarIsDirty = dirty

            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub


    Public Sub clearDirty()
        setIsDirty(False)
    End Sub

    ''' <summary>
    ''' Items that enter or leave the list are hooked and unhooked here, so a removed allergy no
    ''' longer marks this list dirty.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addHandlers(value)
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(value)
        MyBase.OnRemoveComplete(index, value)
    End Sub


    ' handles the collection changing
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Every list change, whether add, remove or item change, marks the list dirty.
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

End Class
