' Keeps a bindable list of Appointment objects and relays their events. Add and Remove attach or
' detach handlers for six Appointment events. Property changes become ItemChanged list
' notifications, and RemoveMe takes the item out of the list. The status, in-use, doctor-code and
' bill-count events are raised again as this list's own events, with the appointment as sender.
' Only items added through Add or AddNew get these handlers.
Imports HWSCommon

Public Class Appointments
    Inherits BindingListAdapter

    Public Event StatusChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DoctorCodeChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event NumBillsChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event InUse(ByVal sender As Object, ByVal e As EventArgs)
    Public Event addElmt(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises ItemChanged for the given appointment so bound views refresh it. IndexOf gives -1
    ''' when the appointment is not in the list.
    ''' </summary>
    Public Sub InvokeReset(ByVal sender As Appointment)
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As Appointment
        Get
            Return CType(List.Item(index), Appointment)
        End Get
    End Property

    ''' <summary>
    ''' addElmt fires after the handlers are attached, with the new appointment as sender.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As Appointment)
        List.Add(item)
        addHandlers(item)

        OnAddElmnt(item, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Detaching the handlers stops the removed appointment from raising this list's events or
    ''' removing itself again.
    ''' </summary>
    Public Overloads Sub Remove(ByVal item As Appointment)
        List.Remove(item)
        removeHandlers(item)
    End Sub

    Public Overrides Function AddNew() As Object
        Dim item As New Appointment
        Me.Add(item)
        Return item
    End Function


    Private Sub addHandlers(ByVal item As Appointment)
        AddHandler item.RemoveMe, AddressOf removeChild
        AddHandler item.PropertyChanged, AddressOf ItemPropertyChangedMethod
        AddHandler item.StatusChanged, AddressOf AppStatusChanging
        AddHandler item.InUseChanged, AddressOf OnInUseChanged
        AddHandler item.DoctorCodeChanged, AddressOf AppCodeChanging
        AddHandler item.NumOfBillsChanged, AddressOf AppNoBillsUpd
    End Sub

    Private Sub removeHandlers(ByVal item As Appointment)
        RemoveHandler item.RemoveMe, AddressOf removeChild
        RemoveHandler item.PropertyChanged, AddressOf ItemPropertyChangedMethod
        RemoveHandler item.StatusChanged, AddressOf AppStatusChanging
        RemoveHandler item.InUseChanged, AddressOf OnInUseChanged
        RemoveHandler item.DoctorCodeChanged, AddressOf AppCodeChanging
        RemoveHandler item.NumOfBillsChanged, AddressOf AppNoBillsUpd
    End Sub
    Private Sub ItemPropertyChangedMethod(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Try
            'Notify Listeners to the BindingList tha one of its bound objects has changed.
            MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
        Catch ex As Exception
            'If the item is not in the list then throw away the event
        End Try
    End Sub

    ''' <summary>
    ''' Handles an appointment's RemoveMe event, so an appointment can take itself out of the list.
    ''' Its handlers are detached as in Remove.
    ''' </summary>
    Private Sub removeChild(ByVal sender As Object, ByVal e As EventArgs)
        Me.List.Remove(sender)
        removeHandlers(CType(sender, Appointment))
    End Sub

    Protected Sub AppStatusChanging(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent StatusChanged(sender, e)
    End Sub

    Protected Sub OnInUseChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent InUse(sender, e)
    End Sub

    Protected Sub OnAddElmnt(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent addElmt(sender, e)
    End Sub

    ''' <summary>
    ''' Scans the items in order, comparing each item's id late-bound with the given value. An empty
    ''' list gives False.
    ''' </summary>
    Public Function contains(ByVal id As Integer) As Boolean
        Dim i As Integer

        For i = 0 To List.Count - 1
            If List(i).id = id Then
                Return True
            End If
        Next
        Return False
    End Function

    Protected Sub AppCodeChanging(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DoctorCodeChanged(sender, e)
    End Sub

    Protected Sub AppNoBillsUpd(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent NumBillsChanged(sender, e)
    End Sub

End Class
