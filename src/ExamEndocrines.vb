' Typed bindable collection of ExamEndocrine that keeps each member's events wired to the list.
' The insert and remove hooks attach and detach the handlers. A child that raises RemoveMe takes
' itself out of the list, and a child's PropertyChanged is raised again as an ItemChanged list
' change at that child's index.
Imports HWSCommon

Public Class ExamEndocrines
    Inherits BindingListAdapter

    Public Sub Add(ByVal item As ExamEndocrine)
        MyBase.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ExamEndocrine)
        MyBase.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As ExamEndocrine
        Get
            Return CType(Me.List.Item(index), ExamEndocrine)
        End Get
        Set(ByVal Value As ExamEndocrine)
            ' Moves the handlers from the replaced item to the new one, so the old item no longer
            ' affects this list.
            Dim old As ExamEndocrine = CType(Me.List.Item(index), ExamEndocrine)
            Me.List.Item(index) = Value
            removeHandlers(old)
            addhandlers(Value)
        End Set
    End Property

    Public Overrides Function AddNew() As Object
        Dim item As New ExamEndocrine
        Add(item)
        Return item
    End Function


#Region "Implementation of Handlers for the Child Events"

    Private Sub addhandlers(ByVal item As ExamEndocrine)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamEndocrine)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, ExamEndocrine))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Looks up the sender's current index, so bound views refresh only that row.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, MyBase.List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached here rather than in Add, so items that arrive through both Add and
        ' AddNew get them.
        addhandlers(CType(value, ExamEndocrine))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, ExamEndocrine))
        MyBase.OnRemoveComplete(index, value)
    End Sub

#End Region


End Class
