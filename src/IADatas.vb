' Keeps a bindable list of IAData items and relays their notifications. Each item gets handlers
' when inserted or placed through Item, and loses them when removed or replaced. A PropertyChanged
' on an item becomes an ItemChanged list notification at that item's position, and an item's
' RemoveMe event takes it out of the list.
#Region " Imports "
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Web.Services.Protocols
#End Region

Public Class IADatas
    Inherits HWSCommon.BindingListAdapter

    Default Public Property Item(ByVal index As Integer) As IAData
        Get
            Return CType(List(index), IAData)
        End Get
        Set(ByVal Value As IAData)
            ' The old item is read before it is overwritten so its handlers can be detached.
            ' Replacement through the indexer does not go through OnInsertComplete or
            ' OnRemoveComplete, so the handlers are moved here.
            Dim old As IAData = CType(List(index), IAData)
            List(index) = Value
            removeHandlers(old)
            addHandlers(Value)
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim ia As New IAData
        Add(ia)
        Return ia
    End Function


    Public Sub Add(ByVal ia As IAData)
        List.Add(ia)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        ' Link up the event handlers
        addHandlers(CType(value, IAData))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Unlink the event handlers
        removeHandlers(CType(value, IAData))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Private Sub addHandlers(ByVal ia As IAData)
        AddHandler ia.PropertyChanged, AddressOf ItemPropertyChanged
        AddHandler ia.RemoveMe, AddressOf ItemRemoveMe
    End Sub
    Private Sub removeHandlers(ByVal ia As IAData)
        RemoveHandler ia.PropertyChanged, AddressOf ItemPropertyChanged
        RemoveHandler ia.RemoveMe, AddressOf ItemRemoveMe
    End Sub

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub
    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Removal goes through List, so OnRemoveComplete detaches the handlers of the departing
        ' item.
        List.Remove(sender)
    End Sub
End Class

Public Class ICPCTerm

End Class
Public Class ICPCTerms

End Class
