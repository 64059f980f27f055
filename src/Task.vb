' Holds one task in memory: its status, owner, acceptance, reminder, recurrence, actions and
' attachments, with permission checks built from those values. Each setter that stores a real
' change sets IsDirty and raises PropertyChanged, and IsDirty is shared with the TaskDetail and
' TaskRecurrence objects the task owns. SetTaskAsComplete stamps the run time and then moves
' DueDtTm forward through CalculateDueDt, IsTaskOver and NextDueDT. The constructor is private, so
' new instances come from GetTask, which MedicareToTask also calls, while ReportDetailToTask
' reconfigures the task a ReportDetail already holds. BeginEdit, CancelEdit and EndEdit snapshot
' and restore the plain fields for data binding.
Imports HWSCommon

Public Class Task
    Implements ComponentModel.IEditableObject

#Region " Property Changed "
    ''' <summary>
    ''' Raised with the property's name by every setter that records a change, with "PatientName" by
    ''' the preview setters, and with "All" by EndEdit.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Protected Sub OnPropertyChanged(ByVal propname As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propname))
    End Sub
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Defaults are assigned through the property setters, which mark the task dirty. IsDirty =
    ''' False must therefore come last, after _detail and Recurrence exist, so that its setter also
    ''' clears their flags and a fresh task starts clean.
    ''' </summary>
    Private Sub New()
        CreateDtTm = Now
        TskPriority = Priority.Medium
        Recurrence = New TaskRecurrence
        DBRecurrence = New DBTaskRecurrence
        TskStatus = TaskStatus.NotComplete
        _detail = New TaskDetail

        IsDirty = False
    End Sub

#End Region

#Region " Task Status "
    ''' <summary>
    ''' The value 2 has no member. SetTskStatus parses integers, so the stored numbers must stay as
    ''' they are.
    ''' </summary>
    Enum TaskStatus
        NotComplete = 0
        NotStarted = 1
        InProgress = 3
        Completed = 4
        Deferred = 5
        Discuss = 6
    End Enum
    Private _tskStatusStr As String
    Private _tskstatus As TaskStatus
    ''' <summary>
    ''' No equality guard here, so assigning the current status still marks the task dirty and
    ''' raises the event. The Select keeps _tskStatusStr in step with the enum; a value with no
    ''' member, such as 2, leaves str unassigned, so the text becomes Nothing.
    ''' </summary>
    Public Property TskStatus() As TaskStatus
        Get
            Return _tskstatus
        End Get
        Set(ByVal Value As TaskStatus)
            _tskstatus = Value
            Dim str As String
            Select Case _tskstatus
                Case TaskStatus.Completed
                    str = "Completed"
                Case TaskStatus.Deferred
                    str = "Deferred"
                Case TaskStatus.InProgress
                    str = "In Progress"
                Case TaskStatus.NotStarted
                    str = "Not Started"
                Case TaskStatus.NotComplete
                    str = "Not Complete"
                Case TaskStatus.Discuss
                    str = "Discuss"
            End Select
            _tskStatusStr = str

            IsDirty = True
            OnPropertyChanged("TskStatus")
        End Set
    End Property
    ''' <summary>
    ''' Matching is case-insensitive through UCase. Text that matches no case leaves CurrStatus at
    ''' its default of 0, which is NotComplete, while _tskStatusStr keeps the text exactly as given.
    ''' </summary>
    Public Property TskStatusStr() As String
        Get
            Return _tskStatusStr
        End Get
        Set(ByVal Value As String)
            Dim isstatuschanged As Boolean

            _tskStatusStr = Value
            Dim PrevStatus As TaskStatus = Nothing, CurrStatus As TaskStatus = Nothing
            Select Case UCase(_tskStatusStr)
                Case UCase("Completed")
                    CurrStatus = TaskStatus.Completed
                Case UCase("Deferred")
                    CurrStatus = TaskStatus.Deferred
                Case UCase("In Progress")
                    CurrStatus = TaskStatus.InProgress
                Case UCase("Not Started")
                    CurrStatus = TaskStatus.NotStarted
                Case UCase("Not Complete")
                    CurrStatus = TaskStatus.NotComplete
                Case UCase("Discuss")
                    CurrStatus = TaskStatus.Discuss
            End Select
            ' Writes the field directly, so the TskStatus setter does not run and no "TskStatus"
            ' event is raised here.
            _tskstatus = CurrStatus

            ' PrevStatus is never assigned after its declaration, so it stays 0 (NotComplete) and
            ' this test is true for every status except NotComplete. Combined with IsCompleted,
            ' SetTaskAsComplete runs exactly when the text maps to Completed. That call goes
            ' through the TskStatus setter, so the text "completed" comes out as "Completed".
            isstatuschanged = (PrevStatus <> CurrStatus)
            If (isstatuschanged = True AndAlso IsCompleted = True) Then
                SetTaskAsComplete()
            End If
            IsDirty = True
            OnPropertyChanged("TskStatusStr")

        End Set
    End Property
    Public WriteOnly Property SetTskStatus() As Integer
        Set(ByVal value As Integer)
            ' The Integer is turned into a string for Enum.Parse, which also accepts numbers that
            ' have no member. For example, 2 gives a status with no name and a Nothing status
            ' string.
            TskStatus = System.Enum.Parse(GetType(TaskStatus), value)
        End Set
    End Property
    Private Sub ChangeStatusToComplete()
        TskStatus = TaskStatus.Completed
    End Sub

    'ACCEPT
    Public ReadOnly Property HasAccepted() As Boolean
        Get
            ' Acceptance is recognised only by a positive staff ID. The code and date are not
            ' consulted.
            Return AcceptedByStaffID > 0
        End Get
    End Property
    ''' <summary>
    ''' Each reset goes through its guarded setter, so only fields that actually change raise
    ''' events. SetLastModify then records CurrStaff as the last modifier.
    ''' </summary>
    Public Sub UnSetAccepted()
        AcceptedDt = Nothing
        AcceptedByStaffID = 0
        AcceptedByStaffCode = Nothing
        SetLastModify(Me)
    End Sub
    ''' <summary>
    ''' The acceptor is taken from mv_staff, while SetLastModify stamps CurrStaff as the modifier.
    ''' </summary>
    Public Sub SetAccepted()
        AcceptedByStaffID = mv_staff.ID
        AcceptedByStaffCode = mv_staff.Key
        AcceptedDt = Now
        SetLastModify(Me)
    End Sub
#End Region

#Region " Actions "
    Public ReadOnly Property GetTskActions() As TaskActions
        Get
            Return TskActions
        End Get
    End Property
    ''' <summary>
    ''' A different incoming collection causes the old one to be emptied first. The assignment then
    ''' goes through TskActions, which moves the ListChanged handler. Each action gets a
    ''' back-reference to this task, the System owner type, and this task's ID as its FKID.
    ''' </summary>
    Public WriteOnly Property SetTskActions() As TaskActions
        Set(ByVal value As TaskActions)
            Dim tskaction As TaskAction
            If (TskActions IsNot Nothing AndAlso TskActions IsNot value) Then
                TskActions.Clear()
            End If
            TskActions = value
            If TskActions IsNot Nothing Then
                For Each tskaction In TskActions
                    tskaction.Tsk = Me '' why is this here ???
                    tskaction.ActionOwnedBy = Type.System
                    tskaction.FKID = ID
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' The list lives in Detail, so both accessors require Detail to be set. The handler is
    ''' detached from the old list before the swap and attached to the new one, so only the current
    ''' list raises "TskActions". Without the RemoveHandler, a replaced list would keep notifying
    ''' this task.
    ''' </summary>
    Public Property TskActions() As TaskActions
        Get
            Return Detail.GetActions
        End Get
        Set(ByVal Value As TaskActions)

            If Detail.GetActions IsNot Nothing Then
                RemoveHandler Detail.GetActions.ListChanged, AddressOf actions_listchanged
            End If

            Detail.SetActions = Value

            If Detail.GetActions IsNot Nothing Then
                AddHandler Detail.GetActions.ListChanged, AddressOf actions_listchanged
            End If

        End Set
    End Property
    Private Sub actions_listchanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        OnPropertyChanged("TskActions")
    End Sub

#End Region

#Region " HasLoaded "
    ''' <summary>
    ''' Set by SetDetail. IsDeleteable refuses deletion until it is True.
    ''' </summary>
    Private _hasLoaded As Boolean
    Public Property HasLoaded() As Boolean
        Get
            Return _hasLoaded
        End Get
        Set(ByVal Value As Boolean)
            _hasLoaded = Value
        End Set
    End Property

#End Region

#Region " Capabilities "
    ''' <summary>
    ''' Gives the staff code, a space, the date as day/month/year, and a trailing space. The escaped
    ''' slashes are literal, so the culture's date separator is not used.
    ''' </summary>
    Public ReadOnly Property AcceptedStr() As String
        Get
            If HasAccepted = True Then
                Return String.Format("{0} {1} ", AcceptedByStaffCode, AcceptedDt.ToString("dd\/MM\/yyyy"))
            End If
            Return ""
        End Get
    End Property
    Private _acceptedByStaffID As Integer
    Public Property AcceptedByStaffID() As Integer
        Get
            Return _acceptedByStaffID
        End Get
        Set(ByVal Value As Integer)
            ' The guard pattern used by most setters: an unchanged value exits before IsDirty is
            ' set and before any event, so dirtiness reflects real changes only.
            If _acceptedByStaffID = Value Then Exit Property
            _acceptedByStaffID = Value
            IsDirty = True
            OnPropertyChanged("AcceptedByStaffID")
        End Set
    End Property
    Private _acceptedByStaffCode As String
    Public Property AcceptedByStaffCode() As String

        Get
            Return _acceptedByStaffCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so changing only the letter case, for
            ' example "abc" to "ABC", is not stored and does not mark the task dirty.
            If StrComp(_acceptedByStaffCode, Value, CompareMethod.Text) = 0 Then Exit Property
            _acceptedByStaffCode = Value
            IsDirty = True
            OnPropertyChanged("AcceptedByStaffCode")
        End Set
    End Property
    Private _acceptedDt As Date
    Public Property AcceptedDt() As Date
        Get
            Return _acceptedDt
        End Get
        Set(ByVal Value As Date)
            If _acceptedDt = Value Then Exit Property
            _acceptedDt = Value
            IsDirty = True
            OnPropertyChanged("AcceptedDt")
        End Set
    End Property
    'complete
    Public ReadOnly Property IsCompleteable() As Boolean
        Get
            ' Completing requires ownership, an unarchived task and a status that is not already
            ' Completed.
            If (IsOwner = False OrElse IsEditable = False OrElse IsCompleted = True) Then
                Return False
            End If
            Return True
        End Get
    End Property
    'archived
    Public ReadOnly Property IsArchiveable() As Boolean
        Get
            ' Archive and unarchive are mirror images: both require ownership, and each needs the
            ' opposite IsArchived state.
            If (IsOwner = False OrElse IsArchived = True) Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property IsUnArchiveable() As Boolean
        Get
            If (IsOwner = False OrElse IsArchived = False) Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property IsEditable() As Boolean
        Get
            ' Only archiving blocks edits. Completion and ownership are checked by the callers'
            ' own rules.
            Return Not IsArchived
        End Get
    End Property
    'delete
    Public ReadOnly Property IsDeleteable() As Boolean
        Get
            ' A task with any actions, or one whose detail was never loaded, cannot be deleted.
            ' DateDiff by hour counts hour boundaries crossed, so 9:59 to 10:01 already counts as
            ' 1 against MdlCommon.HourLimit.
            If ((TskActions IsNot Nothing AndAlso TskActions.Count > 0) OrElse (HasLoaded = False)) Then Return False
            If (IsEditable = False OrElse DateDiff(DateInterval.Hour, CreateDtTm, Now) > MdlCommon.HourLimit _
                OrElse IsOwner = False OrElse IsCompleted = True) Then
                Return False
            End If
            Return True
        End Get
    End Property
    'owner
    Public ReadOnly Property IsOwner() As Boolean
        Get
            ' True for an admin, for mv_staff when it owns the task, or for any unsaved task (ID
            ' <= 0). For example, a new task owned by someone else still reports True.
            If IsAdmin = False AndAlso mv_staff.ID <> OwnerStaffID AndAlso IsNew = False Then Return False
            Return True
        End Get
    End Property

#End Region

#Region " TskProperties "

    Private _tskfkid As Integer
    ''' <summary>
    ''' Link to another record. GetTask stores its fkid argument here and ReportDetailToTask stores
    ''' the report ID. This is separate from the FKID on each action, which holds the task ID.
    ''' </summary>
    Public Property FKID() As Integer
        Get
            Return _tskfkid
        End Get
        Set(ByVal Value As Integer)
            If _tskfkid = Value Then Exit Property
            _tskfkid = Value
            IsDirty = True
            OnPropertyChanged("FKID")
        End Set
    End Property
    Private _tskparam1 As Integer
    ''' <summary>
    ''' GetTask stores its patid argument here.
    ''' </summary>
    Public Property TskParam1() As Integer
        Get
            Return _tskparam1
        End Get
        Set(ByVal Value As Integer)
            If _tskparam1 = Value Then Exit Property
            _tskparam1 = Value
            IsDirty = True
            OnPropertyChanged("TskParam1")
        End Set
    End Property
    Private _tskparam2 As String
    Public Property TskParam2() As String
        Get
            Return _tskparam2
        End Get
        Set(ByVal Value As String)
            If StrComp(_tskparam2, Value, CompareMethod.Text) = 0 Then Exit Property
            _tskparam2 = Value
            IsDirty = True
            OnPropertyChanged("TskParam2")
        End Set
    End Property
    Private _isdeleted As Boolean
    Public Property IsDeleted() As Boolean
        Get
            Return _isdeleted
        End Get
        Set(ByVal Value As Boolean)
            If _isdeleted = Value Then Exit Property
            _isdeleted = Value
            IsDirty = True
            OnPropertyChanged("IsDeleted")
        End Set
    End Property
#End Region

#Region " Task Detail Properties "
    ''' <summary>
    ''' Rebuilds the working recurrence from the DBRecurrence form, so DBRecurrence must be filled
    ''' first. The private Recurrence setter marks nothing dirty.
    ''' </summary>
    Public Sub SetTask()
        Recurrence = DBRecurrence.DBToTaskRecurrence
    End Sub
    Private _detail As TaskDetail
    ''' <summary>
    ''' Replaces the whole detail and marks it loaded, which IsDeleteable requires.
    ''' </summary>
    Public Sub SetDetail(ByVal value As TaskDetail)
        _detail = value
        HasLoaded = True
    End Sub
    Public ReadOnly Property Detail() As TaskDetail
        Get
            Return _detail
        End Get
    End Property
    Private _recurr As TaskRecurrence
    ''' <summary>
    ''' Private accessor. Outside code reaches the same field through SetRecurrence and
    ''' GetRecurrence, and neither of them marks the task dirty.
    ''' </summary>
    Private Property Recurrence() As TaskRecurrence
        Get
            Return _recurr
        End Get
        Set(ByVal value As TaskRecurrence)
            _recurr = value
        End Set
    End Property
    Public Sub SetRecurrence(ByVal value As TaskRecurrence)
        _recurr = value
    End Sub
    Public Function GetRecurrence() As TaskRecurrence
        Return _recurr
    End Function
    ''' <summary>
    ''' A new pattern restarts the schedule in the same way StartDtTm does: the due date goes back
    ''' to the start and the last run is cleared. It needs _recurr to be set.
    ''' </summary>
    Public Property RecurrencePattern() As TaskRecurrence.TaskRecurrencePattern
        Get
            Return _recurr.TskRecurrPattern
        End Get
        Set(ByVal value As TaskRecurrence.TaskRecurrencePattern)
            If _recurr.TskRecurrPattern = value Then Exit Property
            _recurr.TskRecurrPattern = value
            _duedttm = StartDtTm
            _lastRunDtTime = Nothing
        End Set
    End Property

    Private _dbrecurr As DBTaskRecurrence
    Public Property DBRecurrence() As DBTaskRecurrence
        Get
            Return _dbrecurr
        End Get
        Set(ByVal Value As DBTaskRecurrence)
            _dbrecurr = Value
        End Set
    End Property

    Private _tskpriority As Priority
    ''' <summary>
    ''' Low = 0, Medium = 1, High = 2. The constructor defaults to Medium and GetTask lowers it to
    ''' Low.
    ''' </summary>
    Enum Priority
        Low
        Medium
        High
    End Enum
    Public Property TskPriority() As Priority
        Get
            Return _tskpriority
        End Get
        Set(ByVal Value As Priority)
            If _tskpriority = Value Then Exit Property
            _tskpriority = Value
            IsDirty = True
            OnPropertyChanged("TskPriority")
        End Set
    End Property
    Private _ownerstaffid As Integer
    Public Property OwnerStaffID() As Integer
        Get
            Return _ownerstaffid
        End Get
        Set(ByVal Value As Integer)
            If _ownerstaffid = Value Then Exit Property
            _ownerstaffid = Value
            IsDirty = True
            OnPropertyChanged("OwnerStaffID")
        End Set
    End Property
    Private _ownerstaffcode As String
    Public Property OwnerStaffCode() As String
        Get
            Return _ownerstaffcode
        End Get
        Set(ByVal Value As String)
            If StrComp(_ownerstaffcode, Value, CompareMethod.Text) = 0 Then Exit Property
            _ownerstaffcode = Value
            IsDirty = True
            OnPropertyChanged("OwnerStaffCode")
        End Set
    End Property
    Private _ownerType As String
    Public Property OwnerType() As String
        Get
            Return _ownerType
        End Get
        Set(ByVal Value As String)
            If StrComp(_ownerType, Value, CompareMethod.Text) = 0 Then Exit Property
            _ownerType = Value
            IsDirty = True
            OnPropertyChanged("OwnerType")
        End Set
    End Property
    ''' <summary>
    ''' Starts at -1. The edit snapshot field _groupid_Old has the same initial value.
    ''' </summary>
    Private _GroupID As Integer = -1
    Public Property GroupID() As Integer
        Get
            Return _GroupID
        End Get
        Set(ByVal Value As Integer)
            If _GroupID = Value Then Exit Property
            _GroupID = Value
            IsDirty = True
            OnPropertyChanged("GroupID")
        End Set
    End Property
    Private _startdt As Date
    Private _startTm As Date
    ''' <summary>
    ''' The full date and time are compared, so a new time of day on the same date also counts. A
    ''' real change resets the due date to the new start and clears the last run,
    ''' so the recurrence restarts from the start. _reminderdttime keeps its old value, because it
    ''' is derived only when ReminderInMins or ReminderDtTime is set.
    ''' </summary>
    Public Property StartDtTm() As Date
        Get
            Return _startdt
        End Get
        Set(ByVal Value As Date)

            If _startdt = Value Then Exit Property
            _startdt = Value
            _duedttm = StartDtTm
            _lastRunDtTime = Nothing

            IsDirty = True
            OnPropertyChanged("StartDtTm")
        End Set
    End Property

    Private _lastmodifydttime As Date
    ''' <summary>
    ''' No equality guard, so every assignment marks the task dirty and raises the event.
    ''' SetLastModify assigns it on each stamp.
    ''' </summary>
    Public Property LastModifyDtTime() As Date
        Get
            Return _lastmodifydttime
        End Get
        Set(ByVal Value As Date)
            _lastmodifydttime = Value
            IsDirty = True
            OnPropertyChanged("lastmodifydttime")
        End Set
    End Property

    Private _lastmodifystaffid As Integer
    Public Property LastModifyStaffID() As Integer
        Get
            ' An unset or non-positive modifier falls back to the owner. For example, a freshly
            ' loaded task with 0 here reports OwnerStaffID.
            If _lastmodifystaffid <= 0 Then Return OwnerStaffID
            Return _lastmodifystaffid
        End Get
        Set(ByVal Value As Integer)
            _lastmodifystaffid = Value
            IsDirty = True
            OnPropertyChanged("lastmodifystaffid")
        End Set
    End Property
    Private _lastmodifystaffcode As String
    Public Property LastModifyStaffCode() As String
        Get
            ' Whenever the modifier resolves to the owner, including through the fallback above,
            ' the owner's code is returned and the stored code is ignored.
            If LastModifyStaffID = OwnerStaffID Then Return OwnerStaffCode
            Return _lastmodifystaffcode
        End Get
        Set(ByVal Value As String)
            _lastmodifystaffcode = Value
            IsDirty = True
            OnPropertyChanged("LastModifyStaffCode")
        End Set
    End Property
    Private _lastmodifyisseen As Boolean
    Public Property LastModifyIsSeen() As Boolean
        Get
            Return _lastmodifyisseen
        End Get
        Set(ByVal Value As Boolean)
            _lastmodifyisseen = Value
            IsDirty = True
            OnPropertyChanged("LastModifyIsSeen")
        End Set
    End Property

    ''' <summary>
    ''' Stamps CurrStaff and the current time, and marks the change unseen. Because each setter
    ''' marks the task dirty, every stamp makes the task dirty.
    ''' </summary>
    Public Shared Sub SetLastModify(ByVal t As Task)
        t.LastModifyIsSeen = False
        t.LastModifyStaffCode = CurrStaff.Key
        t.LastModifyStaffID = CurrStaff.ID
        t.LastModifyDtTime = Now
    End Sub

    ''' <summary>
    ''' A change counts as seen when it is flagged as seen or when CurrStaff made it. Right after
    ''' SetLastModify the flag is False, but CurrStaff.ID matches, so a staff member's own edits
    ''' read as seen.
    ''' </summary>
    Public ReadOnly Property IsTaskChangeSeen() As Boolean
        '-- last modify staff is CurrStaff => seen
        Get
            If LastModifyIsSeen = True Then Return True
            Return (CurrStaff.ID = LastModifyStaffID)
        End Get
    End Property

    Private _duedttm As Date
    ''' <summary>
    ''' Read-only from outside. It is written by StartDtTm, RecurrencePattern, CalculateDueDt and
    ''' SetDatesFrmDB.
    ''' </summary>
    Public ReadOnly Property DueDtTm() As Date
        Get
            Return _duedttm
        End Get
    End Property

    Private _tsksubType As TaskSubType
    ''' <summary>
    ''' None through PathologyDownloads are numbered 0 to 3, and Reports_Email is pinned to 101.
    ''' </summary>
    Public Enum TaskSubType
        None
        BackupDB
        Reports_Medicare
        PathologyDownloads      '-- 15/04/08
        Reports_Email = 101
    End Enum
    Public Overridable Property TskSubType() As TaskSubType
        Get
            Return _tsksubType
        End Get
        Set(ByVal Value As TaskSubType)
            If _tsksubType = Value Then Exit Property
            _tsksubType = Value
            IsDirty = True
            OnPropertyChanged("TskSubType")
        End Set
    End Property

    Private _tskType As Type
    ''' <summary>
    ''' Inside this class the bare name Type means this enum, which is why Type.System in
    ''' SetTskActions and MedicareToTask resolves here.
    ''' </summary>
    Public Enum Type
        None
        System
        Pathology
        Recall
        SMS
        MessageInternal '' or simple message
        General
    End Enum
    Public Overridable Property TskType() As Type
        Get
            Return _tskType
        End Get
        Set(ByVal Value As Type)
            If _tskType = Value Then Exit Property
            _tskType = Value
            IsDirty = True
            OnPropertyChanged("TskType")
        End Set
    End Property
    Private _CategoryName As String

    Public Property CategoryName() As String
        Get
            Return _CategoryName
        End Get
        Set(ByVal Value As String)
            If StrComp(_CategoryName, Value, Microsoft.VisualBasic.CompareMethod.Text) = 0 Then Exit Property
            _CategoryName = Value
            IsDirty = True
            OnPropertyChanged("CategoryName")

        End Set
    End Property
    Private _subject As String

    Public Property Subject() As String
        Get
            Return _subject
        End Get
        Set(ByVal Value As String)
            If StrComp(_subject, Value, CompareMethod.Text) = 0 Then Exit Property
            _subject = Value
            IsDirty = True
            OnPropertyChanged("Subject")
        End Set
    End Property
#End Region

#Region " Task IsDirty "
    ''' <summary>
    ''' Any ID of zero or below counts as unsaved. MedicareToTask sets 0 explicitly, and IsOwner
    ''' grants rights to unsaved tasks.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return (ID <= 0)
        End Get
    End Property

    Private _isdirty As Boolean
    ''' <summary>
    ''' Because AndAlso binds tighter than OrElse, the result is True when any of the task's own
    ''' flag, Detail's flag or Recurrence's flag is set.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            If _isdirty = False AndAlso (Detail IsNot Nothing AndAlso Detail.IsDirty = True) _
                OrElse (Recurrence IsNot Nothing AndAlso Recurrence.IsDirty = True) Then
                Return True
            End If
            Return _isdirty
        End Get
        Set(ByVal Value As Boolean)
            ' The value is pushed down to Detail and Recurrence, so False clears all three flags
            ' and every True marks the owned objects dirty as well. A True also arms
            ' mIsEditableDirty, so the next EndEdit raises "All".
            _isdirty = Value
            If Detail IsNot Nothing Then
                Detail.IsDirty = Value
            End If
            If Recurrence IsNot Nothing Then
                Recurrence.IsDirty = Value
            End If
            If Value = True Then mIsEditableDirty = True
        End Set
    End Property

    Private _ownerstaffid_Old As Integer
    Private _ownerstaffcode_Old As String


    Private _tskpriority_Old As Priority

#End Region

#Region " REMINDERS & ALARMS "
    Private _reminderInMins As Integer
    ''' <summary>
    ''' Derives the reminder time from StartDtTm: a start of 10:00 with 15 gives 09:45. Zero,
    ''' negative values or an unset start clear it. There is no equality guard, and the
    ''' ReminderDtTime event is not raised.
    ''' </summary>
    Public Property ReminderInMins() As Integer
        '-on cli - minutes
        Get
            Return _reminderInMins
        End Get
        Set(ByVal Value As Integer)
            _reminderInMins = Value
            If _reminderInMins <= 0 Then
                _reminderdttime = Nothing
            Else
                If StartDtTm <> Nothing Then
                    _reminderdttime = DateAdd(DateInterval.Minute, _reminderInMins * -1, StartDtTm)
                Else
                    _reminderdttime = Nothing
                End If
            End If
            IsDirty = True
            OnPropertyChanged("ReminderInMins")
        End Set
    End Property

    Private _isReminderShown As Boolean
    Public Property IsReminderShown() As Boolean
        Get
            Return _isReminderShown
        End Get
        Set(ByVal Value As Boolean)
            _isReminderShown = Value
            IsDirty = True
            OnPropertyChanged("IsReminderShown")
        End Set
    End Property

#End Region

#Region " Task Detail "

    Private _id As Integer
    ''' <summary>
    ''' The field is updated before the loops, so each action's FKID and each attachment's Taskid
    ''' receive the new ID. When Detail is Nothing, the setter exits after storing the field, so it
    ''' neither marks the task dirty nor raises an event.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            Dim ac As TaskAction
            If _id = Value Then Exit Property
            _id = Value
            If Detail Is Nothing Then Exit Property
            If TskActions IsNot Nothing Then
                For Each ac In TskActions
                    ac.FKID = ID
                Next
            End If
            Dim att As TaskAttachment
            For Each att In Detail.Attachments
                att.Taskid = ID
            Next

            IsDirty = True
            OnPropertyChanged("ID")
        End Set
    End Property
    Private _issystem As Boolean
    Public Property IsSystem() As Boolean
        Get
            Return _issystem
        End Get
        Set(ByVal Value As Boolean)
            If _issystem = Value Then Exit Property
            _issystem = Value
            IsDirty = True
            OnPropertyChanged("IsSystem")
        End Set
    End Property
    Private _notes As String
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal Value As String)
            If StrComp(_notes, Value, CompareMethod.Text) = 0 Then Exit Property
            _notes = Value
            IsDirty = True
            OnPropertyChanged("Notes")
        End Set
    End Property
    Private _CreateDtTm As Date
    ''' <summary>
    ''' The constructor stamps Now. IsDeleteable measures its hour limit from this value.
    ''' </summary>
    Public Property CreateDtTm() As Date
        Get
            Return _CreateDtTm
        End Get
        Set(ByVal Value As Date)
            If (_CreateDtTm = Value) Then Exit Property
            _CreateDtTm = Value
            IsDirty = True
            OnPropertyChanged("CreateDtTm")
        End Set
    End Property
    Private _isprivate As Boolean
    Public Property IsPrivate() As Boolean
        Get
            Return _isprivate
        End Get
        Set(ByVal Value As Boolean)
            If _isprivate = Value Then Exit Property
            _isprivate = Value
            IsDirty = True
            OnPropertyChanged("IsPrivate")
        End Set
    End Property
    Private _isreminder As Boolean
    Private _reminderdttime As Date
    Private _iscomplete As Boolean
    ''' <summary>
    ''' Derived only from TskStatus. _iscomplete is just carried through the edit snapshot.
    ''' </summary>
    Public ReadOnly Property IsCompleted() As Boolean
        Get
            Return (TskStatus = TaskStatus.Completed)
        End Get
    End Property
    Private _IsArchived As Boolean
    Public Property IsArchived() As Boolean
        Get
            Return _IsArchived
        End Get
        Set(ByVal Value As Boolean)
            If _IsArchived = Value Then Exit Property
            _IsArchived = Value
            IsDirty = True
            OnPropertyChanged("IsArchived")
        End Set
    End Property
    Private _isActive As Boolean
    ''' <summary>
    ''' IsTaskOver treats an inactive task as over, so no further due dates are calculated for it.
    ''' </summary>
    Public Property IsActive() As Boolean
        'about running - recall task at recurring state?
        Get
            Return _isActive
        End Get
        Set(ByVal Value As Boolean)
            If _isActive = Value Then Exit Property
            _isActive = Value
            IsDirty = True
            OnPropertyChanged("IsActive")
        End Set
    End Property
    ''' <summary>
    ''' Any real change wipes both the reminder time and the minutes. Set IsReminder before
    ''' ReminderInMins or ReminderDtTime, or their values are lost.
    ''' </summary>
    Public Property IsReminder() As Boolean
        Get
            Return _isreminder
        End Get
        Set(ByVal Value As Boolean)
            If _isreminder = Value Then Exit Property
            _isreminder = Value
            _reminderdttime = Nothing
            _reminderInMins = 0
            IsDirty = True
            OnPropertyChanged("IsReminder")
        End Set
    End Property
    ''' <summary>
    ''' The inverse of ReminderInMins: a reminder at 09:45 with a 10:00 start gives 15 minutes. A
    ''' reminder after the start gives a negative count, and Nothing or an unset start gives 0.
    ''' </summary>
    Public Property ReminderDtTime() As Date
        'not set as a c in memory but use to set dirty if necessary
        Get
            Return _reminderdttime
        End Get
        Set(ByVal Value As Date)
            If _reminderdttime = Value Then Exit Property
            _reminderdttime = Value
            If _reminderdttime = Nothing Then
                _reminderInMins = 0
            Else
                If StartDtTm <> Nothing Then
                    _reminderInMins = DateDiff(DateInterval.Minute, _reminderdttime, StartDtTm)
                Else
                    _reminderInMins = 0
                End If
            End If
            IsDirty = True
            OnPropertyChanged("ReminderDtTime")
        End Set
    End Property
    Private _lastErrMsg As String
    Public Property LastErrMsg() As String
        Get
            Return _lastErrMsg
        End Get
        Set(ByVal Value As String)
            If StrComp(_lastErrMsg, Value, CompareMethod.Text) = 0 Then Exit Property
            _lastErrMsg = Value
            IsDirty = True
            OnPropertyChanged("LastErrMsg")
        End Set
    End Property
    Private _lastRunDtTime As Date
    Private _DBNextRunDtTime As Date
    ''' <summary>
    ''' Set by SetDatesFrmDB and SetTaskAsComplete, and cleared whenever the start or the recurrence
    ''' pattern changes.
    ''' </summary>
    Public ReadOnly Property LastRunDtTime() As Date
        Get
            Return _lastRunDtTime
        End Get
    End Property
#End Region

#Region " Task Recurrence Functions "
    ''' <summary>
    ''' IsTaskOver is checked once, and then NextDueDT is stepped until the due date passes mindt's
    ''' date. With a daily 1-day step, a due date two days back moves forward three times. Each step
    ''' must advance the date, so Daily.EveryNDays, Weekly.RecurEveryNWeeks and
    ''' Monthly.RecurEveryNMonths need to be positive.
    ''' </summary>
    Private Sub CalculateDueDt(ByVal mindt As Date)
        '-returns dt , if > endpattern , then returns nothing
        If IsTaskOver() = False Then
            While _duedttm.Date <= mindt.Date
                _duedttm = NextDueDT()
            End While
        Else
            _duedttm = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Works from the date part only, so every result is at midnight. In the weekday case, Friday
    ''' goes to Saturday and on to Monday, and Saturday goes to Sunday and on to Monday. AddMonths
    ''' clamps the day, so the 31st lands on the last day of a shorter month.
    ''' </summary>
    Private Function NextDueDT() As Date

        '-nextduedt = others & not past minrundt
        Dim coDueDt As Date = _duedttm.Date

        Dim coNextDueDT As Date
        Select Case Recurrence.TskRecurrPattern
            Case TaskRecurrence.TaskRecurrencePattern.Daily
                If (Recurrence.Daily.IsEveryWeekday = True) Then
                    coNextDueDT = coDueDt.AddDays(1)
                    Select Case coNextDueDT.DayOfWeek
                        Case DayOfWeek.Saturday
                            coNextDueDT = coNextDueDT.AddDays(2)
                        Case DayOfWeek.Sunday
                            coNextDueDT = coNextDueDT.AddDays(1)
                    End Select
                Else
                    coNextDueDT = coDueDt.AddDays(Recurrence.Daily.EveryNDays)
                End If
            Case TaskRecurrence.TaskRecurrencePattern.Weekly
                ' Jumps N whole weeks, then scans forward 0 to 7 days for the first day marked in
                ' DaysOfWeekHash. The landed day itself counts (nn = 0). If no day is found, the
                ' date stays at the jump.
                coNextDueDT = coDueDt.AddDays(7 * Recurrence.Weekly.RecurEveryNWeeks)
                Dim nn As Integer
                For nn = 0 To 7
                    If Recurrence.Weekly.DaysOfWeekHash(coNextDueDT.AddDays(nn).DayOfWeek) = True Then
                        coNextDueDT = coNextDueDT.AddDays(nn)
                        Exit For
                    End If
                Next
            Case TaskRecurrence.TaskRecurrencePattern.Fortnightly
                coNextDueDT = coDueDt.AddDays(14)
            Case TaskRecurrence.TaskRecurrencePattern.Monthly
                coNextDueDT = coDueDt.AddMonths(Recurrence.Monthly.RecurEveryNMonths)
            Case TaskRecurrence.TaskRecurrencePattern.Yearly
                coNextDueDT = coDueDt.AddYears(1)
        End Select

        NextDueDT = coNextDueDT
    End Function

    ''' <summary>
    ''' Over when the task is deleted, inactive or not recurring. For a count-based end, each call
    ''' adds one finished occurrence before testing the remaining count, so the calling code
    ''' controls the count. For an end date, the task is over once that date is today or earlier.
    ''' </summary>
    Private Function IsTaskOver() As Boolean
        'not check is due dt
        '-a due dt past msg is generated at cli
        Dim blnover As Boolean = True
        If IsDeleted Then Return blnover
        If IsActive() = False Then Return blnover
        If HasRecurrence = False Then Return blnover
        Select Case Recurrence.RecurrEndPat
            Case TaskRecurrence.RecurrenceEndPattern.NoOfOccurences
                Recurrence.Recurr_FinishedNoOfOccurences += 1
                If Recurrence.RemainingOccurences = 0 Then Return blnover
            Case TaskRecurrence.RecurrenceEndPattern.EndDate
                If DateDiff(DateInterval.Day, Recurrence.RecurrEndDt, Today) >= 0 Then Return blnover
        End Select
        Return False
    End Function

#End Region

#Region " Task Edit Functions "
    ''' <summary>
    ''' Writes both fields directly, so unlike StartDtTm it neither marks the task dirty nor raises
    ''' events.
    ''' </summary>
    Public Sub SetDatesFrmDB(ByVal lastrundttm As Date, ByVal duedttm As Date)
        _lastRunDtTime = lastrundttm
        _duedttm = duedttm
    End Sub

    ''' <summary>
    ''' The order matters. The status is set first, the run time is stamped, and the next due date
    ''' is computed from that run time, so it falls after today. The modifier is stamped last.
    ''' </summary>
    Public Sub SetTaskAsComplete()
        ChangeStatusToComplete()
        _lastRunDtTime = Now
        CalculateDueDt(_lastRunDtTime)
        SetLastModify(Me)
    End Sub

    Public ReadOnly Property HasRecurrence() As Boolean
        Get
            If Recurrence Is Nothing Then Return False
            Return (Recurrence.TskRecurrPattern <> TaskRecurrence.TaskRecurrencePattern.None)
        End Get
    End Property

    Public ReadOnly Property RecurrenceString() As String
        Get
            If HasRecurrence Then
                Return "Will take place every " & Recurrence.RecurrPatternString
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Pathology, System and General set the type. Recall and every other value leave it at None.
    ''' Because the setters run after the constructor has cleared IsDirty, the returned task is
    ''' dirty.
    ''' </summary>
    Public Shared Function GetTask(ByVal i As Task.Type, ByVal fkid As Integer, ByVal patid As Integer) As Task

        Dim tsk As Task

        tsk = New Task

        Select Case i
            Case Task.Type.Pathology
                tsk.TskType = Task.Type.Pathology
                '-ok as set in cli
            Case Task.Type.Recall
            Case Task.Type.System
                tsk.TskType = Task.Type.System
            Case Task.Type.General
                tsk.TskType = Task.Type.General
        End Select
        tsk.TskPriority = Priority.Low      '-default
        tsk.FKID = fkid
        tsk.OwnerStaffID = mv_staff.ID
        tsk.OwnerStaffCode = mv_staff.Key
        tsk.CreateDtTm = Now
        tsk.TskParam1 = patid
        Task.SetLastModify(tsk)
        GetTask = tsk

    End Function

#End Region

#Region " Action Functions "

    ''' <summary>
    ''' The message, recall and SMS factories receive param1, and SimpleAction ignores it. The first
    ''' action creates the collection through the TskActions setter, which also attaches the
    ''' ListChanged handler.
    ''' </summary>
    Public Function AddAction(ByVal actiontype As TaskAction.Type, ByVal param1 As Object) As Object
        Dim ac As TaskAction
        Select Case actiontype
            Case TaskAction.Type.MessageInternal
                ac = TaskAction.GetMsg(Task.Type.System, ID, param1)
            Case TaskAction.Type.Recall
                ac = TaskAction.GetRecall(Task.Type.System, ID, param1)
            Case TaskAction.Type.SimpleAction
                ac = TaskAction.GetGeneric(TaskAction.Type.SimpleAction, ID)
            Case TaskAction.Type.SMS
                ac = TaskAction.GetSMS(Task.Type.System, ID, param1)
        End Select
        ac.Tsk = Me
        If TskActions Is Nothing Then TskActions = New TaskActions
        TskActions.Add(ac)
        Return ac
    End Function

    ''' <summary>
    ''' Any exception is swallowed, including when the list is Nothing. The task is stamped as
    ''' modified only when Remove does not throw.
    ''' </summary>
    Public Sub RemoveAction(ByVal ac As TaskAction)
        Try
            TskActions.Remove(ac)
            SetLastModify(Me)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Previews "
    Private _PatientLastName As String
    Private _PatientFirstName As String

    Private _PatientMiddleName As String
    ''' <summary>
    ''' Preview names raise "PatientName" so that bound displays refresh. They do not touch IsDirty.
    ''' </summary>
    Public Sub SetPatientLastName(ByVal str As String)
        _PatientLastName = str
        OnPropertyChanged("PatientName")
    End Sub
    Public Sub SetPatientFirstName(ByVal str As String)
        _PatientFirstName = str
        OnPropertyChanged("PatientName")
    End Sub
    Public Sub SetPatientMiddleName(ByVal str As String)
        _PatientMiddleName = str
        OnPropertyChanged("PatientName")
    End Sub

    Public ReadOnly Property PatientName() As String
        Get
            Return GetPatientNameWithNick("", _PatientFirstName, "", _PatientMiddleName, _PatientLastName, True)
        End Get
    End Property

#End Region

#Region " Reports Task "

    ''' <summary>
    ''' Modifies and returns the task that the report already holds. When the report requires a
    ''' task, the recurrence is built with one-step intervals and anchored to the report's start
    ''' date. Each RecurrencePattern assignment first resets the due date to the current start.
    ''' </summary>
    Public Shared Function ReportDetailToTask(ByVal rpt As ReportDetail) As Task
        Dim tsk As Task

        tsk = rpt.Tsk
        tsk.ID = rpt.TaskID
        If rpt.RequiresTask = True Then
            '-recurr
            Select Case rpt.Frequency
                Case TaskRecurrence.TaskRecurrencePattern.Daily
                    tsk.RecurrencePattern = TaskRecurrence.TaskRecurrencePattern.Daily
                    tsk.Recurrence.Daily = New Daily
                    tsk.Recurrence.Daily.EveryNDays = 1
                Case TaskRecurrence.TaskRecurrencePattern.Fortnightly
                    tsk.RecurrencePattern = TaskRecurrence.TaskRecurrencePattern.Fortnightly
                    tsk.Recurrence.Fortnightly = New Fortnightly
                Case TaskRecurrence.TaskRecurrencePattern.Monthly
                    tsk.RecurrencePattern = TaskRecurrence.TaskRecurrencePattern.Monthly
                    tsk.Recurrence.Monthly = New Monthly
                    tsk.Recurrence.Monthly.Day = rpt.StartDate.Day
                    tsk.Recurrence.Monthly.RecurEveryNMonths = 1
                Case TaskRecurrence.TaskRecurrencePattern.Weekly
                    tsk.RecurrencePattern = TaskRecurrence.TaskRecurrencePattern.Weekly
                    tsk.Recurrence.Weekly = New Weekly
                    tsk.Recurrence.Weekly.DysOfWeek = rpt.StartDate.DayOfWeek
                    tsk.Recurrence.Weekly.RecurEveryNWeeks = 1
                Case TaskRecurrence.TaskRecurrencePattern.Yearly
                    tsk.RecurrencePattern = TaskRecurrence.TaskRecurrencePattern.Yearly
                    tsk.Recurrence.Yearly = New Yearly
                    tsk.Recurrence.Yearly.Day = rpt.StartDate.Day
                    tsk.Recurrence.Yearly.Month = rpt.StartDate.Month
            End Select
            tsk.Recurrence.RecurrStartDt = rpt.StartDate
        End If
        ' Set after the recurrence, so the due date restarts from the report's start date when
        ' that date differs. The report keeps only the date, so only the dates are compared.
        If tsk.StartDtTm.Date <> rpt.StartDate.Date Then tsk.StartDtTm = rpt.StartDate
        tsk.FKID = rpt.ID
        tsk.TskSubType = Task.TaskSubType.Reports_Email
        ' A report that does not require a task gives an inactive task, which IsTaskOver treats as
        ' over.
        tsk.IsActive = rpt.RequiresTask
        tsk.OwnerStaffCode = CurrStaff.Key
        tsk.OwnerStaffID = CurrStaff.ID
        SetLastModify(tsk)
        Return tsk
    End Function
#End Region

#Region " Medicare Tasks "
    ''' <summary>
    ''' Because the IsActive setter is guarded, IsDirty here reflects this change or earlier unsaved
    ''' edits. An active task gets a start built from Now and tm by DBFunction.CombineDateTime, and
    ''' an inactive one has its start cleared. Either way the StartDtTm setter resets the due date
    ''' and the last run.
    ''' </summary>
    Public Shared Sub SetMedicareTask(ByVal t As Task, ByVal state As Boolean, ByVal tm As Date)

        t.IsActive = state
        If t.IsDirty Then
            SetLastModify(t)
            If t.IsActive = True Then
                t.StartDtTm = DBFunction.CombineDateTime(Now, tm)
            Else
                t.StartDtTm = Nothing
            End If
        End If

    End Sub
    Public Shared Function MedicareToTask(ByVal tm As Date) As Task

        Dim tsk As Task
        ' The -1 arguments land in FKID and TskParam1, not in ID.
        tsk = GetTask(Type.System, -1, -1)
        tsk.ID = 0
        tsk.IsActive = True
        tsk.OwnerStaffCode = CurrStaff.Key
        tsk.OwnerStaffID = CurrStaff.ID
        tsk.StartDtTm = DBFunction.CombineDateTime(Now(), tm)
        SetLastModify(tsk)
        ' The recurrence is replaced after StartDtTm is set and its pattern is written directly,
        ' so RecurrencePattern's reset does not run and the due date stays at the start.
        tsk.Recurrence = New TaskRecurrence
        tsk.Recurrence.TskRecurrPattern = TaskRecurrence.TaskRecurrencePattern.Daily
        tsk.Recurrence.Daily = New Daily
        tsk.Recurrence.Daily.EveryNDays = 1
        tsk.Recurrence.RecurrStartDt = Now
        tsk.TskSubType = Task.TaskSubType.Reports_Medicare

        MedicareToTask = tsk

    End Function

#End Region

#Region " IEditableObject Members "
    ''' <summary>
    ''' mIsEditing stops a nested BeginEdit from overwriting the snapshot. mIsEditableNew stays True
    ''' until the first EndEdit, and mIsEditableDirty is armed by the IsDirty setter.
    ''' </summary>
    Dim mIsEditing As Boolean = False, mIsEditableNew As Boolean = True, mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Copies the plain fields only. Detail, the recurrence objects, the action list and the
    ''' patient preview names are not captured. _maxdt_Old holds the start date, _mintm_Old holds
    ''' _startTm, and the _CurrStaff fields hold the last-modify values.
    ''' </summary>
    Public Sub BeginEdit() Implements ComponentModel.IEditableObject.BeginEdit
        If (mIsEditing = True) Then Exit Sub
        _tskStatusStr_Old = _tskStatusStr
        _tskstatus_Old = _tskstatus
        _lastErrMsg_Old = _lastErrMsg
        _issystem_Old = _issystem
        _CreateDtTm_Old = _CreateDtTm
        _ownerstaffid_Old = _ownerstaffid
        _ownerstaffcode_Old = _ownerstaffcode
        _id_Old = _id
        _isprivate_Old = _isprivate
        _isreminder_Old = _isreminder
        _reminderdttime_Old = _reminderdttime
        _isReminderShown_Old = _isReminderShown
        _iscomplete_Old = _iscomplete
        _IsArchived_Old = _IsArchived
        _isActive_Old = _isActive
        _reminderInMins_Old = _reminderInMins
        _isdirty_Old = _isdirty
        _tskpriority_Old = _tskpriority
        _CategoryName_Old = _CategoryName
        _subject_Old = _subject
        _CurrStaffID_Old = _lastmodifystaffid
        _CurrStaffCode_Old = _lastmodifystaffcode
        _lastmodifydttime_Old = _lastmodifydttime
        _lastmodifyisseen_Old = _lastmodifyisseen
        _duedttm_Old = _duedttm
        _maxdt_Old = _startdt
        _mintm_Old = _startTm
        _tsktyp_Old = _tskType
        _tsksubtyp_Old = _tsksubType
        _lastrundttm_Old = _lastRunDtTime
        _tskdeleted_Old = _isdeleted
        _fkid_Old = _tskfkid
        _param1_Old = _tskparam1
        _param2_Old = _tskparam2
        _dbnextrundttm_Old = _DBNextRunDtTime
        _tskNotes_Old = _notes
        _acceptedByStaffID_Old = _acceptedByStaffID
        _acceptedByStaffCode_Old = _acceptedByStaffCode
        _acceptedDt_Old = _acceptedDt
        _hasLoaded_Old = _hasLoaded
        _groupType_Old = _ownerType
        _groupid_Old = _GroupID
        mIsEditing = True
    End Sub
    Private _tskStatusStr_Old As String
    Private _tskstatus_Old As TaskStatus


    Private _lastErrMsg_Old As String
    Private _issystem_Old As Boolean
    Private _CreateDtTm_Old As Date
    Private _id_Old As Integer
    Private _isprivate_Old As Boolean
    Private _isreminder_Old As Boolean
    Private _reminderdttime_Old As Date
    Private _isReminderShown_Old As Boolean
    Private _iscomplete_Old As Boolean
    Private _IsArchived_Old As Boolean
    Private _isActive_Old As Boolean
    Private _reminderInMins_Old As Integer
    Private _isdirty_Old As Boolean
    Private _CategoryName_Old As String
    Private _subject_Old As String
    Private _CurrStaffID_Old As Integer
    Private _CurrStaffCode_Old As String
    Private _lastmodifydttime_Old As Date
    Private _lastmodifyisseen_Old As Boolean
    Private _duedttm_Old As Date
    Private _maxdt_Old As Date
    Private _mintm_Old As Date
    Private _tsktyp_Old As Task.Type
    Private _tsksubtyp_Old As Task.TaskSubType
    Private _lastrundttm_Old As Date
    Private _tskdeleted_Old As Boolean
    Private _fkid_Old As Integer
    Private _param1_Old As Integer
    Private _param2_Old As String
    Private _dbnextrundttm_Old As Date
    Private _tskNotes_Old As String
    Private _acceptedByStaffID_Old As Integer
    Private _acceptedByStaffCode_Old As String
    Private _acceptedDt_Old As Date
    Private _hasLoaded_Old As Boolean
    Private _groupType_Old As String
    Private _groupid_Old As Integer = -1

    ''' <summary>
    ''' Before the first EndEdit, cancelling only ends editing and restores nothing. Otherwise the
    ''' fields are written back directly, so no PropertyChanged is raised and the Detail and
    ''' Recurrence flags are left as they are.
    ''' </summary>
    Public Sub CancelEdit() Implements ComponentModel.IEditableObject.CancelEdit
        If mIsEditing = False Then Exit Sub
        If mIsEditableNew Then
            mIsEditing = False
            Exit Sub
        End If

        _tskStatusStr = _tskStatusStr_Old
        _tskstatus = _tskstatus_Old

        _lastErrMsg = _lastErrMsg_Old
        _issystem = _issystem_Old
        _CreateDtTm = _CreateDtTm_Old
        _ownerstaffid = _ownerstaffid_Old
        _ownerstaffcode = _ownerstaffcode_Old
        _id = _id_Old
        _isprivate = _isprivate_Old
        _isreminder = _isreminder_Old
        _reminderdttime = _reminderdttime_Old
        _isReminderShown = _isReminderShown_Old
        _iscomplete = _iscomplete_Old
        _IsArchived = _IsArchived_Old
        _isActive = _isActive_Old
        _reminderInMins = _reminderInMins_Old
        _isdirty = _isdirty_Old
        _tskpriority = _tskpriority_Old
        _CategoryName = _CategoryName_Old
        _subject = _subject_Old
        _lastmodifystaffid = _CurrStaffID_Old
        _lastmodifystaffcode = _CurrStaffCode_Old
        _lastmodifydttime = _lastmodifydttime_Old
        _lastmodifyisseen = _lastmodifyisseen_Old
        _duedttm = _duedttm_Old
        _startdt = _maxdt_Old
        _startTm = _mintm_Old
        _tskType = _tsktyp_Old
        _tsksubType = _tsksubtyp_Old
        _lastRunDtTime = _lastrundttm_Old
        _isdeleted = _tskdeleted_Old
        _tskfkid = _fkid_Old
        _tskparam1 = _param1_Old
        _tskparam2 = _param2_Old
        _DBNextRunDtTime = _dbnextrundttm_Old
        _notes = _tskNotes_Old
        _acceptedByStaffID = _acceptedByStaffID_Old
        _acceptedByStaffCode = _acceptedByStaffCode_Old
        _acceptedDt = _acceptedDt_Old
        _hasLoaded = _hasLoaded_Old
        _ownerType = _groupType_Old
        _GroupID = _groupid_Old
        mIsEditing = False

    End Sub

    ''' <summary>
    ''' Works even without BeginEdit. If any IsDirty = True happened since the last EndEdit, a
    ''' single "All" notification is raised and the flag is reset. After this, CancelEdit restores
    ''' snapshots.
    ''' </summary>
    Public Sub EndEdit() Implements ComponentModel.IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty = True Then OnPropertyChanged("All")
        mIsEditableDirty = False
    End Sub
#End Region
End Class
