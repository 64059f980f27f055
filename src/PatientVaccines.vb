''' <summary>
''' A typed list of PatientVaccine objects that passes each item's changes on to binding clients.
''' Inserted items get handlers for their PropertyChanged and RemoveMe events. A property change is
''' re-raised as an ItemChanged list notification, and RemoveMe takes the item out of the list.
''' Removal detaches both handlers.
''' </summary>
Public Class PatientVaccines
    Inherits HWSCommon.BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As PatientVaccine
        Get
            Return CType(Me.List(index), PatientVaccine)
        End Get
    End Property

    Public Sub Add(ByVal item As PatientVaccine)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As PatientVaccine)
        List.Remove(item)
    End Sub
    Public Overrides Function AddNew() As Object
        ' Binding clients get a default PatientVaccine, added to the list and returned as Object.
        Dim item As New PatientVaccine
        List.Add(item)
        Return item
    End Function

    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The index is looked up when the event fires, so it follows the item's current position.
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As System.EventArgs)
        List.Remove(sender)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Nothing values get no handlers.
        If Not value Is Nothing Then
            AddHandler CType(value, PatientVaccine).PropertyChanged, AddressOf ItemPropertyChanged
            AddHandler CType(value, PatientVaccine).RemoveMe, AddressOf ItemRemoveMe
        End If
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' The base notification runs before the handlers are detached.
        MyBase.OnRemoveComplete(index, value)
        If Not value Is Nothing Then
            RemoveHandler CType(value, PatientVaccine).PropertyChanged, AddressOf ItemPropertyChanged
            RemoveHandler CType(value, PatientVaccine).RemoveMe, AddressOf ItemRemoveMe
        End If
    End Sub

End Class
