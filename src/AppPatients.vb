' AppPatient joins one appointment with one patient's details and offers that patient's phone
' numbers, name, times, date and doctor code as read-only properties that read straight through to
' the two held objects. AppPatients is a typed bindable list of these pairs built on
' BindingListAdapter. Its indexer, Add and Remove cast to and from AppPatient, and its insert and
' remove hooks pass each item through a per-item step before calling the base. Both myApp and
' myPat must be set before any of the derived properties are read.
Option Strict On
Option Explicit On 

Imports System.ComponentModel
Imports HWSCommon

Public Class AppPatient
    Dim mvarID As Integer


    Public Sub New()

    End Sub


    Private mvarAppointment As Appointment


    Public Property myApp() As Appointment
        Get
            Return mvarAppointment
        End Get
        Set(ByVal value As Appointment)
            mvarAppointment = value
        End Set
    End Property
    Private mvarpatient As PatientDetails
    Public Property myPat() As PatientDetails
        Get
            Return mvarpatient
        End Get
        Set(ByVal value As PatientDetails)
            mvarpatient = value
        End Set
    End Property
    ''' <summary>
    ''' Each read-only property below dereferences the held patient or appointment directly, so
    ''' reading one while its source object is unset throws a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property wPhone() As String
        Get
            Return mvarpatient.ctcDet.wPhone
        End Get
    End Property
    Public ReadOnly Property hPhone() As String
        Get
            Return mvarpatient.ctcDet.hPhone
        End Get
    End Property
    Public ReadOnly Property Mobile() As String
        Get
            Return mvarpatient.ctcDet.mobile
        End Get
    End Property
    Public ReadOnly Property PatientName() As String
        Get
            Return mvarpatient.concatName()
        End Get
    End Property
    Public ReadOnly Property timeFrom() As Date
        Get
            Return mvarAppointment.ForTime
        End Get
    End Property
    Public ReadOnly Property timeTo() As Date
        Get
            Return mvarAppointment.ToTime
        End Get
    End Property
    Public ReadOnly Property AppDate() As Date
        Get
            Return mvarAppointment.ForDate
        End Get
    End Property
    Public ReadOnly Property DocCode() As String
        Get
            Return mvarAppointment.DoctorCode
        End Get
    End Property
End Class

Public Class AppPatients
    Inherits BindingListAdapter

    Public Overrides Function AddNew() As Object
        ' The new entry has neither an appointment nor a patient assigned, so its read-through
        ' properties cannot be used until both are set.
        Dim a As New AppPatient
        Add(a)
        Return a
    End Function

    Default Public Overloads Property Item(ByVal index As Integer) As AppPatient
        Get
            ' DirectCast throws InvalidCastException if the stored entry is not an AppPatient.
            Return DirectCast(List.Item(index), AppPatient)
        End Get
        Set(ByVal value As AppPatient)

            List.Item(index) = value
        End Set
    End Property

    Public Overloads Sub Remove(ByVal item As AppPatient)

        List.Remove(item)
    End Sub
    Public Overloads Sub Add(ByVal item As AppPatient)
        List.Add(item)
    End Sub
    Private Sub addHandlers(ByVal item As AppPatient)

    End Sub
    Private Sub removeHandlers(ByVal item As AppPatient)

    End Sub
    Private Sub RemoveMeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(DirectCast(sender, AppPatient))

    End Sub
    Private Sub PropChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Raises an ItemChanged notification at the position IndexOf finds for the sender, so
        ' listeners learn which row changed.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))

    End Sub
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

        ' The per-item step runs first, and the base completion follows it.
        addhandlers(DirectCast(value, AppPatient))

        MyBase.OnInsertComplete(index, value)

    End Sub
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

        removeHandlers(DirectCast(value, AppPatient))

        MyBase.OnRemoveComplete(index, value)

    End Sub


    Public Sub New()
    End Sub

End Class
