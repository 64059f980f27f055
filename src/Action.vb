' Holds one action's data (parent, staff, name, notes, date, time, type and staff name) as a
' bindable object that tracks changes and supports IEditableObject. Each setter writes the current
' field, sets both the lasting dirty flag and the per-edit flag, then raises its own Changed event
' and PropertyChanged. BeginEdit copies the current fields into a second set of variables and
' mutes PropertyChanged. EndEdit unmutes it and sends one "All" notice if anything changed, while
' CancelEdit either restores the copy or raises RemoveMe for an object never committed. Option
' Compare Text makes the StrComp checks in the string setters ignore case.
Option Compare Text

Public Class Action
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' These are the current values the public properties return; the m-prefixed fields further
    ''' down only hold the BeginEdit copy of them.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParentID As Integer
    Private mvarStaffID As Integer
    Private mvarName As String
    Private mvarNotes As String
    Private mvarActionDate As Date
    Private mvarActionTime As Date
    Private mvarActionType As String
    Private mvarStaffName As String

    ''' <summary>
    ''' Any setter that changes a value sets this, and only clearDirty resets it, so it lasts across
    ''' edit sessions, unlike mIsEditableDirty.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True for every instance and only clearNew turns it off; it is separate from
    ''' mIsEditableNew, which EndEdit clears.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    Private mParentID As Integer
    Private mStaffID As Integer
    Private mName As String
    Private mNotes As String
    Private mActionDate As Date
    Private mActionTime As Date
    Private mActionType As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mStaffName As String
    ''' <summary>
    ''' True from SaveState until EndEdit or a cancel; while it is True, OnPropertyChanged drops
    ''' notifications.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, so cancelling the very first edit raises RemoveMe
    ''' instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event IDChanged As System.EventHandler
    Public Event ParentIDChanged As System.EventHandler
    Public Event StaffIDChanged As System.EventHandler
    Public Event NameChanged As System.EventHandler
    Public Event NotesChanged As System.EventHandler
    Public Event ActionDateChanged As System.EventHandler
    Public Event ActionTimeChanged As System.EventHandler
    Public Event ActionTypeChanged As System.EventHandler
    Public Event StaffNameChanged As System.EventHandler

    Protected Sub OnPropertyChanged( _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only PropertyChanged is muted during an edit; the per-property events such as
        ' NameChanged still fire from the On...Changed methods.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe( _
            ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub OnIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnParentIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ParentIDChanged(Me, e)
        OnPropertyChangedMethod("ParentID")
    End Sub
    Protected Sub OnStaffIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub
    Protected Sub OnNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub
    Protected Sub OnNotesChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub
    Protected Sub OnActionDateChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionDateChanged(Me, e)
        OnPropertyChangedMethod("ActionDate")
    End Sub
    Protected Sub OnActionTimeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionTimeChanged(Me, e)
        OnPropertyChangedMethod("ActionTime")
    End Sub
    Protected Sub OnActionTypeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionTypeChanged(Me, e)
        OnPropertyChangedMethod("ActionType")
    End Sub
    Protected Sub OnStaffNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StaffNameChanged(Me, e)
        OnPropertyChangedMethod("StaffName")
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' The dirty flags are set before the events are raised, so handlers already see
            ' IsDirty as True. Assigning the value the field already holds raises nothing.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ParentID() As Integer
        Get
            ParentID = mvarParentID
        End Get
        Set(ByVal Value As Integer)
            If mvarParentID <> Value Then
                mvarParentID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnParentIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property StaffID() As Integer
        Get
            StaffID = mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            ' Under Option Compare Text this comparison ignores case: changing Name from "abc" to
            ' "ABC" makes StrComp return 0, so the value is not stored and no event fires.
            If StrComp(mvarName, Value) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Notes() As String
        Get
            Notes = mvarNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNotes, Value) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ActionDate() As Date
        Get
            ActionDate = mvarActionDate
        End Get
        Set(ByVal Value As Date)
            ' CmpDateSame decides equality here, unlike ActionTime below, which compares the full
            ' Date with <>.
            If Not CmpDateSame(mvarActionDate, Value) Then
                mvarActionDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ActionTime() As Date
        Get
            ActionTime = mvarActionTime
        End Get
        Set(ByVal Value As Date)
            If mvarActionTime <> Value Then
                mvarActionTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ActionType() As String
        Get
            ActionType = mvarActionType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarActionType, Value) <> 0 Then
                mvarActionType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionTypeChanged(EventArgs.Empty)
            End If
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

    Public Property StaffName() As String
        Get
            StaffName = mvarStaffName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarStaffName, Value) <> 0 Then
                mvarStaffName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is Friend, so only code in this assembly can reset the dirty flag; mIsEditableDirty is
    ''' left untouched.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#Region " IEditableObject "

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an edit is ignored, so the first copy is the one a later
        ' CancelEdit restores.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Fields are not restored on this path; the object keeps the edited values and relies
            ' on RemoveMe listeners to discard it.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' Restoring writes the fields directly, so no Changed or PropertyChanged events
                ' report the rollback.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' This runs even when no edit is active; either way it ends the muting and makes any later
        ' cancel restore rather than remove.
        mIsEditing = False
        mIsEditableNew = False
        ' One notification named "All" replaces the per-property PropertyChanged calls that were
        ' muted during the edit.
        If mIsEditableDirty Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Setting the flag here is what starts the muting, and BeginEdit clears mIsEditableDirty
        ' only after this copy is taken.
        mIsEditing = True
        mID = mvarID
        mParentID = mvarParentID
        mStaffID = mvarStaffID
        mName = mvarName
        mNotes = mvarNotes
        mActionDate = mvarActionDate
        mActionTime = mvarActionTime
        mActionType = mvarActionType
        mStaffName = mvarStaffName
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarParentID = mParentID
        mvarStaffID = mStaffID
        mvarName = mName
        mvarNotes = mNotes
        mvarActionDate = mActionDate
        mvarActionTime = mActionTime
        mvarActionType = mActionType
        ' IsDirty and IsNew are restored as well, so a cancelled edit leaves them as they were at
        ' BeginEdit.
        mvarIsDirty = mIsDirty
        mvarStaffName = mStaffName
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub

#End Region

End Class
