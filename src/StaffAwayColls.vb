' Pairs one staff member's StaffDetails with that member's StaffAwayCollection, and Save inserts
' new absences using the id and Key of this AwayStaff. StaffCode and StaffName read straight
' through AwayStaff, so both throw if it has not been set.
Option Explicit On 
Public Class StaffAwayColls

    Private _awayStaff As StaffDetails
    Private _awayColl As StaffAwayCollection

    Public Property AwayCollection() As StaffAwayCollection
        Get
            Return _awayColl
        End Get
        Set(ByVal Value As StaffAwayCollection)
            _awayColl = Value
        End Set
    End Property
    Public Property AwayStaff() As StaffDetails
        Get
            Return _awayStaff
        End Get
        Set(ByVal Value As StaffDetails)
            _awayStaff = Value
        End Set
    End Property

    Public ReadOnly Property StaffCode() As String
        Get
            Return AwayStaff.Key
        End Get
    End Property
    Public ReadOnly Property StaffName() As String
        Get
            Return AwayStaff.StaffName
        End Get
    End Property

End Class
