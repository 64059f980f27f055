' Keeps one shared, lazily loaded list of appointment types, filled from AppointmentTypeDBLayer
' and sorted by display name, and tracks whether any of them holds unsaved changes. Each item's
' PropertyChanged and RemoveMe events are attached when it is inserted and detached when it is
' removed or cleared. This lets an item ask to be removed and makes its edits raise ItemChanged
' notifications. Inserts, removals and item edits set a private changed flag, and isDirty rescans
' the items only when that flag is set, otherwise returning its cached answer. refresh reloads the
' existing instance in place, so references already returned by getInstance stay valid.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel
Imports HWSCommon

Public Class AppointmentTypes
    Inherits BindingListAdapter
    ''' <summary>
    ''' _haschanged marks that the cached _isdirty may be stale, and _isdirty holds the last
    ''' computed or assigned answer.
    ''' </summary>
    Private _isdirty, _haschanged As Boolean

    Private Property Haschanged() As Boolean
        Get
            Return _haschanged
        End Get
        Set(ByVal value As Boolean)
            _haschanged = value
        End Set
    End Property
    Public Overrides Function AddNew() As Object
        Dim a As New AppointmentType
        Add(a)
        Return a
    End Function

    Default Public Overloads Property Item(ByVal index As Integer) As AppointmentType
        Get
            Return DirectCast(List.Item(index), AppointmentType)
        End Get
        Set(ByVal value As AppointmentType)

            List.Item(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Linear search that returns the first item whose ID matches, or Nothing when none does.
    ''' </summary>
    Public Function Find(ByVal id As Integer) As AppointmentType
        For Each app As AppointmentType In List
            If app.ID = id Then Return app
        Next
        Return Nothing
    End Function

    Public Overloads Sub Remove(ByVal item As AppointmentType)
        ' Any exception raised while removing is caught and discarded, so callers get no error.
        Try
            List.Remove(item)

        Catch ex As Exception

        End Try
    End Sub
    Public Overloads Sub Add(ByVal item As AppointmentType)
        List.Add(item)
    End Sub
    Private Sub addHandlers(ByVal item As AppointmentType)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub
    Private Sub removeHandlers(ByVal item As AppointmentType)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd

    End Sub
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Raised by an item asking to leave the list; it goes through Remove, so the removal takes
        ' the usual path through the remove hooks.
        Remove(DirectCast(sender, AppointmentType))

    End Sub
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        onlistchanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
        ' Setting the flag makes the next isDirty read rescan the items.
        Haschanged = True
    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Nothing entries are stored without handlers, since there is no object to attach them to.
        If value IsNot Nothing Then
            addhandlers(DirectCast(value, AppointmentType))
        End If
        MyBase.OnInsertComplete(index, value)
        Haschanged = True
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

        Try
            ' Images are released through a late-bound call, then the base runs, then handlers are
            ' detached and the changed flag is set; any exception inside the block is caught and
            ' discarded.
            value.disposeimages()
            MyBase.OnRemoveComplete(index, value)
            If value IsNot Nothing Then
                removeHandlers(DirectCast(value, AppointmentType))
            End If
            Haschanged = True
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Private so that callers obtain the shared list through getInstance rather than building
    ''' their own.
    ''' </summary>
    Private Sub New()
    End Sub


    Public Shared Function refresh()
        ' Does nothing until getInstance has created the list; otherwise the overloaded Clear
        ' releases images and handlers, and then the same object is reloaded and sorted again.
        If mvarMyInstance IsNot Nothing Then
            mvarMyInstance.Clear()
            AppointmentTypeDBLayer.GetAll(mvarMyInstance)
            Sort(mvarMyInstance)
        End If
    End Function

    Private Shared mvarMyInstance As AppointmentTypes
    Public Shared Function getInstance() As AppointmentTypes
        If mvarMyInstance Is Nothing Then
            Dim newInstance As New AppointmentTypes
            ' The list is loaded and sorted in a local variable before being stored, so the shared
            ' field is set only after loading and sorting have returned.
            AppointmentTypeDBLayer.GetAll(newInstance)
            Sort(newInstance)
            mvarMyInstance = newInstance
        End If

        getInstance = mvarMyInstance
    End Function


    Public Property isDirty() As Boolean
        Get
            ' Example: with three items where only the second is dirty, the loop checks two items,
            ' caches True and clears the flag. Later reads then return True without scanning until
            ' another change sets the flag again.
            If Haschanged Then
                _isdirty = False
                For Each item As AppointmentType In Me.List
                    If item.IsDirty Then
                        _isdirty = True
                        Exit For
                    End If
                Next
                Haschanged = False
            End If
            isDirty = _isdirty
        End Get
        Set(ByVal value As Boolean)
            ' The value is pushed to every item when the cache is stale or differs from the value.
            If Haschanged OrElse _isdirty <> value Then
                ' Haschanged is left as it is, so if it was set, a later read will still rescan
                ' the items.
                _isdirty = value
                For Each item As AppointmentType In Me.List
                    item.IsDirty = value
                Next
            End If

        End Set
    End Property


    ''' <summary>
    ''' Exchange sort in place that compares each position with every later one and swaps when its
    ''' DisplayName is greater, giving ascending order. Example: C, A, B becomes A, C, B on the
    ''' first pass and A, B, C on the second. With zero or one item, neither loop runs.
    ''' </summary>
    Private Shared Sub Sort(ByVal items As AppointmentTypes)

        Dim Loop1, Loop2 As Integer
        Dim Temp As AppointmentType

        For Loop1 = 0 To items.Count - 1 - 1
            For Loop2 = Loop1 + 1 To items.Count - 1
                If items(Loop1).DisplayName > items(Loop2).DisplayName Then
                    Temp = items(Loop1)
                    items(Loop1) = items(Loop2)
                    items(Loop2) = Temp
                End If
            Next Loop2
        Next Loop1
    End Sub

    ''' <summary>
    ''' Releases each item's images and detaches its handlers before emptying the list; the changed
    ''' flag is not set here.
    ''' </summary>
    Public Overloads Sub Clear()

        For Each item As AppointmentType In List
            item.DisposeImages()
            removeHandlers(item)
        Next
        List.Clear()
    End Sub
End Class
