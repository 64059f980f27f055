' Binding list of ObstetricPatient items that subscribes to each item's RemoveMe and
' PropertyChanged when it is inserted and unsubscribes when it is removed. An item's
' PropertyChanged is re-raised as an ItemChanged list change at that item's index, and RemoveMe
' lets a cancelled new item take itself out.
Imports System.ComponentModel
Imports HWSCommon

Public Class ObstetricPatientsColl
    Inherits BindingListAdapter

    Public Sub New()

    End Sub
    Sub Add(ByVal item As ObstetricPatient)
        List.Add(item)

    End Sub
    Sub Remove(ByVal item As ObstetricPatient)
        List.Remove(item)
    End Sub
    Default ReadOnly Property Item(ByVal index As Integer) As ObstetricPatient
        Get
            Return CType(List.Item(index), ObstetricPatient)
        End Get

    End Property

    ''' <summary>
    ''' A new patient has not had its first EndEdit, so cancelling its first edit raises RemoveMe
    ''' and it is removed again here.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim w As ObstetricPatient = New ObstetricPatient()
        List.Add(w)
        Return w
    End Function
    Public Sub RemoveMe(ByVal obj As Object, ByVal e As EventArgs)
        List.Remove(obj)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ObstetricPatient))
        MyBase.OnInsertComplete(index, value)
    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

        removehandlers(CType(value, ObstetricPatient))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    Private Sub addhandlers(ByVal item As ObstetricPatient)
        AddHandler item.RemoveMe, AddressOf RemoveMe
        AddHandler item.PropertyChanged, AddressOf Me.propertyChanged
    End Sub

    Private Sub removehandlers(ByVal item As ObstetricPatient)
        RemoveHandler item.RemoveMe, AddressOf RemoveMe
        RemoveHandler item.PropertyChanged, AddressOf Me.propertyChanged
    End Sub

    Private Sub propertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' IndexOf locates the sender in the inner list, and that index is what the ItemChanged
        ' event reports.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub
End Class
