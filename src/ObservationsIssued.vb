' Holds one issued observation as three plain fields: a request ID, an observation master ID and a
' name. It also serves as a search provider for its own type.
Option Explicit On
Imports HWSCommon

Public Class ObservationsIssued
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Both IDs start at -1 and keep that value until a caller assigns one.
    ''' </summary>
    Private mvarRequestID As Integer = -1  '//local copy
    Private mvarObservationMasterID As Integer = -1  '//local copy
    Private mvarObservationName As String

    Public Property RequestID() As Integer
        Get
            Return mvarRequestID
        End Get
        Set(ByVal Value As Integer)
            mvarRequestID = Value
        End Set
    End Property

    Public Property ObservationMasterID() As Integer
        Get
            Return mvarObservationMasterID
        End Get
        Set(ByVal Value As Integer)
            mvarObservationMasterID = Value
        End Set
    End Property

    Public Property ObservationName() As String
        Get
            Return mvarObservationName
        End Get
        Set(ByVal Value As String)
            mvarObservationName = Value
        End Set
    End Property
    ''' <summary>
    ''' typ is never read. Every call returns a new ObservationsIssuedDBLayer, whatever type is
    ''' passed.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New ObservationsIssuedDBLayer
    End Function
End Class
