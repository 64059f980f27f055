''' <summary>
''' Pathology laboratories returned by PathologyFactory.
''' </summary>
Public Class PathologyCollection
    Inherits HWSCommon.BindingListAdapter

    ''' <summary>
    ''' Adding through List makes OnInsertComplete run, which hooks the lab's RemoveMe and
    ''' PropertyChanged events.
    ''' </summary>
    Public Sub Add(ByVal item As Pathology)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Pathology)
        List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Pathology
        Get
            Return CType(List.Item(index), Pathology)
        End Get
        Set(ByVal Value As Pathology)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new item is already in the list (and hooked) when returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New Pathology
        Add(item)
        Return item
    End Function

    ''' <summary>
    ''' Hooked on insert and unhooked on remove, so a lab that has left the list no longer raises
    ''' list changes or removes itself.
    ''' </summary>
    Private Sub addhandlers(ByVal item As Pathology)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Pathology)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A cancelled new item asks to be dropped; Remove also detaches its handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' Remove ends in OnRemoveComplete, which detaches both handlers.
        Remove(CType(sender, Pathology))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up on each event, so it is correct even after earlier items were
        ' inserted or removed.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' The handlers are attached before the base notification runs.
        addhandlers(CType(value, Pathology))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching here stops the removed lab from reporting changes against an index that is no
        ' longer its own.
        removeHandlers(CType(value, Pathology))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
