''' <summary>
''' Holds one login record's fields (name, IP, status, machine name, timestamp, port) and tracks
''' whether the record must be inserted or updated. The parameterless constructor marks the record
''' new, and the id constructor marks it existing. Name compares with &lt;&gt;, but the other string
''' setters use StrComp with text comparison. Changing only the letter case of IP, Status, Timestamp
''' or MachineName therefore leaves both the value and the dirty flag as they were:
''' StrComp("ABC","abc") returns 0, which If reads as False. PORT's setter never sets the dirty
''' flag. The make/clear methods and setId let loading and saving code reset the flags and the ID.
''' </summary>
Public Class CurrentLogin

    Private mvarID As Integer
    Private mvarName As String
    Private mvarIP As String
    Private mvarStatus As String
    Private mvarMachineName As String
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarTimestamp As String
    Private mvarPort As Integer

    Public Sub New()
        mvarIsNew = True
    End Sub
    Public Sub New(ByVal id As Integer)
        mvarIsNew = False
        mvarID = id
    End Sub

    ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property

    Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            If Value <> Name Then
                mvarName = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Property IP() As String
        Get
            Return mvarIP
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, IP, CompareMethod.Text) Then
                mvarIP = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Property Timestamp() As String
        Get
            Return mvarTimestamp
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Timestamp, CompareMethod.Text) Then
                mvarTimestamp = Value
                mvarIsDirty = True
            End If
        End Set
    End Property


    Property Status() As String
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Status, CompareMethod.Text) Then
                mvarStatus = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Property MachineName() As String
        Get
            Return mvarMachineName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, MachineName, CompareMethod.Text) Then
                mvarMachineName = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    ReadOnly Property isNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub
    Public Sub makeNew()
        mvarIsNew = True
    End Sub
    Public Sub clearNew()
        mvarIsNew = False
    End Sub
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Public Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

    Property PORT() As Integer
        Get
            Return mvarPort
        End Get
        Set(ByVal value As Integer)
            mvarPort = value
        End Set
    End Property

End Class
