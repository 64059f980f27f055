' Holds the items of one Prescription as a bindable list and keeps every item's Parent pointing at
' that owner. Add and AddNew stamp the owner onto each item, and the insert and remove hooks
' attach or detach the item's events. An item's PropertyChanged therefore surfaces as an
' ItemChanged list notification, and its RemoveMe event takes it out of the list. Remove records
' items that are not new in ItemsDeleted, while RemoveNoDelete drops them without recording.
Imports System.ComponentModel

Public Class PrescriptionItems
    Inherits HWSCommon.BindingListAdapter
    Private mvarItemsDeleted As New ArrayList
    Private parent As Prescription

    ''' <summary>
    ''' Leaves parent as Nothing, so items added through a collection built this way get a Nothing
    ''' Parent.
    ''' </summary>
    Friend Sub New()
    End Sub
    Public Sub New(ByVal Prescription As Prescription)
        ' The public constructor insists on an owner so that Add and AddNew always have a
        ' prescription to assign.
        If Prescription Is Nothing Then
            Throw New Exception("PrescriptionItem can only exist Inside a Prescription")
        End If
        parent = Prescription
    End Sub

    Public Function Contains(ByVal item As PrescriptionItem)
        Return List.Contains(item)
    End Function

    Public ReadOnly Property ItemsDeleted() As ArrayList
        Get
            Return mvarItemsDeleted
        End Get
    End Property


    Default Public Property Item(ByVal index As Integer) As PrescriptionItem
        Get
            Return CType(List.Item(index), PrescriptionItem)
        End Get
        Set(ByVal Value As PrescriptionItem)
            List.Item(index) = Value
        End Set
    End Property
    Public Overrides Function AddNew() As Object
        Dim newItem As PrescriptionItem
        newItem = New PrescriptionItem
        newItem.Parent = parent
        Add(newItem)
        Return newItem
    End Function

    Public Overloads Sub Add(ByVal ps As PrescriptionItem)
        ps.Parent = parent
        List.Add(ps)
    End Sub
    ''' <summary>
    ''' Wiring happens after the insert completes, so every item in the list, however it was added,
    ''' has its events attached; OnRemoveComplete detaches them so removed items stop raising list
    ''' changes.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        addHandlers(value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(value)
        MyBase.OnRemoveComplete(index, value)
    End Sub
    Private Sub addHandlers(ByVal ps As PrescriptionItem)
        AddHandler ps.PropertyChanged, AddressOf ItemPropertyChanged
        AddHandler ps.RemoveMe, AddressOf ItemRemoveMe

    End Sub
    Private Sub removeHandlers(ByVal ps As PrescriptionItem)
        RemoveHandler ps.PropertyChanged, AddressOf ItemPropertyChanged
        RemoveHandler ps.RemoveMe, AddressOf ItemRemoveMe
    End Sub
    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' The item's current position is looked up at event time, so the notification stays
        ' correct after earlier items are removed.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        ' This goes straight to List.Remove rather than Remove, so an item that removes itself is
        ' never recorded in ItemsDeleted.
        List.Remove(sender)
    End Sub
    Public Sub Remove(ByVal item As PrescriptionItem)
        If List.Contains(item) Then
            List.Remove(item)
            ' Items still flagged IsNew are dropped without being recorded in ItemsDeleted.
            If Not item.IsNew Then
                ItemsDeleted.Add(item)
            End If
        End If
    End Sub

    Public Sub RemoveNoDelete(ByVal item As PrescriptionItem)
        If List.Contains(item) Then
            List.Remove(item)
        End If
    End Sub
End Class
