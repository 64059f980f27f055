''' <summary>
''' Pathology observations (PD_OBSERVATION_MASTER rows): the full list (PathologyRequestItems.ObsItems)
''' and those chosen on a request (PathologyRequest.SelectedObservations).
''' </summary>
Public Class ObservationsCollection
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As Observations)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Observations)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Observations
        Get
            Return CType(List.Item(index), Observations)
        End Get
        Set(ByVal Value As Observations)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new item is already in the list (and hooked) when returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New Observations
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As Observations)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Observations)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A cancelled new item asks to be dropped; Remove also detaches its handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Observations))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reported as ItemChanged at the sender's current position.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Observations))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, Observations))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
