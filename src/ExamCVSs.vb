' Keeps a bindable list of ExamCVS items and relays their events. Each item gets RemoveMe and
' PropertyChanged handlers when inserted, and loses them when removed or replaced. RemoveMe takes
' the item out of the list. PropertyChanged is re-raised as an ItemChanged list notification at
' the item's current position.
Imports System.ComponentModel

Public Class ExamCVSs
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As ExamCVS)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamCVS)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As ExamCVS
        Get
            Return CType(List.Item(index), ExamCVS)
        End Get
        Set(ByVal Value As ExamCVS)
            ' The old item is read before it is overwritten so its handlers can be detached,
            ' leaving only the new item wired to this list.
            Dim oldItem As ExamCVS = CType(List.Item(index), ExamCVS)
            List.Item(index) = Value
            Me.removeHandlers(oldItem)
            Me.addhandlers(Value)
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As New ExamCVS
        Me.Add(item)
        Return item
    End Function

#Region "Property Changed and Remove Handlers"

    Private Sub addhandlers(ByVal item As ExamCVS)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamCVS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Remove(CType(sender, ExamCVS))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf is looked up at event time, so an item that shifted from index 3 to 2 after an
        ' earlier removal reports 2.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub
#End Region

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        Me.addhandlers(CType(value, ExamCVS))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching here keeps removed items from changing this list afterward.
        Me.removeHandlers(CType(value, ExamCVS))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
