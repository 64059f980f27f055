''' <summary>
''' Typed list of TemplateMaster objects over HWSCommon.BindingListAdapter, storing items in the
''' inherited List and casting them back on read. AddNew appends a blank TemplateMaster and returns
''' it. The insert and remove hooks call addhandlers and removeHandlers, whose bodies are empty,
''' before passing on to the base class.
''' </summary>
Public Class TemplateMasters
    Inherits HWSCommon.BindingListAdapter
    Public Sub Add(ByVal item As TemplateMaster)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As TemplateMaster)
        List.Remove(item)
    End Sub

    Public Default Property Item(ByVal index As Integer) As TemplateMaster
        Get
            Item = CType(List(index), TemplateMaster)
        End Get
        Set(ByVal value As TemplateMaster)
            List(index) = value
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As TemplateMaster = New TemplateMaster()
        Me.Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As TemplateMaster)
    End Sub

    Private Sub removeHandlers(ByVal item As TemplateMaster)
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, TemplateMaster))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Reports a changed item to list listeners as an ItemChanged event at the sender's current
        ' index in List.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal Index As Integer, ByVal value As Object)
        addhandlers(CType(value, TemplateMaster))
        MyBase.OnInsertComplete(Index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, TemplateMaster))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
