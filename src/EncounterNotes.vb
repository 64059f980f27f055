' Keeps a bindable collection of EncounterNote objects that tracks whether it has unsaved changes.
' When a note is inserted, OnInsertComplete subscribes to its RemoveMe and PropertyChanged events,
' and OnRemoveComplete unsubscribes them. A RemoveMe event takes the note out of the list, and a
' PropertyChanged event becomes an ItemChanged list notification. Any change routed through
' OnListChanged sets the dirty flag. IsDirtyChanged fires only when that flag flips, and
' clearDirty resets it. ITypedList supplies column metadata for data binding.
Imports HWSCommon
Imports System.ComponentModel

Public Class EncounterNotes
    Inherits BindingListAdapter
    Implements ComponentModel.ITypedList

    ''' <summary>
    ''' Set to True by OnListChanged and back to False only through clearDirty.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    Public Event IsDirtyChanged As EventHandler
    ''' <summary>
    ''' Only stored and returned here; nothing in this class reads it.
    ''' </summary>
    Private mHasMoreNotes As Boolean

    Public Property HasMoreNotes() As Boolean
        Get
            Return mHasMoreNotes
        End Get
        Set(ByVal Value As Boolean)
            mHasMoreNotes = Value
        End Set
    End Property

    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns the Boolean as an Object.
    ''' </summary>
    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Sub Add(ByVal item As EncounterNote)
        MyBase.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As EncounterNote)
        List.Remove(item)
    End Sub

    Default Property Item(ByVal index As Integer) As EncounterNote
        Get
            Return List.Item(index)
        End Get
        Set(ByVal Value As EncounterNote)
            List.Item(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Goes through Add so that OnInsertComplete attaches the new note's handlers before the binder
    ''' receives it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim retval As New EncounterNote
        Add(retval)
        Return retval
    End Function

    'For membership List:
    Private Sub addhandlers(ByVal item As EncounterNote)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As EncounterNote)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    ''' <summary>
    ''' After removal, OnRemoveComplete detaches this note's handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, EncounterNote))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' Calls the base implementation directly rather than this class's override, so this call
        ' by itself does not reach setIsDirty.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, MyBase.list.indexOf(sender)))
    End Sub


    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, EncounterNote))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, EncounterNote))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

    Private Sub setIsDirty(ByVal dirty As Boolean)
        ' Raises the event only on a real transition: a list that is already dirty and changes
        ' again raises nothing.
        If Not dirty = mvarIsDirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    Public Sub clearDirty()
        setIsDirty(False)
    End Sub


#Region " ITypedList"
    Public Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        ' With no accessors, the columns come from EncounterNote. A single accessor named
        ' "ProblemList" gives ProblemItem columns for the child list. Any other path gets no
        ' columns.
        If listAccessors Is Nothing OrElse listAccessors.Length = 0 Then
            Return TypeDescriptor.GetProperties(GetType(EncounterNote))
        ElseIf listAccessors.Length = 1 AndAlso (listAccessors(0).Name = "ProblemList") Then
            Return TypeDescriptor.GetProperties(GetType(ProblemItem))
        End If
        Return System.ComponentModel.PropertyDescriptorCollection.Empty
    End Function
    Public Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        ' Uses the runtime type, so a subclass reports its own name.
        Return Me.GetType.Name
    End Function
#End Region
End Class
