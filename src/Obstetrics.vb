Imports System.ComponentModel

''' <summary>
''' The pregnancies of a patient, as ObstetricDBLayer.getByPatientID returns them.
''' </summary>
Public Class Obstetrics
    Inherits HWSCommon.BindingListAdapter

    Public Sub Add(ByVal item As Obstetric)
        Me.List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As Obstetric)
        Me.List.Remove(item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Obstetric
        Get
            Return CType(Me.List.Item(index), Obstetric)
        End Get
        Set(ByVal Value As Obstetric)
            Me.List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Adding through Add hooks the new pregnancy's events just like a loaded one.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim obs As New Obstetric
        Me.Add(obs)
        Return obs
    End Function

    ''' <summary>
    ''' Hooked on every insert and unhooked on every removal. A removed pregnancy can no longer
    ''' reach this list.
    ''' </summary>
    Private Sub addhandlers(ByVal item As Obstetric)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As Obstetric)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' A pregnancy that raises RemoveMe takes itself out of the list.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, Obstetric))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Unlike ObstetricRecords, this list keeps no dirty flag. A property change only becomes
        ' an ItemChanged at the sender's index, so a bound view can refresh that row.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, Obstetric))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(CType(value, Obstetric))
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
