''' <summary>
''' A typed collection of Referral objects, built on BindingListAdapter, that also tracks whether
''' its contents have changed. When an item is inserted into the list, OnInsertComplete subscribes
''' to its RemoveMe and PropertyChanged events, and OnRemoveComplete unsubscribes again. A RemoveMe
''' event takes the sender out of the list. A property change is passed on as an ItemChanged list
''' notification. Each call to OnListChanged sets the dirty flag, which stays set until clearDirty
''' is called.
''' </summary>
Public Class Referrals
Inherits HWSCommon.BindingListAdapter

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

    Public Sub Add(ByVal item As Referral)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Referral)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Referral
        Get
            Return CType(Me.List(index), Referral)
        End Get
        Set(ByVal Value As Referral)
            List(index) = Value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As New Referral
        ' Going through Add inserts via List, so the insert hook subscribes to the new item's
        ' events before it is returned to the binding caller.
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As Referral)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Referral)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Referral))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf(sender) looks up the item's position at the moment of the change, so the index
        ' is right even after earlier items were removed.
        Me.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Referral))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Unsubscribing here stops a removed Referral from still sending change or removal events
        ' into this list.
        removeHandlers(CType(value, Referral))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Protected Overrides Sub OnListChanged(ByVal e As ComponentModel.ListChangedEventArgs)
        MyBase.OnListChanged(e)
        ' The flag is set after listeners are notified, and setIsDirty only raises IsDirtyChanged
        ' on a real transition, so a run of edits fires it once.
        setIsDirty(True)
    End Sub

    Private Sub setIsDirty(ByVal dirty As Boolean)
        If mvarIsDirty <> dirty Then
            mvarIsDirty = dirty
            OnIsDirtyChanged(System.EventArgs.Empty)
        End If
    End Sub

    Public Sub clearDirty()
        setIsDirty(False)
    End Sub
End Class
