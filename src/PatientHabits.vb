Option Strict Off
Option Explicit On

Imports HWSCommon

''' <summary>
''' Bindable list of PatientHabit items. It forwards each item's property changes as ItemChanged
''' list notifications and keeps one dirty flag for the whole list.
''' </summary>
Public Class PatientHabits
    Inherits BindingListAdapter

    'Stores the status of if it has changed
    Private mvarIsDirty As Boolean = False

    'Creates a new PatientHabit object and adds it to the list
    Public Overrides Function AddNew() As Object
        Dim theItem As New PatientHabit()
        Me.Add(theItem)
        Return theItem
    End Function

    'Gets or sets the item at the specified location in PatientHabit
    Default Public Property Item(ByVal index As Integer) As PatientHabit
        Get
            Return CType(Me.List.Item(index), PatientHabit)
        End Get
        Set(ByVal value As PatientHabit)
            Me.List.Item(index) = value
        End Set
    End Property

    'Removes the item from the list
    Public Sub Remove(ByVal item As PatientHabit)
        If Me.List.Contains(item) Then
            Me.List.Remove(item)
        End If
    End Sub

    'Adds an PatientHabit object to the list
    Public Sub Add(ByVal item As PatientHabit)
        Me.List.Add(item)
    End Sub

    'Add event handlers when an item is added to the list.
    Private Sub addHandlers(ByVal item As PatientHabit)
        ' Called from OnInsertComplete, so every item added through List gets these handlers,
        ' including those made by AddNew.
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    'Remove event handlers when an item is removed from the list.
    Private Sub removeHandlers(ByVal item As PatientHabit)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    'Raised whenever the dirty flag of the list changes.
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    'Returns true if any of the PatientHabit have changed
    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property

    'Removes an item from the list.
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Lets an item take itself out of the list by raising RemoveMe.
        Me.Remove(CType(sender, PatientHabit))
    End Sub

    'Raises a ListChanged event of type ItemChanged.
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up when the event fires, so earlier insertions or removals do not
        ' leave it stale.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
        ' A change to any item marks the whole list dirty. Only clearDirty resets the flag.
        Me.setIsDirty(True)
    End Sub

    'Sets the dirty flag and raises the event if necessary.
    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' IsDirtyChanged fires only when the flag actually flips. For example, ten item edits in a
        ' row raise it once.
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    'Resets the IsDirty flag.
    Friend Sub clearDirty()
        setIsDirty(False)
    End Sub

    'Add event handlers when an item is added to the list.
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Paired with OnRemoveComplete, so an item carries the list's handlers while it sits in
        ' the list.
        addHandlers(CType(value, PatientHabit))
        MyBase.OnInsertComplete(index, value)
    End Sub

    'Remove event handlers when an item is removed from the list.
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, PatientHabit))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
