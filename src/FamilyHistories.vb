Imports System.ComponentModel

Public Class FamilyHistories : Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' The new entry goes through Add, so it gets hooked up and marks the list dirty.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim x As New FamilyHistory
        Me.Add(x)
        Return x
    End Function
    Default Public Property Item(ByVal index As Integer) As FamilyHistory
        Get
            Return CType(Me.List(index), FamilyHistory)
        End Get
        Set(ByVal Value As FamilyHistory)
            Me.List(index) = Value
        End Set
    End Property
    Public Sub Remove(ByVal item As FamilyHistory)
        'Make sure to pass this call to its base class. 
        MyBase.List.Remove(item)
    End Sub
    Public Sub Add(ByVal item As FamilyHistory)
        Me.List.Add(item)
    End Sub


    Private Sub addHandlers(ByVal item As FamilyHistory)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
    Private Sub removeHandlers(ByVal item As FamilyHistory)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub
    Private mvarIsDirty As Boolean = False
    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Going through Remove means OnRemoveComplete also unhooks this entry's handlers.
        Me.Remove(CType(sender, FamilyHistory))
    End Sub
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Reports the edit as a change to the sender's row, so bound screens refresh just that
        ' entry.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
        'A single proprty on a single object has changed...
        setIsDirty(True)
    End Sub
    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' Only a real change of state raises IsDirtyChanged, so repeated edits fire it once until
        ' clearDirty.
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' This is the only way back to clean.
    ''' </summary>
    Public Sub clearDirty()
        setIsDirty(False)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        'Hook up event handlers for property change notification and 
        'to catch when items are removed from the list
        addHandlers(CType(value, FamilyHistory))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        'Unhook event handlers to avoid dead objects existing
        '(items causing events that are not useful since 
        'they are... dead)
        removeHandlers(CType(value, FamilyHistory))
        MyBase.OnRemoveComplete(index, value)
    End Sub
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        'Something in this list was modified so we are dirty
        MyBase.OnListChanged(e)
        ' Any list change, including adds, removes and entry edits, marks the list dirty. The base
        ' call runs first, so bound screens see the change before IsDirtyChanged fires.
        setIsDirty(True)
    End Sub


End Class
