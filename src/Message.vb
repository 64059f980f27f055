''' <summary>
''' Holds one message with change tracking: each setter stores a new value and sets the dirty flag
''' only when it differs from the current one. The new flag tells whether the message already has a
''' stored ID. The parameterless constructor builds a new message and the ID constructor an existing
''' one. makeNew, clearNew and clearDirty let the caller reset the flags, for instance after saving.
''' </summary>
Public Class Message
    Dim mvarID As Integer 'local copy
    Dim mvarDate As Date 'local copy
    Dim mvarTime As Date 'local copy
    Dim mvarImportance As String 'local copy
    Dim mvarSubject As String 'local copy
    Dim mvarContent As String 'local copy
    Dim mvarReply As Boolean 'local copy
    Dim mvarReplyOf As Integer 'local copy
    Dim mvarMessageFrom As String 'local copy
    Dim mvarIsNew As Boolean = True
    Dim mvarIsDirty As Boolean = False
    ''' <summary>
    ''' Kept as the text of a Boolean; Nothing reads as False, so setting Deleted to False leaves
    ''' the field Nothing and the message clean.
    ''' </summary>
    Dim mvarDeleted As String
    ''' <summary>
    ''' -1 is the value before any patient is set.
    ''' </summary>
    Dim mvarPatientID As Integer = -1

    Public Sub New()
        MyBase.New()
        mvarIsNew = True
        mvarReply = False
        ' Nothing for a Date is its default value, the same as Date.MinValue.
        mvarDate = Nothing
        mvarTime = Nothing
    End Sub

    Public Sub New(ByVal id As Integer)
        MyBase.New()
        mvarIsNew = False
        mvarID = id
        mvarDate = Nothing
        mvarTime = Nothing
    End Sub

#Region " Properties "

    Public Property Deleted() As Boolean
        Get
            Deleted = mvarDeleted IsNot Nothing AndAlso CBool(mvarDeleted)
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Deleted Then mvarDeleted = CStr(Value) : mvarIsDirty = True
        End Set

    End Property

    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    Public Property MDate() As Date
        Get
            MDate = mvarDate
        End Get
        Set(ByVal Value As Date)
            If Value <> MDate Then mvarDate = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property MTime() As Date
        Get
            MTime = mvarTime
        End Get
        Set(ByVal Value As Date)
            If Value <> MTime Then mvarTime = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property Importance() As String
        Get
            Importance = mvarImportance
        End Get
        Set(ByVal Value As String)
            ' Text comparison ignores case, so a case-only change is neither stored nor counted as
            ' a change; StrComp also treats Nothing like an empty string, so setting "" on an
            ' unset field does nothing.
            If StrComp(Value, Importance, CompareMethod.Text) <> 0 Then mvarImportance = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property Subject() As String
        Get
            Subject = mvarSubject
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, Subject, CompareMethod.Text) <> 0 Then mvarSubject = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property Content() As String
        Get
            Content = mvarContent
        End Get
        Set(ByVal Value As String)
            ' Binary comparison here, so a case-only edit to the content is stored and marks the
            ' message dirty.
            If StrComp(Value, Content, CompareMethod.Binary) <> 0 Then mvarContent = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property MessageFrom() As String
        Get
            MessageFrom = mvarMessageFrom
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, MessageFrom, CompareMethod.Text) <> 0 Then mvarMessageFrom = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property ReplyOf() As Integer
        Get
            ReplyOf = mvarReplyOf
        End Get
        Set(ByVal Value As Integer)
            If Value <> ReplyOf Then mvarReplyOf = Value : mvarIsDirty = True
        End Set
    End Property

    Public Property Reply() As Boolean
        Get
            Reply = mvarReply
        End Get
        Set(ByVal Value As Boolean)
            If Value <> Reply Then mvarReply = Value : mvarIsDirty = True
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    Public ReadOnly Property isDirty() As Boolean
        Get
            isDirty = mvarIsDirty
        End Get
    End Property

    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If Value <> mvarPatientID Then mvarPatientID = Value : mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Sets the ID without touching the new or dirty flags, so callers clear those separately.
    ''' </summary>
    Friend Sub setId(ByVal id As Integer)
        mvarID = id
    End Sub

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
#End Region

End Class
