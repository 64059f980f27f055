Option Compare Text

''' <summary>
''' One APPOINTMENT_RECALL row: a patient to be called back by a due date, with the actions taken
''' so far. AppRecallFactory loads and stores it.
''' </summary>
Public Class AppRecall
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Holds -1 until the row is stored and setID supplies the key, or until the New(id)
    ''' constructor sets it. No property setter ever changes it.
    ''' </summary>
    Private mvarID As Integer = -1
    ''' <summary>
    ''' Each mvar field below backs one public property. A setter writes it only when the new value
    ''' differs from the one held, and then marks both the object and any open edit as changed.
    ''' </summary>
    Private mvarAppID As Integer
    Private mvarName As String
    Private mvarReason As String
    Private mvarReminder As Boolean
    Private mvarRecurring As Boolean
    Private mvarRecallDays As Integer
    Private mvarRecallCreated As Date
    Private mvarRecallDue As Date
    Private mvarRecallPatientID As Integer
    Private mvarRecallVisitComplete As Boolean
    ''' <summary>
    ''' Active starts True, so a newly built recall counts as active before any value is assigned.
    ''' </summary>
    Private mvarActive As Boolean = True
    Private mvarIsDeleted As Boolean
    Private mvarIsUrgent As Boolean
    Private mvarDoctorID As Integer
    Private mvarDoctorCode As String
    Private mvarNumOfSMS As Integer
    Private mvarActioned As Boolean
    Private mvarActionedDate As Date
    Private mvarActionedStaff As String
    Private mvarComments As String
    Private mvarNoOfAction As Integer

    ''' <summary>
    ''' Set by every property setter that changes a value and cleared only through clearDirty.
    ''' SaveState and RestoreState carry it, so a cancelled edit also restores whether the object
    ''' was dirty beforehand.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A record starts as new until clearNew is called, which is expected after it has been stored.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Created with the object and never replaced, so callers may keep a reference to it. It is not
    ''' part of the SaveState snapshot, so changes to it survive CancelEdit.
    ''' </summary>
    Private mvarActions As New Actions
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    ''' <summary>
    ''' mAppID through mIsNew hold the snapshot taken by SaveState at BeginEdit. Only RestoreState
    ''' reads them back, so outside an open edit their values are stale.
    ''' </summary>
    Private mAppID As Integer
    Private mName As String
    Private mReason As String
    Private mReminder As Boolean
    Private mRecurring As Boolean
    Private mRecallDays As Integer
    Private mRecallCreated As Date
    Private mRecallDue As Date
    Private mRecallPatientID As Integer
    Private mRecallVisitComplete As Boolean
    Private mActive As Boolean
    Private mIsDeleted As Boolean
    Private mIsUrgent As Boolean
    Private mDoctorID As Integer
    Private mDoctorCode As String
    Private mNumOfSMS As Integer
    Private mActioned As Boolean
    Private mActionedDate As Date
    Private mActionedStaff As String
    Private mComments As String
    Private mNoOfAction As Integer
    ''' <summary>
    ''' The snapshot keeps the status flags as well as the data, so a cancelled edit cannot leave a
    ''' restored row marked dirty or new when it was not.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' True from SaveState until EndEdit, the removal branch of CancelEdit, or RestoreState. While
    ''' it is set, OnPropertyChanged holds back PropertyChanged and BeginEdit does not take a new
    ''' snapshot.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, which decides whether CancelEdit removes the row or
    ''' restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Raised once per changed field with the property name outside an edit, or once with the name
    ''' "All" from EndEdit when the edit changed something.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit for a row that has not yet gone through an EndEdit. The object
    ''' does nothing more itself, so the listener decides what removal means.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' There is one event per editable property, each raised by its On...Changed method before the
    ''' matching PropertyChanged notification.
    ''' </summary>
    Public Event AppIDChanged As System.EventHandler
    Public Event NameChanged As System.EventHandler
    Public Event ReasonChanged As System.EventHandler
    Public Event ReminderChanged As System.EventHandler
    Public Event RecurringChanged As System.EventHandler
    Public Event RecallDaysChanged As System.EventHandler
    Public Event RecallCreatedChanged As System.EventHandler
    Public Event RecallDueChanged As System.EventHandler
    Public Event RecallPatientIDChanged As System.EventHandler
    Public Event RecallVisitCompleteChanged As System.EventHandler
    Public Event ActiveChanged As System.EventHandler
    Public Event IsDeletedChanged As System.EventHandler
    Public Event IsUrgentChanged As System.EventHandler
    Public Event DoctorIDChanged As System.EventHandler
    Public Event DoctorCodeChanged As System.EventHandler
    Public Event NumOfSMSChanged As System.EventHandler
    Public Event ActionedChanged As System.EventHandler
    Public Event ActionedDateChanged As System.EventHandler
    Public Event ActionedStaffChanged As System.EventHandler
    Public Event CommentsChanged As System.EventHandler
    Public Event NoOfActionChanged As System.EventHandler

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
        ' Handlers run synchronously, so a listener that drops the row does so before CancelEdit
        ' clears mIsEditing.
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps the name in event args, so each On...Changed method passes only a string. That string
    ''' must match the property's own name for data binding to find it.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Every On...Changed method follows this pattern: the specific event first, then
    ''' PropertyChanged, which may be held back during an edit. Handlers of the specific event
    ''' therefore run even inside an edit.
    ''' </summary>
    Protected Sub OnAppIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppIDChanged(Me, e)
        OnPropertyChangedMethod("AppID")
    End Sub
    Protected Sub OnNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NameChanged(Me, e)
        OnPropertyChangedMethod("Name")
    End Sub
    Protected Sub OnReasonChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ReasonChanged(Me, e)
        OnPropertyChangedMethod("Reason")
    End Sub
    Protected Sub OnReminderChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ReminderChanged(Me, e)
        OnPropertyChangedMethod("Reminder")
    End Sub
    Protected Sub OnRecurringChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecurringChanged(Me, e)
        OnPropertyChangedMethod("Recurring")
    End Sub
    Protected Sub OnRecallDaysChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecallDaysChanged(Me, e)
        OnPropertyChangedMethod("RecallDays")
    End Sub
    Protected Sub OnRecallCreatedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecallCreatedChanged(Me, e)
        OnPropertyChangedMethod("RecallCreated")
    End Sub
    Protected Sub OnRecallDueChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecallDueChanged(Me, e)
        OnPropertyChangedMethod("RecallDue")
    End Sub
    Protected Sub OnRecallPatientIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecallPatientIDChanged(Me, e)
        OnPropertyChangedMethod("RecallPatientID")
    End Sub
    Protected Sub OnRecallVisitCompleteChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RecallVisitCompleteChanged(Me, e)
        OnPropertyChangedMethod("RecallVisitComplete")
    End Sub
    Protected Sub OnActiveChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActiveChanged(Me, e)
        OnPropertyChangedMethod("Active")
    End Sub
    Protected Sub OnIsDeletedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent IsDeletedChanged(Me, e)
        OnPropertyChangedMethod("IsDeleted")
    End Sub
    Protected Sub OnIsUrgentChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent IsUrgentChanged(Me, e)
        OnPropertyChangedMethod("IsUrgent")
    End Sub
    Protected Sub OnDoctorIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorIDChanged(Me, e)
        OnPropertyChangedMethod("DoctorID")
    End Sub
    Protected Sub OnDoctorCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorCodeChanged(Me, e)
        OnPropertyChangedMethod("DoctorCode")
    End Sub
    Protected Sub OnNumOfSMSChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NumOfSMSChanged(Me, e)
        OnPropertyChangedMethod("NumOfSMS")
    End Sub
    Protected Sub OnActionedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionedChanged(Me, e)
        OnPropertyChangedMethod("Actioned")
    End Sub
    Protected Sub OnActionedDateChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionedDateChanged(Me, e)
        OnPropertyChangedMethod("ActionedDate")
    End Sub
    Protected Sub OnActionedStaffChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ActionedStaffChanged(Me, e)
        OnPropertyChangedMethod("ActionedStaff")
    End Sub
    Protected Sub OnCommentsChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent CommentsChanged(Me, e)
        OnPropertyChangedMethod("Comments")
    End Sub
    Protected Sub OnNoOfActionChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NoOfActionChanged(Me, e)
        OnPropertyChangedMethod("NoOfAction")
    End Sub

    ''' <summary>
    ''' Read-only to callers. The key comes from setID or the New(id) constructor, and a row built
    ''' with New() reports -1.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    ''' <summary>
    ''' The setter compares with the held value and returns without effect when they match.
    ''' Assigning the same value twice raises no events and leaves IsDirty unchanged.
    ''' </summary>
    Public Property AppID() As Integer
        Get
            AppID = mvarAppID
        End Get
        Set(ByVal Value As Integer)
            If mvarAppID <> Value Then
                mvarAppID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            ' StrComp takes its mode from Option Compare Text here, so a change in letter case
            ' alone counts as equal. For example, setting "ABC" over "abc" keeps "abc", sets no
            ' flags and raises no events.
            If StrComp(mvarName, Value) <> 0 Then
                mvarName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Reason() As String
        Get
            Reason = mvarReason
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarReason, Value) <> 0 Then
                mvarReason = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReasonChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Reminder() As Boolean
        Get
            Reminder = mvarReminder
        End Get
        Set(ByVal Value As Boolean)
            If mvarReminder <> Value Then
                mvarReminder = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReminderChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Recurring() As Boolean
        Get
            Recurring = mvarRecurring
        End Get
        Set(ByVal Value As Boolean)
            If mvarRecurring <> Value Then
                mvarRecurring = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecurringChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted, including zero or a negative number. The setter does not relate it
    ''' to RecallCreated or RecallDue, so keeping those in step is up to the caller.
    ''' </summary>
    Public Property RecallDays() As Integer
        Get
            RecallDays = mvarRecallDays
        End Get
        Set(ByVal Value As Integer)
            If mvarRecallDays <> Value Then
                mvarRecallDays = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecallDaysChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RecallCreated() As Date
        Get
            RecallCreated = mvarRecallCreated
        End Get
        Set(ByVal Value As Date)
            ' The date setters decide whether a value changed through CmpDateSame rather than <>,
            ' so what counts as the same date is set by that helper.
            If Not CmpDateSame(mvarRecallCreated, Value) Then
                mvarRecallCreated = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecallCreatedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RecallDue() As Date
        Get
            RecallDue = mvarRecallDue
        End Get
        Set(ByVal Value As Date)
            If Not CmpDateSame(mvarRecallDue, Value) Then
                mvarRecallDue = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecallDueChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RecallPatientID() As Integer
        Get
            RecallPatientID = mvarRecallPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarRecallPatientID <> Value Then
                mvarRecallPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecallPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property RecallVisitComplete() As Boolean
        Get
            RecallVisitComplete = mvarRecallVisitComplete
        End Get
        Set(ByVal Value As Boolean)
            If mvarRecallVisitComplete <> Value Then
                mvarRecallVisitComplete = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecallVisitCompleteChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Active() As Boolean
        Get
            Active = mvarActive
        End Get
        Set(ByVal Value As Boolean)
            If mvarActive <> Value Then
                mvarActive = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting IsDeleted only marks the row and raises events. Nothing here removes it from any
    ''' list or store.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            IsDeleted = mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsDeleted <> Value Then
                mvarIsDeleted = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsDeletedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property IsUrgent() As Boolean
        Get
            IsUrgent = mvarIsUrgent
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsUrgent <> Value Then
                mvarIsUrgent = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsUrgentChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DoctorID() As Integer
        Get
            DoctorID = mvarDoctorID
        End Get
        Set(ByVal Value As Integer)
            If mvarDoctorID <> Value Then
                mvarDoctorID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' DoctorID and DoctorCode are separate fields, so setting one leaves the other unchanged.
    ''' </summary>
    Public Property DoctorCode() As String
        Get
            DoctorCode = mvarDoctorCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDoctorCode, Value) <> 0 Then
                mvarDoctorCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property NumOfSMS() As Integer
        Get
            NumOfSMS = mvarNumOfSMS
        End Get
        Set(ByVal Value As Integer)
            If mvarNumOfSMS <> Value Then
                mvarNumOfSMS = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNumOfSMSChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Actioned, ActionedDate and ActionedStaff are independent properties, so setting one does not
    ''' fill in the others.
    ''' </summary>
    Public Property Actioned() As Boolean
        Get
            Actioned = mvarActioned
        End Get
        Set(ByVal Value As Boolean)
            If mvarActioned <> Value Then
                mvarActioned = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ActionedDate() As Date
        Get
            ActionedDate = mvarActionedDate
        End Get
        Set(ByVal Value As Date)
            If Not CmpDateSame(mvarActionedDate, Value) Then
                mvarActionedDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionedDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ActionedStaff() As String
        Get
            ActionedStaff = mvarActionedStaff
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarActionedStaff, Value) <> 0 Then
                mvarActionedStaff = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActionedStaffChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Comments() As String
        Get
            Comments = mvarComments
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarComments, Value) <> 0 Then
                mvarComments = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCommentsChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A plain stored count that is not derived from the Actions collection. The two can differ
    ''' unless the caller keeps them in step.
    ''' </summary>
    Public Property NoOfAction() As Integer
        Get
            NoOfAction = mvarNoOfAction
        End Get
        Set(ByVal Value As Integer)
            If mvarNoOfAction <> Value Then
                mvarNoOfAction = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNoOfActionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True for a row built with New() until clearNew runs. The New(id) constructor starts it at
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    ''' <summary>
    ''' Reflects changes since the last clearDirty, including those made inside an edit that was
    ''' later ended. A cancel of a confirmed row brings back the value held at BeginEdit.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    ''' <summary>
    ''' Used by the data layer once the row has been stored and its key is known.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        ' Writes the key directly, raising no event and leaving IsDirty and IsNew as they are.
        ' Those flags change only through clearDirty, clearNew and RestoreState.
        mvarID = id
    End Sub

    ''' <summary>
    ''' Setting a property to a different value sets the flags again.
    ''' </summary>
    Friend Sub clearDirty()
        ' Does not reset mIsEditableDirty, so an open edit still raises its "All" notification at
        ' EndEdit.
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        ' Only RestoreState can set the flag back to True, and only when its snapshot was taken
        ' while the row was still new.
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' The actions taken on this recall, filled by ActionDBLayer.GetByRecallID when it is loaded.
    ''' </summary>
    Public ReadOnly Property Actions() As Actions
        Get
            Return mvarActions
        End Get
    End Property

    ''' <summary>
    ''' Returns a new AppRecallFactory when the requested type is this object's runtime type or
    ''' derives from it, and Nothing for any other type. A fresh factory is built on each call.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Or evaluates both sides, so IsSubclassOf runs even when the types already match. The
        ' result is the same either way.
        If typ.Equals(Me.GetType) Or typ.IsSubclassOf(Me.GetType) Then
            Return New AppRecallFactory()
        Else
            Return Nothing
        End If
    End Function

#Region " IEditableObject "

    ''' <summary>
    ''' Takes the snapshot and then clears mIsEditableDirty, so EndEdit raises its notification only
    ''' for changes made during this edit.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Grids may call BeginEdit more than once, so a repeated call keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Outside an open edit this does nothing. Inside one, a row already confirmed by EndEdit
    ''' returns to its snapshot through RestoreState, which writes the fields directly and raises no
    ''' change events.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' A row never confirmed by EndEdit asks its owner to drop it through RemoveMe.
            If mIsEditableNew Then
                ' The field values are left as they are on this branch. Only the event is raised
                ' and the edit is closed.
                OnRemoveMe(New System.EventArgs)
                ' Cleared here because RestoreState, which would otherwise end the edit, is not
                ' called on this branch.
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works even without a prior BeginEdit. It then only clears the flags, and raises "All" if a
    ''' setter ran since the last BeginEdit or EndEdit.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        ' From here on CancelEdit restores fields instead of asking for removal, even for a row
        ' that IsNew still reports as unstored.
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' Raised after mIsEditing is cleared, because OnPropertyChanged would otherwise drop
            ' it. "All" is passed as a name and is not a property of this class.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Sets mIsEditing first, then copies every mvar data field and both status flags. A new field
    ''' must be added both here and in RestoreState, or a cancel will not undo it.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mAppID = mvarAppID
        mName = mvarName
        mReason = mvarReason
        mReminder = mvarReminder
        mRecurring = mvarRecurring
        mRecallDays = mvarRecallDays
        mRecallCreated = mvarRecallCreated
        mRecallDue = mvarRecallDue
        mRecallPatientID = mvarRecallPatientID
        mRecallVisitComplete = mvarRecallVisitComplete
        mActive = mvarActive
        mIsDeleted = mvarIsDeleted
        mIsUrgent = mvarIsUrgent
        mDoctorID = mvarDoctorID
        mDoctorCode = mvarDoctorCode
        mNumOfSMS = mvarNumOfSMS
        mActioned = mvarActioned
        mActionedDate = mvarActionedDate
        mActionedStaff = mvarActionedStaff
        mComments = mvarComments
        mNoOfAction = mvarNoOfAction
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' mvarID is restored too, so a cancel also undoes a setID call made during an open edit.
        mvarID = mID
        mvarAppID = mAppID
        mvarName = mName
        mvarReason = mReason
        mvarReminder = mReminder
        mvarRecurring = mRecurring
        mvarRecallDays = mRecallDays
        mvarRecallCreated = mRecallCreated
        mvarRecallDue = mRecallDue
        mvarRecallPatientID = mRecallPatientID
        mvarRecallVisitComplete = mRecallVisitComplete
        mvarActive = mActive
        mvarIsDeleted = mIsDeleted
        mvarIsUrgent = mIsUrgent
        mvarDoctorID = mDoctorID
        mvarDoctorCode = mDoctorCode
        mvarNumOfSMS = mNumOfSMS
        mvarActioned = mActioned
        mvarActionedDate = mActionedDate
        mvarActionedStaff = mActionedStaff
        mvarComments = mComments
        mvarNoOfAction = mNoOfAction
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' No events fire during the restore, so bound views learn of the reverted values only if
        ' they refresh on their own.
        mIsEditing = False
    End Sub

#End Region

    ''' <summary>
    ''' Leaves the row new, with ID -1, Active True and every other field at its type default.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' All other fields keep their defaults for the caller to fill in. Those setter calls mark the
    ''' object dirty unless clearDirty follows.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        Me.New()
        ' An object built with its key is a stored row, so a save updates it.
        mvarID = id
        mvarIsNew = False
    End Sub

End Class
