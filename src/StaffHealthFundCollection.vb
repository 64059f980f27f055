Imports HWSCommon
Imports System.ComponentModel

''' <summary>
''' The private health fund memberships of a staff member (StaffDetails.HealthFunds). The
''' items are the same membership records patients have. A member that cancels a new edit is dropped.
''' </summary>
Public Class StaffHealthFundCollection
    Inherits BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As PatientHealthFund
        Get
            Return CType(List(index), PatientHealthFund)
        End Get
    End Property

    Public Sub add(ByVal item As PatientHealthFund)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As PatientHealthFund)
        List.Remove(item)
    End Sub

    ''' <summary>
    ''' Adding through add runs OnInsertComplete, so the blank membership returned here already has
    ''' its RemoveMe and PropertyChanged handlers attached.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New PatientHealthFund
        add(item)
        Return item
    End Function

    ''' <summary>
    ''' An item raising RemoveMe takes itself out of the list, and that removal then runs
    ''' OnRemoveComplete, which detaches both handlers.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, PatientHealthFund))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' The item's position is looked up when the event fires, so an edit to the third
        ' membership reports ItemChanged at index 2.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached only after the item is in the list, so propChangedHnd can find its
        ' index.
        AddHandler CType(value, PatientHealthFund).RemoveMe, AddressOf removemeHnd
        AddHandler CType(value, PatientHealthFund).PropertyChanged, AddressOf propChangedHnd
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Detaching here mirrors OnInsertComplete, so a removed membership no longer raises
        ' ItemChanged for this list.
        RemoveHandler CType(value, PatientHealthFund).RemoveMe, AddressOf removemeHnd
        RemoveHandler CType(value, PatientHealthFund).PropertyChanged, AddressOf propChangedHnd
        MyBase.OnRemoveComplete(index, value)
    End Sub
End Class
