Imports HWSCommon
Imports HWSCommon.strFunctions
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Project	 : AllDataObjects
''' Class	 : Measurement
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class hold a collection of Measurement objects
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' 	9/3/2005	Created
''' </history>
''' -----------------------------------------------------------------------------
Public Class Measurements :  Inherits BindingListAdapter

    ''' <summary>
    ''' Adds go through List so that OnInsertComplete runs and hooks the item's events.
    ''' </summary>
    Public Sub Add(ByVal item As Measurement)
        List.Add(item)
    End Sub

    ''' <summary>
    ''' Removal goes through List so that OnRemoveComplete runs and unhooks the item.
    ''' </summary>
    Public Sub Remove(ByVal item As Measurement)
        List.Remove(item)
    End Sub
    Default Shadows Property Item(ByVal index As Integer) As Measurement
        Get
            Return CType(List(index), Measurement)
        End Get
        Set(ByVal Value As Measurement)
            Dim oldItem As Measurement = CType(List(index), Measurement)
            List(index) = Value
            removeHandlers(oldItem)
            If Value IsNot Nothing Then addhandlers(Value)
        End Set
    End Property

    ''' <summary>
    ''' Called when a bound screen asks for a new row. The new Measurement is appended and
    ''' hooked before it is returned.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New Measurement
        Add(item)
        Return item
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Add Handlers
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub addhandlers(ByVal item As Measurement)
        ' Pairs with removeHandlers. Both must name the same events and handlers, or removed
        ' items keep calling into this list.
        AddHandler CType(item, Measurement).RemoveMe, AddressOf removemeHnd
        AddHandler CType(item, Measurement).PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Remove handlers
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub removeHandlers(ByVal item As Measurement)
        RemoveHandler CType(item, Measurement).RemoveMe, AddressOf removemeHnd
        RemoveHandler CType(item, Measurement).PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Remove Me handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        ' An item that raises RemoveMe takes itself out of the list, which also unhooks it
        ' through OnRemoveComplete.
        Remove(CType(sender, Measurement))
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Propert changed handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Turns an item's property change into an ItemChanged notice at the item's current
        ' position, so a bound screen refreshes that row. Unlike MedicalHistories, this list
        ' keeps no dirty flag.
        MyBase.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

#Region "Protected Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle OnInsert
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' The item is hooked before the base insert notice runs, so its changes are already
        ' followed when bound screens learn of the new row.
        addhandlers(CType(value, Measurement))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle OnDelete
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	9/3/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' The item is unhooked here, so a removed item's later changes or RemoveMe calls reach
        ' this list no more.
        removeHandlers(CType(value, Measurement))
        MyBase.OnRemoveComplete(index, value)
    End Sub

#End Region


End Class
