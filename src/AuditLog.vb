''' <summary>
''' Holds one row of the AUDIT_LOG table as AuditLogDB.SetData fills it: login name, log time, event
''' code, three text values, an optional date and a flag. LogType is not stored text. It is worked
''' out on each read from LogTypeCode: ON gives "Logon", OF "Logoff", PR "Password Error", PN "Pin
''' Used" and LK "Lock". PH gives "Password Changed", or "Password Changed By: " followed by Val1
''' when Val1 has text, so a PH row with Val1 "admin" reads "Password Changed By: admin". Any other
''' code, including Nothing, yields an empty string. These are the same two-letter codes that
''' AuditLogDB writes and queries.
''' </summary>
Public Class AuditLog

    Private _Name As String
    Private _LogTime As Date
    Private _Val1, _Val2, _Val3 As String
    Private _LogTypeCode, _LogType As String
    Private _DT As Date?

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property LogTime() As Date
        Get
            Return _LogTime
        End Get
        Set(ByVal Value As Date)
            _LogTime = Value
        End Set
    End Property


    Public Property LogTypeCode() As String
        Get
            Return _LogTypeCode
        End Get
        Set(ByVal Value As String)
            _LogTypeCode = Value
        End Set
    End Property

    Public Property LogType() As String
        Get
            If _LogTypeCode = "ON" Then
                Return "Logon"
            ElseIf _LogTypeCode = "OF" Then
                Return "Logoff"
            ElseIf _LogTypeCode = "PR" Then
                Return "Password Error"
            ElseIf _LogTypeCode = "PH" Then
                If Not String.IsNullOrEmpty(Val1) Then
                    Return "Password Changed By: " + Val1
                Else
                    Return "Password Changed"
                End If

            ElseIf _LogTypeCode = "PN" Then
                Return "Pin Used"
            ElseIf _LogTypeCode = "LK" Then
                Return "Lock"
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            _LogType = value
        End Set
    End Property

    Public Property Val1() As String
        Get
            Return _Val1
        End Get
        Set(ByVal Value As String)
            _Val1 = Value
        End Set
    End Property

    Public Property Val2() As String
        Get
            Return _Val2
        End Get
        Set(ByVal Value As String)
            _Val2 = Value
        End Set
    End Property


    Public Property Val3() As String
        Get
            Return _Val3
        End Get
        Set(ByVal Value As String)
            _Val3 = Value
        End Set
    End Property


    Public Property DT() As Date?
        Get
            Return _DT
        End Get
        Set(ByVal Value As Date?)
            _DT = Value
        End Set
    End Property

    Private _Val As Boolean
    Public Property Val() As Boolean
        Get
            Return _Val
        End Get
        Set(ByVal value As Boolean)
            _Val = value
        End Set
    End Property
End Class
