''' <summary>
''' Holds one autofill entry: a shortcut, plain and formatted content, owner details and a share
''' flag. Each setter raises the dirty flag only when the value really changes. The persistence
''' layer reads SetDirty to decide whether to write, and it clears the flag after loading or saving.
''' Changing Shortcut stores the value trimmed and uppercased, then raises ShortcutChanged with the
''' old and new values. The containing collection uses that event to keep its shortcut index
''' current.
''' </summary>
Public Class AutoFill

#Region " Declarations "

    Private _id As Integer
    Private _contentText As String
    Private _contentFormat As String
    Private _isShare As Boolean
    Private _shortcut As String
    Private _ownerid As Integer
    Private _ownerCode As String
    Private _isdirty As Boolean
    Private Const RTFHEADER = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset2 Symbol;}{\f1\fnil MS Sans Serif;}{\f2\fswiss\fcharset2 Symbol;}{\f3\fmodern\fprq1\fcharset0 MS Sans Serif;}}"
    Private Const RTFFOOTER = "}"

#End Region

#Region " Constructor "

    Public Sub New()
    End Sub

#End Region

#Region " Events "

    Public Event ShortcutChanged(ByVal sender As Object, ByVal oldvalue As String, ByVal newvalue As String)
    Protected Sub OnShortcutChanged(ByVal oldvalue As String, ByVal newvalue As String)
        RaiseEvent ShortcutChanged(Me, oldvalue, newvalue)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' True for an unsaved entry, for an admin, or when the current staff ID equals OwnerID; false
    ''' only when all three fail.
    ''' </summary>
    Public ReadOnly Property IsOwner() As Boolean
        Get
            If Not IsNew AndAlso mv_staff.ID <> OwnerID AndAlso Not IsAdmin Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Property IsShare() As Boolean
        Get
            Return _isShare
        End Get
        Set(ByVal Value As Boolean)
            If _isShare <> Value Then
                _isShare = Value
                SetDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' An ID of zero or less means the entry has not been stored yet, and Save uses this to choose
    ''' insert over update.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return _id <= 0
        End Get
    End Property

    Public Property SetDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            _isdirty = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            If _id <> Value Then
                _id = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property ContentText() As String
        Get
            Return _contentText
        End Get
        Set(ByVal Value As String)
            ' StrComp gives nonzero only when the strings differ. With CompareMethod.Binary a change
            ' in letter case alone also counts and marks the entry dirty.
            If StrComp(_contentText, Value, CompareMethod.Binary) Then
                _contentText = Value
                SetDirty = True
            End If
        End Set
    End Property

    'This is a read onyl property.
    'DO NOT CHANGE TO A R/W PROPERTY.
    Public ReadOnly Property ContentFormatLessRTFHeader() As String
        Get
            ' Nothing yields an empty string. Otherwise only NUL characters at the start and end
            ' are trimmed, so everything in between is returned as stored.
            If ContentFormat Is Nothing Then
                Return ""
            End If
            Return ContentFormat.TrimStart(Chr(0)).TrimEnd(Chr(0))
        End Get
    End Property

    Public Property ContentFormat() As String
        Get
            Return _contentFormat
        End Get
        Set(ByVal Value As String)
            If StrComp(_contentFormat, Value, CompareMethod.Binary) Then
                _contentFormat = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property OwnerID() As Integer
        Get
            Return _ownerid
        End Get
        Set(ByVal Value As Integer)
            If _ownerid <> Value Then
                _ownerid = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property OwnerCode() As String
        Get
            Return _ownerCode
        End Get
        Set(ByVal Value As String)
            ' Text comparison ignores case, so changing only the case of the owner code keeps the
            ' old value and leaves the dirty flag alone.
            If StrComp(_ownerCode, Value, CompareMethod.Text) Then
                _ownerCode = Value
                SetDirty = True
            End If
        End Set
    End Property

    Public Property Shortcut() As String
        Get
            Return _shortcut
        End Get
        Set(ByVal Value As String)
            ' Nothing becomes an empty string before the comparison. Text comparison ignores
            ' letter case, so assigning "abc" over a stored "ABC" changes nothing and raises no
            ' event.
            If Value Is Nothing Then Value = ""
            If StrComp(_shortcut, Value, CompareMethod.Text) Then
                ' The previous value is kept for the event, which fires after the field already
                ' holds the new one, so handlers must use oldvalue to find the old index key.
                Dim current As String = _shortcut
                _shortcut = Trim(UCase(Value))
                SetDirty = True 'yes it is
                'need to slug the shortcut into a hashtable
                'this allows for us to find the object by shortcut easy
                'when the shortcut is changed we need to remove from
                'the index.
                OnShortcutChanged(current, _shortcut)
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Copies each field through the destination's setters, so dest runs its own change checks and
    ''' raises its own ShortcutChanged. SetDirty is copied before Shortcut, so a differing shortcut
    ''' leaves dest dirty even when the source is clean. Any exception, such as a Nothing dest,
    ''' returns False and may leave a partial copy.
    ''' </summary>
    Function CopyTo(ByVal dest As AutoFill) As Boolean
        Try
            With Me
                dest.ContentFormat = .ContentFormat
                dest.ContentText = .ContentText
                dest.ID = .ID
                dest.IsShare = .IsShare
                dest.OwnerCode = .OwnerCode
                dest.OwnerID = .OwnerID
                dest.SetDirty = .SetDirty
                dest.Shortcut = .Shortcut
            End With
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
