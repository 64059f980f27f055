' Holds MedicalHistory items for data binding and tracks whether the collection has changed since
' the last reset. When an item is inserted, OnInsertComplete subscribes to its PropertyChanged and
' RemoveMe events, and OnRemoveComplete unsubscribes them. An item's property change becomes an
' ItemChanged list notification at that item's index, and an item raising RemoveMe removes itself
' from the collection. Every list change sets the dirty flag, and IsDirtyChanged fires only when
' the flag actually flips; clearDirty is the only way back to clean.
Imports HWSCommon
Imports HWSCommon.strFunctions
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Project	 : AllDataObjects
''' Class	 : MedicalHistory
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Collection of Medical History objects
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' 	9/3/2005	Created
''' </history>
''' -----------------------------------------------------------------------------
Public Class MedicalHistories : Inherits BindingListAdapter
    ''' <summary>
    ''' Starts False, is set True by any list or item change, and is reset only through clearDirty.
    ''' </summary>
    Private mvarIsDirty As Boolean = False

    ''' <summary>
    ''' Goes through Add, so the new item gets its event handlers through the insert hook like any
    ''' other item.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim mdcHist As New MedicalHistory
        Me.Add(mdcHist)
        Return mdcHist
    End Function

    Default Public Shadows Property Item(ByVal index As Integer) As MedicalHistory
        Get
            Return CType(Me.List(index), MedicalHistory)
        End Get
        Set(ByVal value As MedicalHistory)
            ' The replacement is written straight into List; this setter does not call addHandlers
            ' or removeHandlers itself.
            Me.List(index) = value
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Remove Medical History
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub Remove(ByVal item As MedicalHistory)
        ' The handlers are detached afterwards in OnRemoveComplete, not here.
        MyBase.List.Remove(item)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ADD Medical History
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub Add(ByVal item As MedicalHistory)
        Me.List.Add(item)
    End Sub

    ''' <summary>
    ''' Pairs with removeHandlers, which must detach the same two delegates so that a removed item
    ''' no longer reaches this collection.
    ''' </summary>
    Private Sub addHandlers(ByVal item As MedicalHistory)
        AddHandler item.PropertyChanged, AddressOf PropChangedHnd
        AddHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    Private Sub removeHandlers(ByVal item As MedicalHistory)
        RemoveHandler item.PropertyChanged, AddressOf PropChangedHnd
        RemoveHandler item.RemoveMe, AddressOf RemoveMeHnd
    End Sub

    ''' <summary>
    ''' Raised from setIsDirty only on a real transition, not on every change.
    ''' </summary>
    Public Event IsDirtyChanged As EventHandler
    Protected Overridable Sub OnIsDirtyChanged(ByVal e As EventArgs)
        RaiseEvent IsDirtyChanged(Me, e)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Tell us if the object is dirty
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property IsDirty()
        Get
            Return mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' An item asking to remove itself goes through the normal Remove path, so its handlers are
    ''' detached as well.
    ''' </summary>
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove(CType(sender, MedicalHistory))
    End Sub

    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf returns -1 if the sender is not in the list.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
        ' OnListChanged has already set the flag, so this second call finds no transition and
        ' raises no further event.
        setIsDirty(True)
    End Sub

    ''' <summary>
    ''' Example: two edits in a row give False to True, which raises IsDirtyChanged once, then True
    ''' to True, which raises nothing; clearDirty then gives True to False and raises it again.
    ''' </summary>
    Private Sub setIsDirty(ByVal dirty As Boolean)
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(EventArgs.Empty)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Set the dirty to false
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/7/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub clearDirty()
        setIsDirty(False)
    End Sub
#Region "Protected Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' On Insert Handle
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached after the insert completes and before the base notification runs.
        addHandlers(CType(value, MedicalHistory))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' OnDelete Handle
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching here stops a removed item's later property changes from being reported at
        ' index -1.
        removeHandlers(CType(value, MedicalHistory))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle onListChanged
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	8/21/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnListChanged(ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' The base notification runs first, so listeners see the change before IsDirtyChanged can
        ' fire.
        MyBase.OnListChanged(e)
        setIsDirty(True)
    End Sub

#End Region

End Class
