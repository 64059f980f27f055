' Typed list of ObservationsIssued built on HWSCommon.BindingListAdapter, which casts the inner
' List's entries back to ObservationsIssued.
Option Explicit On 
Imports System

Public Class ObservationsIssuedCollection
    Inherits HWSCommon.BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As ObservationsIssued
        Get
            Return CType(List.Item(index), ObservationsIssued)
        End Get
    End Property

    ''' <summary>
    ''' Appends a fresh ObservationsIssued with both IDs at -1 and returns it for the caller to fill
    ''' in.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New ObservationsIssued
        List.Add(item)
        Return item
    End Function

    Public Sub Add(ByVal item As ObservationsIssued)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As ObservationsIssued)
        List.Remove(item)
    End Sub

End Class
