' Holds one roster slot as a bindable object. Each setter stores a new value only when it differs
' from the old one. It then marks the object dirty, both for saving and for the current edit, and
' raises the field's own event followed by PropertyChanged. The IEditableObject methods copy every
' field into a second set of fields at BeginEdit and copy them back on CancelEdit. EndEdit closes
' the edit with a single notification. Option Compare Text makes the StrComp checks in the string
' setters ignore case.
Option Compare Text

''' <summary>
''' One STAFF_ROSTER slot: the hours a staff member works on one week day, whether it can be
''' booked, and the colour it shows in. StaffRosterDBLayer loads and stores it.
''' </summary>
Public Class StaffRoster
    Implements System.ComponentModel.IEditableObject

    ''' <summary>
    ''' -1 marks an object with no stored key. The data layer replaces it through setID after an
    ''' insert, and the constructor that takes an id sets it directly.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarStaffID As Integer
    Private mvarStaffCode As String
    Private mvarWeekDay As String
    Private mvarTimeFrom As Date
    Private mvarTimeTo As Date
    Private mvarNotes As String
    Private mvarBook As Boolean
    Private mvarRosterColor As Color

    ''' <summary>
    ''' mvarIsDirty tells saveRoster that an update is needed and is cleared only by clearDirty or
    ''' RestoreState. mIsEditableDirty only decides whether EndEdit raises its notification.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Stays true until clearNew runs after an insert; saveRoster reads it through IsNew to choose
    ''' between insert and update.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    ''' <summary>
    ''' These fields form the snapshot SaveState takes at BeginEdit, one per live mvar field, and
    ''' RestoreState copies them back on CancelEdit.
    ''' </summary>
    Private mStaffID As Integer
    Private mStaffCode As String
    Private mWeekDay As String
    Private mTimeFrom As Date
    Private mTimeTo As Date
    Private mNotes As String
    Private mBook As Boolean
    Private mRosterColor As Color
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' While true, PropertyChanged is suppressed. SaveState sets it; EndEdit, RestoreState and a
    ''' cancelled new row clear it.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays true from construction until the first EndEdit, so cancelling the first edit of an
    ''' added row removes the row instead of restoring it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    Public Event StaffIDChanged As System.EventHandler
    Public Event StaffCodeChanged As System.EventHandler
    Public Event WeekDayChanged As System.EventHandler
    Public Event TimeFromChanged As System.EventHandler
    Public Event TimeToChanged As System.EventHandler
    Public Event NotesChanged As System.EventHandler
    Public Event BookChanged As System.EventHandler
    Public Event RosterColorChanged As System.EventHandler

    Protected Sub OnPropertyChanged( _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is held back so a bound grid does not refresh
        ' after every field. EndEdit raises one "All" notification instead. The per-field events
        ' still fire during the edit.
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

    Protected Sub OnStaffIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub
    Protected Sub OnStaffCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StaffCodeChanged(Me, e)
        OnPropertyChangedMethod("StaffCode")
    End Sub
    Protected Sub OnWeekDayChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent WeekDayChanged(Me, e)
        OnPropertyChangedMethod("WeekDay")
    End Sub
    Protected Sub OnTimeFromChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent TimeFromChanged(Me, e)
        OnPropertyChangedMethod("TimeFrom")
    End Sub
    Protected Sub OnTimeToChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent TimeToChanged(Me, e)
        OnPropertyChangedMethod("TimeTo")
    End Sub
    Protected Sub OnNotesChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub
    Protected Sub OnBookChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent BookChanged(Me, e)
        OnPropertyChangedMethod("Book")
    End Sub
    Protected Sub OnRosterColorChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RosterColorChanged(Me, e)
        OnPropertyChangedMethod("RosterColor")
    End Sub

    ''' <summary>
    ''' Callers can only read it. Only setID, the id constructor and RestoreState change it.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    Public Property StaffID() As Integer
        Get
            StaffID = mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            ' Assigning the current value does nothing: no dirty flag is set and no event is
            ' raised. Every setter below uses the same guard.
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property StaffCode() As String
        Get
            StaffCode = mvarStaffCode
        End Get
        Set(ByVal Value As String)
            ' StrComp under Option Compare Text ignores case and treats Nothing as an empty
            ' string. So changing "ab" to "AB", or Nothing to "", leaves the code unchanged, clean
            ' and silent.
            If StrComp(mvarStaffCode, Value) <> 0 Then
                mvarStaffCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property WeekDay() As String
        Get
            WeekDay = mvarWeekDay
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarWeekDay, Value) <> 0 Then
                mvarWeekDay = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeekDayChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property TimeFrom() As Date
        Get
            TimeFrom = mvarTimeFrom
        End Get
        Set(ByVal Value As Date)
            ' The comparison includes the date part, so the same clock time on another day counts
            ' as a change. This happens when setRosterDetails moves both times onto today.
            If mvarTimeFrom <> Value Then
                mvarTimeFrom = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTimeFromChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property TimeTo() As Date
        Get
            TimeTo = mvarTimeTo
        End Get
        Set(ByVal Value As Date)
            If mvarTimeTo <> Value Then
                mvarTimeTo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTimeToChanged(EventArgs.Empty)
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
    Public Property Book() As Boolean
        Get
            Book = mvarBook
        End Get
        Set(ByVal Value As Boolean)
            If mvarBook <> Value Then
                mvarBook = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBookChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RosterColor() As Color
        Get
            RosterColor = mvarRosterColor
        End Get
        Set(ByVal Value As Color)
            ' Color is a structure, so Object.Equals compares the two values rather than
            ' references.
            If Not Object.Equals(mvarRosterColor, Value) Then
                mvarRosterColor = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRosterColorChanged(EventArgs.Empty)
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

    ''' <summary>
    ''' Used by the data layer once the row has been stored and its key is known.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        mvarID = id
    End Sub

    ''' <summary>
    ''' Setting a property to a different value sets the flags again.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' saveRoster calls this once the insert has returned a key, so later saves take the update
    ''' path.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

#Region " IEditableObject "

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Grids may call BeginEdit more than once, so a repeated call keeps the first snapshot.
        If Not mIsEditing Then
            ' SaveState also sets mIsEditing, which from here on holds back PropertyChanged.
            SaveState()
            ' Resetting this here means EndEdit reports only changes made after the snapshot.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A row never confirmed by EndEdit asks its owner to drop it through RemoveMe.
            If mIsEditableNew Then
                ' The owning StaffRosters list handles RemoveMe by removing this object; no fields
                ' are restored in this case.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' Puts back every field, including the ID and the dirty and new flags, without
                ' raising any change events.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' This is cleared before the notification below, because OnPropertyChanged raises nothing
        ' while mIsEditing is true.
        mIsEditing = False
        ' From now on, CancelEdit restores the snapshot instead of asking for removal.
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' Setters also set mIsEditableDirty outside an edit, so an EndEdit without a BeginEdit
            ' still notifies after such a change.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mStaffID = mvarStaffID
        mStaffCode = mvarStaffCode
        mWeekDay = mvarWeekDay
        mTimeFrom = mvarTimeFrom
        mTimeTo = mvarTimeTo
        mNotes = mvarNotes
        mBook = mvarBook
        mRosterColor = mvarRosterColor
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        mvarID = mID
        mvarStaffID = mStaffID
        mvarStaffCode = mStaffCode
        mvarWeekDay = mWeekDay
        mvarTimeFrom = mTimeFrom
        mvarTimeTo = mTimeTo
        mvarNotes = mNotes
        mvarBook = mBook
        mvarRosterColor = mRosterColor
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub

#End Region

    ''' <summary>
    ''' Leaves ID at -1 and IsNew true, the state from which saveRoster inserts.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The data layer uses this for every row it reads, before setRosterDetails fills in the
    ''' fields.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.New()
        ' An object built with its key is a stored row, so a save updates it.
        mvarID = id
        mvarIsNew = False
    End Sub

End Class
