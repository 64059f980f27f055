' Pairs a login ID with a staff code for one share of a query; two shares count as equal when
' their login IDs match.
Option Strict On
Public Class QueryShares

    Private mvarLoginId As Integer
    Private mvarStaffCode As String

    Public Sub New()

    End Sub
    Public Sub New(ByVal loginID As Integer, ByVal staffcode As String)
        mvarLoginId = loginID
        mvarStaffCode = staffcode
    End Sub

    Public Property LoginId() As Integer
        Get
            Return mvarLoginId
        End Get
        Set(ByVal Value As Integer)
            mvarLoginId = Value
        End Set
    End Property
    Public Property StaffCode() As String
        Get
            Return mvarStaffCode
        End Get
        Set(ByVal Value As String)
            mvarStaffCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Only LoginId is compared, so list lookups such as Contains treat shares with the same login
    ''' but different staff codes as equal.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Equals = False
        If TypeOf (obj) Is QueryShares Then
            With CType(obj, QueryShares)
                Equals = (Me.LoginId = .LoginId)
            End With
        End If

    End Function

End Class
