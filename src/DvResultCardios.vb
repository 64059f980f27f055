' Holds DvResultCardio objects for data binding and keeps list notifications in step with the
' items. Each insert attaches handlers to the item and each removal detaches them. An item's
' RemoveMe event therefore takes it out of the list, and its PropertyChanged event becomes an
' ItemChanged notification at its current index.
Imports HWSCommon

''' <summary>
''' Contains a collection of DvResultCardio business objects
''' </summary>
''' <remarks></remarks>
Public Class DvResultCardios

    Inherits BindingListAdapter

    Public Overloads Sub Add(ByVal item As DvResultCardio)
        MyBase.List.Add(item)
    End Sub

    Public Overloads Sub Remove(ByVal item As DvResultCardio)
        MyBase.List.Remove(item)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As DvResultCardio
        Get
            Return _
                CType(MyBase.List(index), DvResultCardio)
        End Get
        Set(ByVal Value As DvResultCardio)
            MyBase.List(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a blank item for a binding control and adds it at once, so its handlers are attached
    ''' before it is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object

        Dim newObj As New DvResultCardio

        Me.Add(newObj)

        Return newObj

    End Function
    Private Sub addhandlers(ByVal item As DvResultCardio)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As DvResultCardio)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub


    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, DvResultCardio))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up when the event fires rather than stored, so it stays correct
        ' after earlier items are removed.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, MyBase.List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

        addhandlers(CType(value, DvResultCardio))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

        removeHandlers(CType(value, DvResultCardio))
        MyBase.OnRemoveComplete(index, value)

    End Sub

End Class
