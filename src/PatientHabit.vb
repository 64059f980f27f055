''' <summary>
''' Holds one patient's smoking, alcohol and substance-use record as a bindable object that supports
''' a single level of undoable editing. Each setter that accepts a value writes the live mvar field
''' and sets both the persistence dirty flag and the edit-session dirty flag. It then calls an
''' On...Changed method that raises the property's own event followed by a PropertyChanged carrying
''' the property name. BeginEdit copies all live fields into the parallel m snapshot fields;
''' CancelEdit either copies them back or, for a record built without an ID, asks its owner through
''' RemoveMe to drop it; EndEdit closes the session and sends one PropertyChanged named "All" if
''' anything changed. The IsNew and isDirty flags are separate from the edit session and change only
''' through the constructors, setters, RestoreState and the small helper methods at the end.
''' </summary>
Public Class PatientHabit : Implements System.ComponentModel.IEditableObject

#Region " Class Member Declarations "
    ''' <summary>
    ''' Live values read and written by the public properties. The integer and decimal fields start
    ''' at -1, strings start as Nothing and dates at Date's default value, and a record keeps these
    ''' until a setter or a helper method changes them.
    ''' </summary>
    Private mvarHabitID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarSmokingFreq As String
    Private mvarSmokingHabit As String
    Private mvarSmokingNoInDay As Integer = -1
    Private mvarSmokingYearCommenced As String
    Private mvarSmokingAssessmentStg As String
    Private mvarSmokingLastQuitAttempt As Date
    Private mvarSmokingAbstinence As Decimal = -1
    Private mvarSmokingAbstinenceUnit As String
    Private mvarSmokingComment As String
    Private mvarAlcoholComment As String
    Private mvarAlchoholAssessDate As Date
    Private mvarAlcoholConsumption As String
    Private mvarAlcohol6Plus As String
    Private mvarAlcoholStdDrinks As Integer = -1
    Private mvarAlchoholConcerned As String
    Private mvarSmokingQuitDate As Date
    ''' <summary>
    ''' Persistence flags read through isDirty and IsNew. Setters raise mvarIsDirty; otherwise both
    ''' flags change only in the constructors, RestoreState and the helper methods at the end of the
    ''' class.
    ''' </summary>
    Private mvarIsDirty As Boolean
    Private mvarIsNew As Boolean
    Private mvarSubstanceAbuse As String

    ''' <summary>
    ''' Snapshot of every live field plus both persistence flags, written by SaveState when an edit
    ''' session opens. Only RestoreState reads these, so outside a session they simply hold whatever
    ''' the last snapshot left.
    ''' </summary>
    Private mHabitID As Integer
    Private mPatientID As Integer
    Private mSmokingFreq As String
    Private mSmokingHabit As String
    Private mSmokingNoInDay As Integer
    Private mSmokingYearCommenced As String
    Private mSmokingAssessmentStg As String
    Private mSmokingLastQuitAttempt As Date
    Private mSmokingAbstinence As Decimal
    Private mSmokingAbstinenceUnit As String
    Private mSmokingComment As String
    Private mAlcoholComment As String
    Private mAlchoholAssessDate As Date
    Private mAlcoholConsumption As String
    Private mAlcohol6Plus As String
    Private mAlcoholStdDrinks As Integer
    Private mAlchoholConcerned As String
    Private mSmokingQuitDate As Date
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Set by each setter that accepts a value and cleared by BeginEdit; EndEdit reads it to decide
    ''' whether to send the single "All" notification. Unlike mvarIsDirty it is not touched by
    ''' clearDirty or makeDirty.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mSubstanceAbuse As String

    ''' <summary>
    ''' There is no setter; the value comes from New(id) or setHabitID, and neither of those marks
    ''' the record dirty or raises an event.
    ''' </summary>
    Public ReadOnly Property HabitID() As Integer
        Get
            Return mvarHabitID
        End Get
    End Property

    Public Property SubstanceAbuse() As String
        Get
            Return mvarSubstanceAbuse
        End Get
        Set(ByVal Value As String)
            ' StrComp in text mode returns 0 for strings that differ only in case, and If treats 0
            ' as False, so changing "yes" to "Yes" stores nothing and raises nothing, while a
            ' result of -1 or 1 counts as True. Nothing and "" also compare equal, so replacing
            ' one with the other is ignored.
            If StrComp(mvarSubstanceAbuse, Value, CompareMethod.Text) Then
                mvarSubstanceAbuse = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSubstanceAbuseChanged(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A record built with no ID is new both for persistence (mvarIsNew) and for the edit session
    ''' (mIsEditableNew), so cancelling its first edit removes it instead of restoring it. HabitID
    ''' stays -1 until setHabitID is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mIsEditing = False
        mIsEditableNew = True
        mvarIsNew = True
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Builds a record for an existing ID. mvarIsDirty keeps its default False, and because
    ''' mIsEditableNew is False, CancelEdit restores the snapshot rather than raising RemoveMe.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        MyBase.New()
        mIsEditing = False
        mIsEditableNew = False
        Me.mvarHabitID = id
        mvarIsNew = False
    End Sub

    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            ' Integer setters compare with <>, so assigning the value already held is a no-op and
            ' neither dirty flag is raised.
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingFreq() As String
        Get
            Return mvarSmokingFreq
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingFreq, Value, CompareMethod.Text) Then
                mvarSmokingFreq = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingFreqChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingHabit() As String
        Get
            Return mvarSmokingHabit
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingHabit, Value, CompareMethod.Text) Then
                mvarSmokingHabit = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingHabitChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingNoInDay() As Integer
        Get
            Return mvarSmokingNoInDay
        End Get
        Set(ByVal Value As Integer)
            If mvarSmokingNoInDay <> Value Then
                mvarSmokingNoInDay = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingNoInDayChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingYearCommenced() As String
        Get
            Return mvarSmokingYearCommenced
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingYearCommenced, Value, CompareMethod.Text) Then
                mvarSmokingYearCommenced = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingYearCommencedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingAssessmentStg() As String
        Get
            Return mvarSmokingAssessmentStg
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingAssessmentStg, Value, CompareMethod.Text) Then
                mvarSmokingAssessmentStg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingAssessmentStgChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingLastQuitAttempt() As Date
        Get
            Return mvarSmokingLastQuitAttempt
        End Get
        Set(ByVal Value As Date)
            ' The date setters and the decimal setter have no equality check. Assigning the value
            ' already held still sets both dirty flags and raises both change events, so a binding
            ' that writes back an unchanged date makes the record dirty.
            mvarSmokingLastQuitAttempt = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSmokingLastQuitAttemptChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property SmokingAbstinence() As Decimal
        Get
            Return mvarSmokingAbstinence
        End Get
        Set(ByVal Value As Decimal)
            ' As with the dates, any assignment counts as a change: assigning 2.5 over 2.5 still
            ' sets both dirty flags and raises SmokingAbstinenceChanged.
            mvarSmokingAbstinence = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSmokingAbstinenceChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property SmokingAbstinenceUnit() As String
        Get
            Return mvarSmokingAbstinenceUnit
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingAbstinenceUnit, Value, CompareMethod.Text) Then
                mvarSmokingAbstinenceUnit = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingAbstinenceUnitChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingComment() As String
        Get
            Return mvarSmokingComment
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSmokingComment, Value, CompareMethod.Text) Then
                mvarSmokingComment = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSmokingCommentChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AlcoholComment() As String
        Get
            Return mvarAlcoholComment
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAlcoholComment, Value, CompareMethod.Text) Then
                mvarAlcoholComment = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAlcoholCommentChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AlchoholAssessDate() As Date
        Get
            Return mvarAlchoholAssessDate
        End Get
        Set(ByVal Value As Date)
            mvarAlchoholAssessDate = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnAlchoholAssessDateChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property AlcoholConsumption() As String
        Get
            Return mvarAlcoholConsumption
        End Get
        Set(ByVal Value As String)
            ' AlcoholConsumption and Alcohol6Plus use the <> operator instead of StrComp, so their
            ' comparison follows the Option Compare setting in force rather than always ignoring
            ' case. Under binary comparison, changing "no" to "No" counts as a change here but not
            ' in the StrComp setters.
            If mvarAlcoholConsumption <> Value Then
                mvarAlcoholConsumption = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAlcoholConsumptionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Alcohol6Plus() As String
        Get
            Return mvarAlcohol6Plus
        End Get
        Set(ByVal Value As String)
            If mvarAlcohol6Plus <> Value Then
                mvarAlcohol6Plus = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAlcohol6PlusChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AlcoholStdDrinks() As Integer
        Get
            Return mvarAlcoholStdDrinks
        End Get
        Set(ByVal Value As Integer)
            If mvarAlcoholStdDrinks <> Value Then
                mvarAlcoholStdDrinks = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAlcoholStdDrinksChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AlchoholConcerned() As String
        Get
            Return mvarAlchoholConcerned
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAlchoholConcerned, Value, CompareMethod.Text) Then
                mvarAlchoholConcerned = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAlchoholConcernedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SmokingQuitDate() As Date
        Get
            Return mvarSmokingQuitDate
        End Get
        Set(ByVal Value As Date)
            mvarSmokingQuitDate = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnSmokingQuitDateChanged(EventArgs.Empty)
        End Set
    End Property

#Region " Events "
    ''' <summary>
    ''' PropertyChanged carries the property name and is withheld while an edit session is open.
    ''' RemoveMe is raised only from CancelEdit, on a record that has not yet been through EndEdit.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As EventHandler

    ''' <summary>
    ''' One EventHandler per property, each raised by the matching On...Changed method. These are
    ''' not gated by the edit session, so their listeners see each change as it happens, even
    ''' between BeginEdit and EndEdit.
    ''' </summary>
    Public Event HabitIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event SmokingFreqChanged As EventHandler
    Public Event SmokingHabitChanged As EventHandler
    Public Event SmokingNoInDayChanged As EventHandler
    Public Event SmokingYearCommencedChanged As EventHandler
    Public Event SmokingAssessmentStgChanged As EventHandler
    Public Event SmokingLastQuitAttemptChanged As EventHandler
    Public Event SmokingAbstinenceChanged As EventHandler
    Public Event SmokingAbstinenceUnitChanged As EventHandler
    Public Event SmokingCommentChanged As EventHandler
    Public Event AlcoholCommentChanged As EventHandler
    Public Event AlchoholAssessDateChanged As EventHandler
    Public Event AlcoholConsumptionChanged As EventHandler
    Public Event Alcohol6PlusChanged As EventHandler
    Public Event AlcoholStdDrinksChanged As EventHandler
    Public Event AlchoholConcernedChanged As EventHandler
    Public Event SmokingQuitDateChanged As EventHandler
    Public Event SubstanceAbuseChanged As EventHandler
#End Region

    ''' <summary>
    ''' This is the only gate on PropertyChanged. While mIsEditing is True the notification is
    ''' dropped rather than queued, so EndEdit's "All" is what tells bound listeners about changes
    ''' made during the session.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' The names passed in match the public property names exactly, including the Alchohol
    ''' spelling, so a listener can map a notification back to its property by name.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each of these raises the property's own event first and PropertyChanged second, so a handler
    ''' on the specific event runs before the general one. Only the second notification is
    ''' suppressed during an edit session.
    ''' </summary>
    Protected Sub OnHabitIDChanged(ByVal e As EventArgs)
        RaiseEvent HabitIDChanged(Me, e)
        OnPropertyChangedMethod("HabitID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnSmokingFreqChanged(ByVal e As EventArgs)
        RaiseEvent SmokingFreqChanged(Me, e)
        OnPropertyChangedMethod("SmokingFreq")
    End Sub

    Protected Sub OnSmokingHabitChanged(ByVal e As EventArgs)
        RaiseEvent SmokingHabitChanged(Me, e)
        OnPropertyChangedMethod("SmokingHabit")
    End Sub

    Protected Sub OnSmokingNoInDayChanged(ByVal e As EventArgs)
        RaiseEvent SmokingNoInDayChanged(Me, e)
        OnPropertyChangedMethod("SmokingNoInDay")
    End Sub

    Protected Sub OnSmokingYearCommencedChanged(ByVal e As EventArgs)
        RaiseEvent SmokingYearCommencedChanged(Me, e)
        OnPropertyChangedMethod("SmokingYearCommenced")
    End Sub

    Protected Sub OnSmokingAssessmentStgChanged(ByVal e As EventArgs)
        RaiseEvent SmokingAssessmentStgChanged(Me, e)
        OnPropertyChangedMethod("SmokingAssessmentStg")
    End Sub

    Protected Sub OnSmokingLastQuitAttemptChanged(ByVal e As EventArgs)
        RaiseEvent SmokingLastQuitAttemptChanged(Me, e)
        OnPropertyChangedMethod("SmokingLastQuitAttempt")
    End Sub

    Protected Sub OnSmokingAbstinenceChanged(ByVal e As EventArgs)
        RaiseEvent SmokingAbstinenceChanged(Me, e)
        OnPropertyChangedMethod("SmokingAbstinence")
    End Sub

    Protected Sub OnSmokingAbstinenceUnitChanged(ByVal e As EventArgs)
        RaiseEvent SmokingAbstinenceUnitChanged(Me, e)
        OnPropertyChangedMethod("SmokingAbstinenceUnit")
    End Sub

    Protected Sub OnSmokingCommentChanged(ByVal e As EventArgs)
        RaiseEvent SmokingCommentChanged(Me, e)
        OnPropertyChangedMethod("SmokingComment")
    End Sub

    Protected Sub OnAlcoholCommentChanged(ByVal e As EventArgs)
        RaiseEvent AlcoholCommentChanged(Me, e)
        OnPropertyChangedMethod("AlcoholComment")
    End Sub

    Protected Sub OnAlchoholAssessDateChanged(ByVal e As EventArgs)
        RaiseEvent AlchoholAssessDateChanged(Me, e)
        OnPropertyChangedMethod("AlchoholAssessDate")
    End Sub

    Protected Sub OnAlcoholConsumptionChanged(ByVal e As EventArgs)
        RaiseEvent AlcoholConsumptionChanged(Me, e)
        OnPropertyChangedMethod("AlcoholConsumption")
    End Sub

    Protected Sub OnAlcohol6PlusChanged(ByVal e As EventArgs)
        RaiseEvent Alcohol6PlusChanged(Me, e)
        OnPropertyChangedMethod("Alcohol6Plus")
    End Sub

    Protected Sub OnAlcoholStdDrinksChanged(ByVal e As EventArgs)
        RaiseEvent AlcoholStdDrinksChanged(Me, e)
        OnPropertyChangedMethod("AlcoholStdDrinks")
    End Sub

    Protected Sub OnAlchoholConcernedChanged(ByVal e As EventArgs)
        RaiseEvent AlchoholConcernedChanged(Me, e)
        OnPropertyChangedMethod("AlchoholConcerned")
    End Sub

    Protected Sub OnSmokingQuitDateChanged(ByVal e As EventArgs)
        RaiseEvent SmokingQuitDateChanged(Me, e)
        OnPropertyChangedMethod("SmokingQuitDate")
    End Sub

    Protected Sub OnSubstanceAbuseChanged(ByVal e As EventArgs)
        RaiseEvent SubstanceAbuseChanged(Me, e)
        OnPropertyChangedMethod("SubstanceAbuse")
    End Sub

    ''' <summary>
    ''' Calls made while a session is already open do nothing, so the snapshot taken by the first
    ''' BeginEdit is the one CancelEdit restores. Clearing mIsEditableDirty after SaveState means
    ''' EndEdit reports only changes made within this session.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing outside a session. The restore path writes the fields directly and raises none
    ''' of the per-property events or PropertyChanged.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A new object that has never been through EndEdit is not restored. It asks its owner
            ' through RemoveMe to drop it, which is how a cancelled new grid row disappears.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' RestoreState also puts back mvarIsDirty and mvarIsNew as they were at BeginEdit.
                ' A cancelled edit of a clean record therefore leaves isDirty False again, and the
                ' session is closed.
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs whether or not a session is open and always clears mIsEditableNew, so after the first
    ''' EndEdit a cancel restores the snapshot instead of removing the record. mIsEditing is cleared
    ''' before the notification, so OnPropertyChanged lets it through.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty = True Then
            ' "All" is not a property of this class. It is sent once to stand for every change
            ' made during the session, because the per-property PropertyChanged calls were dropped
            ' while editing.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
    End Sub

    ''' <summary>
    ''' mIsEditing is True between SaveState and EndEdit, CancelEdit or RestoreState. mIsEditableNew
    ''' is True only for a record made with no ID and is cleared by the first EndEdit.
    ''' </summary>
    Private mIsEditing, mIsEditableNew As Boolean

    ''' <summary>
    ''' Sets mIsEditing first, then copies every live field, including HabitID and both persistence
    ''' flags. A field added to the class must be copied here and restored in RestoreState, or a
    ''' cancel will not undo changes to it.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True

        mHabitID = mvarHabitID
        mPatientID = mvarPatientID
        mSmokingFreq = mvarSmokingFreq
        mSmokingHabit = mvarSmokingHabit
        mSmokingNoInDay = mvarSmokingNoInDay
        mSmokingYearCommenced = mvarSmokingYearCommenced
        mSmokingAssessmentStg = mvarSmokingAssessmentStg
        mSmokingLastQuitAttempt = mvarSmokingLastQuitAttempt
        mSmokingAbstinence = mvarSmokingAbstinence
        mSmokingAbstinenceUnit = mvarSmokingAbstinenceUnit
        mSmokingComment = mvarSmokingComment
        mAlcoholComment = mvarAlcoholComment
        mAlchoholAssessDate = mvarAlchoholAssessDate
        mAlcoholConsumption = mvarAlcoholConsumption
        mAlcohol6Plus = mvarAlcohol6Plus
        mAlcoholStdDrinks = mvarAlcoholStdDrinks
        mAlchoholConcerned = mvarAlchoholConcerned
        mSmokingQuitDate = mvarSmokingQuitDate
        mSubstanceAbuse = mvarSubstanceAbuse
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Mirror of SaveState that also ends the session. It leaves mIsEditableDirty as it was, so
    ''' only the next BeginEdit resets that flag.
    ''' </summary>
    Private Sub RestoreState()
        mvarHabitID = mHabitID
        mvarPatientID = mPatientID
        mvarSmokingFreq = mSmokingFreq
        mvarSmokingHabit = mSmokingHabit
        mvarSmokingNoInDay = mSmokingNoInDay
        mvarSmokingYearCommenced = mSmokingYearCommenced
        mvarSmokingAssessmentStg = mSmokingAssessmentStg
        mvarSmokingLastQuitAttempt = mSmokingLastQuitAttempt
        mvarSmokingAbstinence = mSmokingAbstinence
        mvarSmokingAbstinenceUnit = mSmokingAbstinenceUnit
        mvarSmokingComment = mSmokingComment
        mvarAlcoholComment = mAlcoholComment
        mvarAlchoholAssessDate = mAlchoholAssessDate
        mvarAlcoholConsumption = mAlcoholConsumption
        mvarAlcohol6Plus = mAlcohol6Plus
        mvarAlcoholStdDrinks = mAlcoholStdDrinks
        mvarAlchoholConcerned = mAlchoholConcerned
        mvarSmokingQuitDate = mSmokingQuitDate
        mvarIsDirty = mIsDirty
        mvarSubstanceAbuse = mSubstanceAbuse
        mvarIsNew = mIsNew
        mIsEditing = False
    End Sub


    ''' <summary>
    ''' Sets the ID with no dirty flag and no event. If a session is open, a later CancelEdit puts
    ''' the snapshot ID back.
    ''' </summary>
    Public Sub setHabitID(ByVal id As Integer)
        mvarHabitID = id
    End Sub

    ''' <summary>
    ''' These four helpers change only the persistence flags and leave mIsEditableDirty, the events
    ''' and the edit session alone. For example, calling clearDirty mid-session makes isDirty False,
    ''' yet EndEdit may still send "All".
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    Public Sub makeNew()
        mvarIsNew = True
    End Sub

    ''' <summary>
    ''' True for a record from New() until clearNew, and False for one from New(id) until makeNew; a
    ''' cancelled edit can also restore it.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' Raised by any setter that accepts a value or by makeDirty, and lowered only by clearDirty or
    ''' by RestoreState putting back the BeginEdit value.
    ''' </summary>
    Public ReadOnly Property isDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

End Class
