' Holds ExamHPS items and relays their events. Items entering the list through add or set get
' RemoveMe and PropertyChanged handlers, and items leaving or being replaced lose them. RemoveMe
' makes an item take itself out of the list, and a property change becomes an ItemChanged list
' notification at that item's index.
Imports HWSCommon

Public Class ExamHPSs
    Inherits BindingListAdapter
#Region " Public Properties "
    Public Sub Add(ByVal item As ExamHPS)
        Me.List.Add(item)
    End Sub
    Public Sub Remove(ByVal item As ExamHPS)
        Me.List.Remove(item)
    End Sub
    Default Public Overloads Property Item(ByVal index As Integer) As ExamHPS
        Get
            Return CType(Me.List(index), ExamHPS)
        End Get
        Set(ByVal Value As ExamHPS)
            Me.List(index) = Value
        End Set
    End Property
#End Region

#Region " Binding Implementation "
    ''' <summary>
    ''' Creates a blank ExamHPS and adds it through Add, so it is wired to the same handlers as any
    ''' other inserted item.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New ExamHPS
        Me.Add(item)
        Return item
    End Function

#End Region

#Region " Private Add Handlers,Remove Handlers,EventHandlers,Overrides "
    Private Sub addhandlers(ByVal item As ExamHPS)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As ExamHPS)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Me.Remove(CType(sender, ExamHPS))
    End Sub

    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' IndexOf gives the first position of the sender, so an item stored twice is always
        ' reported at its first index.
        MyBase.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub
    ' protected members overrides for hookup the event handlers
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, ExamHPS))
        MyBase.OnInsertComplete(index, value)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal Value As Object)
        removeHandlers(CType(Value, ExamHPS))
        MyBase.OnRemoveComplete(index, Value)
    End Sub

    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        ' The handlers move from the replaced item to the new one, so the old item can no longer
        ' remove entries or raise change notices here.
        removeHandlers(CType(oldValue, ExamHPS))
        addhandlers(CType(newValue, ExamHPS))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub
#End Region

End Class
