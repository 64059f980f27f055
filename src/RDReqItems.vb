''' <summary>
''' The examinations asked for on one radiology request (RadiologyRequest.ReqItems).
''' </summary>
Public Class RDReqItems
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As RDReqItem)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As RDReqItem)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As RDReqItem
        Get
            Return CType(List.Item(index), RDReqItem)
        End Get
        Set(ByVal Value As RDReqItem)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new item is already in the list (and hooked) when returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New RDReqItem
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As RDReqItem)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As RDReqItem)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A cancelled new item asks to be dropped; Remove also detaches its handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, RDReqItem))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reported as ItemChanged at the sender's current position.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, RDReqItem))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, RDReqItem))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
