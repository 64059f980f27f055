' Holds one practice room's ID, upper-cased name, code and deleted flag, and tracks whether it is
' new or changed so a save layer can choose between insert and update. Each setter stores a value
' only when it really changes, then marks the room dirty and reports the property by name. Between
' BeginEdit and EndEdit those reports are held back and the current fields are copied to a
' snapshot; EndEdit then sends a single "All" notice if anything changed. CancelEdit either
' restores the snapshot or, for a room never committed by EndEdit, raises RemoveMe so its owner
' can drop it.
Imports System.ComponentModel

Public Class PracticeRoom : Implements IEditableObject
    Private Shared mvarCompareType As CompareMethod = CompareMethod.Text

    Private mvarID As Integer
    Private mvarName As String
    Private mvarCode As String
    Private mvarIsDeleted As Boolean
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean

    ''' <summary>
    ''' Snapshot of the mvar fields, taken by saveState and copied back by restoreState on
    ''' CancelEdit.
    ''' </summary>
    Private mID As Integer
    Private mName As String
    Private mCode As String
    Private mIsDeleted As Boolean
    Private mIsNew As Boolean = True
    Private mIsDirty As Boolean

    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, so cancelling the first edit of a freshly added room
    ''' removes it instead of reverting it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    Private mIsEditableDirty As Boolean = False

    Private Shared Property CompareType() As CompareMethod
        Get
            CompareType = mvarCompareType
        End Get
        Set(ByVal Value As CompareMethod)
            mvarCompareType = Value
        End Set
    End Property
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property
    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property
    Public Property Name() As String
        Get
            Name = Trim(UCase(mvarName))
        End Get
        Set(ByVal Value As String)
            ' StrComp returns nonzero when the strings differ, which VB treats as True; under the
            ' default Text comparison "room a" equals a stored "ROOM A", so nothing is stored and
            ' no event fires.
            If StrComp(Name, Value, CompareType) Then
                mvarName = Trim(UCase(Value))
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPropertyChangedMethod("Name")
            End If
        End Set
    End Property

    Public Property Code() As String
        Get
            Code = mvarCode
        End Get
        Set(ByVal Value As String)
            ' Blank or whitespace-only codes, Nothing included, are ignored and the previous code
            ' is kept.
            If Trim(Value) <> "" Then
                If StrComp(Code, Value, CompareType) Then
                    mvarCode = Trim(UCase(Value))
                    mvarIsDirty = True
                    mIsEditableDirty = True
                    OnPropertyChangedMethod("Code")
                End If
            End If
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            IsDeleted = mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If Value <> IsDeleted Then
                mvarIsDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPropertyChangedMethod("IsDeleted")
            End If
        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler

    Public Event RemoveMe As EventHandler

    Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)

        RaiseEvent PropertyChanged(Me, e)

    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propName As String)
        ' While editing, single-property notices are suppressed; EndEdit replaces them with one
        ' "All" notice.
        If Not mIsEditing Then
            OnPropertyChanged(New PropertyChangedEventArgs(propName))
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)

        RaiseEvent RemoveMe(Me, e)

    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub setID(ByVal newId As Integer)
        If newId <> ID Then
            mvarID = newId
            mvarIsDirty = True
            mIsEditableDirty = True
            OnPropertyChangedMethod("ID")
        End If
    End Sub

#Region " Interface IEditableObject "

    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit

        ' A nested BeginEdit is ignored so the first snapshot survives.
        If Not mIsEditing Then
            saveState()
            mIsEditableDirty = False
        End If

    End Sub

    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit

        If mIsEditing Then
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else : restoreState()
            End If
        End If

    End Sub

    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit

        mIsEditing = False
        mIsEditableNew = False

        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False

    End Sub

    Private Sub saveState()
        mIsEditing = True

        mID = mvarID
        mName = mvarName
        mCode = mvarCode
        mIsDeleted = mvarIsDeleted
        mIsNew = mvarIsNew
        mIsDirty = mvarIsDirty
    End Sub
    ''' <summary>
    ''' Reverts the values without raising PropertyChanged.
    ''' </summary>
    Private Sub restoreState()
        mvarID = mID
        mvarName = mName
        mvarCode = mCode
        mvarIsDeleted = mIsDeleted
        mvarIsNew = mIsNew
        mvarIsDirty = mIsDirty

        mIsEditing = False
    End Sub
#End Region


End Class
