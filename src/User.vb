' Holds a user's name, password, login flag and a bag of named settings stored in a Hashtable. The
' default Settings property forwards each read and write to that bag. Login compares a candidate
' password with Password and records a success in LoginStatus.
Option Explicit On 

Public Class User

#Region "Implementation"

    ''' <summary>
    ''' A Hashtable keyed by setting name. Reading a name that was never set gives Nothing rather
    ''' than an error, and setting an existing name overwrites its value.
    ''' </summary>
    Private Class UserProperty
        Private mvarProperties As New Hashtable

        Default Public Property Settings(ByVal pName As String) As Object
            Get
                Return mvarProperties.Item(pName)
            End Get
            Set(ByVal Value As Object)
                mvarProperties.Item(pName) = Value
            End Set
        End Property

        Public Sub New()
        End Sub
        Private Sub New(ByVal prop As Hashtable)
            mvarProperties = prop
        End Sub
        Public Shared Function getUserPropertyByUsername(ByVal uName As String) As UserProperty
            Return Nothing
        End Function
    End Class

#End Region

    Private mvarSettings As New UserProperty
    Private mvarUsername As String
    Private mvarPassword As String
    ''' <summary>
    ''' Starts False, and login is the only code that changes it.
    ''' </summary>
    Private mvarLoginStatus As Boolean = False

    Public Sub New()
    End Sub
    Public Sub New(ByVal uName As String)
        Username = uName
        mvarSettings = UserProperty.getUserPropertyByUsername(uName)
    End Sub

    Public ReadOnly Property LoginStatus() As Boolean
        Get
            Return mvarLoginStatus
        End Get
    End Property

    Public Property Username() As String
        Get
            Return mvarUsername
        End Get
        Set(ByVal Value As String)
            mvarUsername = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return mvarPassword
        End Get
        Set(ByVal Value As String)
            mvarPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the inner bag, so User("Theme") = x stores x under the key "Theme".
    ''' </summary>
    Default Public Property Settings(ByVal pName As String) As Object
        Get
            Return mvarSettings(pName)
        End Get
        Set(ByVal Value As Object)
            mvarSettings(pName) = Value
        End Set
    End Property

    ''' <summary>
    ''' A match sets LoginStatus to True. A mismatch returns False without touching LoginStatus, so
    ''' an earlier successful login stays recorded.
    ''' </summary>
    Public Function login(ByVal pWord As String) As Boolean
        If Password = pWord Then
            mvarLoginStatus = True
            Return True
        Else
            Return False
        End If
    End Function

End Class
