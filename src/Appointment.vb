Option Compare Text

Imports HWSCommon

''' <summary>
''' One APPOINTMENT row: a slot in a staff member's book, with the patient and doctor details
''' copied into it. AppointmentFactory loads and stores it; Appointments passes its change events on.
''' </summary>
Public Class Appointment
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Key of the stored row. -1 means no key has been assigned yet. ID is read-only, so only
    ''' setID, the keyed constructor or RestoreState change this field.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarStaffID As Integer
    Private mvarMadeByID As Integer
    Private mvarPatientID As Integer = -1
    ''' <summary>
    ''' The day and the times are kept in separate Date fields. IsValid reads only the time-of-day
    ''' part of ForTime and ToTime, so their date parts never affect validity.
    ''' </summary>
    Private mvarForDate As Date
    Private mvarForTime As Date
    Private mvarToTime As Date
    Private mvarMadeDate As Date
    Private mvarMadeTime As Date
    Private mvarArrivalTime As Date
    ''' <summary>
    ''' String fields start as Nothing. The setters compare with StrComp, which treats Nothing as an
    ''' empty string, so assigning "" to a fresh object raises no event and leaves both dirty flags
    ''' unset.
    ''' </summary>
    Private mvarProcedure As String
    Private mvarStatus As String
    Private mvarAppFor As String
    Private mvarTitle As String
    Private mvarLastName As String
    Private mvarFirstName As String
    Private mvarMiddleInitial As String
    Private mvarPrefName As String
    Private mvarPatientSex As Enumerations.ESex
    Private mvarPatientNumber As Integer
    Private mvarDoctorCode As String
    Private mvarDoctorTitle As String
    Private mvarDoctorLastName As String
    Private mvarDoctorFirstName As String
    Private mvarDoctorMI As String
    Private mvarAppointmentClass As String
    Private mvarAppointmentArchived As Boolean
    Private mvarAppointmentIsRecall As Boolean
    Private mvarAppointmentShouldBeRecall As Boolean
    Private mvarInUse As Boolean
    Private mvarSubject As String
    Private mvarImportance As String
    Private mvarPrescribed As String
    Private mvarNotesBlob As String
    Private mvarMessage As String
    Private mvarRoom As Integer
    Private mvarCanComeEarlier As Boolean
    Private mvarTypeID As Integer
    Private mvarTypeName As String
    Private mvarNumOfBills As Integer
    Private mvarNumOfSMS As Integer
    Private mvarhasInventory As String
    Private mvarPatientBillType As String
    Private mvarPatientAgrencyCode As String
    ''' <summary>
    ''' Starts as Nothing. The setter compares with Nullable.Equals, so two Nothing values count as
    ''' equal, while Nothing against any date counts as a change.
    ''' </summary>
    Private mvarLastUpdated As Date?

    ''' <summary>
    ''' Set by every setter when a value really changes. Only clearDirty clears it, or RestoreState
    ''' bringing back an earlier False; EndEdit leaves it as it is.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' A record starts as new until clearNew is called, which is expected after it has been stored.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    ''' <summary>
    ''' Replaced as a whole through the InventoryUsedItems property. SaveState does not snapshot it,
    ''' so CancelEdit leaves whatever list was assigned during the edit.
    ''' </summary>
    Private mvarInventoryUsedItems As InventoryUsedItems
    ''' <summary>
    ''' Filled only through the Friend setters below. Neither those setters nor clearPatientAmtDue
    ''' touch the dirty flags or raise events, so these values never make the row look changed.
    ''' </summary>
    Private mvarPatientAmtDue As Single
    Private mvarPatientIsObstetric As Boolean
    ''' <summary>
    ''' Cached slot text. It stays Nothing until setText runs, and no property setter refreshes it,
    ''' so after a name, status or procedure change setText must run again for Text to match the
    ''' fields.
    ''' </summary>
    Private mvarText As String
    'Editing Variables
    Private mIsEditableDirty As Boolean = False
    'Local variables to store current status of Business Object
    Private mID As Integer
    ''' <summary>
    ''' The snapshot fields from here on mirror the mvar fields one for one. SaveState fills them
    ''' and RestoreState copies them back, so a new mvar field needs a line in both methods or a
    ''' restoring CancelEdit won't undo it.
    ''' </summary>
    Private mStaffID As Integer
    Private mMadeByID As Integer
    Private mPatientID As Integer
    Private mForDate As Date
    Private mForTime As Date
    Private mToTime As Date
    Private mMadeDate As Date
    Private mMadeTime As Date
    Private mArrivalTime As Date
    Private mProcedure As String
    Private mStatus As String
    Private mAppFor As String
    Private mTitle As String
    Private mLastName As String
    Private mFirstName As String
    Private mMiddleInitial As String
    Private mPrefName As String
    Private mPatientSex As Enumerations.ESex
    Private mPatientNumber As Integer
    Private mDoctorCode As String
    Private mDoctorTitle As String
    Private mDoctorLastName As String
    Private mDoctorFirstName As String
    Private mDoctorMI As String
    Private mAppointmentClass As String
    Private mAppointmentArchived As Boolean
    Private mAppointmentIsRecall As Boolean
    Private mAppointmentShouldBeRecall As Boolean
    Private mInUse As Boolean
    Private mSubject As String
    Private mImportance As String
    Private mPrescribed As String
    Private mNotesBlob As String
    Private mMessage As String
    Private mRoom As Integer
    Private mCanComeEarlier As Boolean
    Private mTypeID As Integer
    Private mTypeName As String
    Private mNumOfBills As Integer
    Private mNumOfSMS As Integer
    Private mhasInventory As String
    Private mPatientBillType As String
    Private mPatientAgrencyCode As String
    Private mLastUpdated As Date?
    ''' <summary>
    ''' The dirty and new flags are part of the snapshot, so a restoring cancel also returns IsDirty
    ''' and IsNew to their values when the edit began.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' True between BeginEdit and EndEdit or RestoreState. While it is set, OnPropertyChanged
    ''' suppresses PropertyChanged and a repeated BeginEdit keeps the first snapshot.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit, which decides whether CancelEdit removes the row or
    ''' restores it.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Raised with the single field's name outside an edit. At EndEdit it is raised once with the
    ''' name "All", and only if some field changed during the edit.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only from CancelEdit while mIsEditableNew is still True. On that path the class does
    ''' nothing else except end the edit.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' There is one of these events for each editable property. Unlike PropertyChanged, each one
    ''' still fires while an edit is open.
    ''' </summary>
    Public Event StaffIDChanged As System.EventHandler
    Public Event MadeByIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event ForDateChanged As System.EventHandler
    Public Event ForTimeChanged As System.EventHandler
    Public Event ToTimeChanged As System.EventHandler
    Public Event MadeDateChanged As System.EventHandler
    Public Event MadeTimeChanged As System.EventHandler
    Public Event ArrivalTimeChanged As System.EventHandler
    Public Event ProcedureChanged As System.EventHandler
    Public Event StatusChanged As System.EventHandler
    Public Event AppForChanged As System.EventHandler
    Public Event TitleChanged As System.EventHandler
    Public Event LastNameChanged As System.EventHandler
    Public Event FirstNameChanged As System.EventHandler
    Public Event MiddleInitialChanged As System.EventHandler
    Public Event PrefNameChanged As System.EventHandler
    Public Event PatientSexChanged As System.EventHandler
    Public Event PatientNumberChanged As System.EventHandler
    Public Event DoctorCodeChanged As System.EventHandler
    Public Event DoctorTitleChanged As System.EventHandler
    Public Event DoctorLastNameChanged As System.EventHandler
    Public Event DoctorFirstNameChanged As System.EventHandler
    Public Event DoctorMIChanged As System.EventHandler
    Public Event AppointmentClassChanged As System.EventHandler
    Public Event AppointmentArchivedChanged As System.EventHandler
    Public Event AppointmentIsRecallChanged As System.EventHandler
    Public Event AppointmentShouldBeRecallChanged As System.EventHandler
    Public Event InUseChanged As System.EventHandler
    Public Event SubjectChanged As System.EventHandler
    Public Event ImportanceChanged As System.EventHandler
    Public Event PrescribedChanged As System.EventHandler
    Public Event NotesBlobChanged As System.EventHandler
    Public Event MessageChanged As System.EventHandler
    Public Event RoomChanged As System.EventHandler
    Public Event CanComeEarlierChanged As System.EventHandler
    Public Event TypeIDChanged As System.EventHandler
    Public Event TypeNameChanged As System.EventHandler
    Public Event NumOfBillsChanged As System.EventHandler
    Public Event NumOfSMSChanged As System.EventHandler
    Public Event hasInventoryChanged As System.EventHandler
    Public Event PatientBillTypeChanged As System.EventHandler
    Public Event PatientAgrencyCodeChanged As System.EventHandler
    Public Event LastUpdatedChanged As System.EventHandler

    ''' <summary>
    ''' Every per-field notifier passes through here, so this is the only place where the edit-time
    ''' suppression of PropertyChanged is applied.
    ''' </summary>
    Protected Sub OnPropertyChanged( _
            ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, PropertyChanged is held back so a bound grid does not refresh
        ' after every field. EndEdit raises one "All" notification instead. The per-field events
        ' still fire during the edit.
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' CancelEdit raises RemoveMe through this single method.
    ''' </summary>
    Protected Sub OnRemoveMe( _
            ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' The string passed in matches the public property name, which a binding uses to find the
    ''' column to refresh. Renaming a property means changing the matching string in its notifier
    ''' too.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each per-field notifier keeps this order: the named event first, then PropertyChanged. Both
    ''' run after the setter has stored the new value and set the flags, so handlers read the new
    ''' state.
    ''' </summary>
    Protected Sub OnStaffIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StaffIDChanged(Me, e)
        OnPropertyChangedMethod("StaffID")
    End Sub
    Protected Sub OnMadeByIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent MadeByIDChanged(Me, e)
        OnPropertyChangedMethod("MadeByID")
    End Sub
    Protected Sub OnPatientIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnForDateChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ForDateChanged(Me, e)
        OnPropertyChangedMethod("ForDate")
    End Sub
    Protected Sub OnForTimeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ForTimeChanged(Me, e)
        OnPropertyChangedMethod("ForTime")
    End Sub
    Protected Sub OnToTimeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ToTimeChanged(Me, e)
        OnPropertyChangedMethod("ToTime")
    End Sub
    Protected Sub OnMadeDateChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent MadeDateChanged(Me, e)
        OnPropertyChangedMethod("MadeDate")
    End Sub
    Protected Sub OnMadeTimeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent MadeTimeChanged(Me, e)
        OnPropertyChangedMethod("MadeTime")
    End Sub
    Protected Sub OnArrivalTimeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ArrivalTimeChanged(Me, e)
        OnPropertyChangedMethod("ArrivalTime")
    End Sub
    Protected Sub OnProcedureChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ProcedureChanged(Me, e)
        OnPropertyChangedMethod("Procedure")
    End Sub
    Protected Sub OnStatusChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent StatusChanged(Me, e)
        OnPropertyChangedMethod("Status")
    End Sub
    Protected Sub OnAppForChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppForChanged(Me, e)
        OnPropertyChangedMethod("AppFor")
    End Sub
    Protected Sub OnTitleChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent TitleChanged(Me, e)
        OnPropertyChangedMethod("Title")
    End Sub
    Protected Sub OnLastNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent LastNameChanged(Me, e)
        OnPropertyChangedMethod("LastName")
    End Sub
    Protected Sub OnFirstNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent FirstNameChanged(Me, e)
        OnPropertyChangedMethod("FirstName")
    End Sub
    Protected Sub OnMiddleInitialChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent MiddleInitialChanged(Me, e)
        OnPropertyChangedMethod("MiddleInitial")
    End Sub
    Protected Sub OnPrefNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PrefNameChanged(Me, e)
        OnPropertyChangedMethod("PrefName")
    End Sub
    Protected Sub OnPatientSexChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientSexChanged(Me, e)
        OnPropertyChangedMethod("PatientSex")
    End Sub
    Protected Sub OnPatientNumberChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientNumberChanged(Me, e)
        OnPropertyChangedMethod("PatientNumber")
    End Sub
    Protected Sub OnDoctorCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorCodeChanged(Me, e)
        OnPropertyChangedMethod("DoctorCode")
    End Sub
    Protected Sub OnDoctorTitleChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorTitleChanged(Me, e)
        OnPropertyChangedMethod("DoctorTitle")
    End Sub
    Protected Sub OnDoctorLastNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorLastNameChanged(Me, e)
        OnPropertyChangedMethod("DoctorLastName")
    End Sub
    Protected Sub OnDoctorFirstNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorFirstNameChanged(Me, e)
        OnPropertyChangedMethod("DoctorFirstName")
    End Sub
    Protected Sub OnDoctorMIChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent DoctorMIChanged(Me, e)
        OnPropertyChangedMethod("DoctorMI")
    End Sub
    Protected Sub OnAppointmentClassChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppointmentClassChanged(Me, e)
        OnPropertyChangedMethod("AppointmentClass")
    End Sub
    Protected Sub OnAppointmentArchivedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppointmentArchivedChanged(Me, e)
        OnPropertyChangedMethod("AppointmentArchived")
    End Sub
    Protected Sub OnAppointmentIsRecallChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppointmentIsRecallChanged(Me, e)
        OnPropertyChangedMethod("AppointmentIsRecall")
    End Sub
    Protected Sub OnAppointmentShouldBeRecallChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent AppointmentShouldBeRecallChanged(Me, e)
        OnPropertyChangedMethod("AppointmentShouldBeRecall")
    End Sub
    Protected Sub OnInUseChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent InUseChanged(Me, e)
        OnPropertyChangedMethod("InUse")
    End Sub
    Protected Sub OnSubjectChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent SubjectChanged(Me, e)
        OnPropertyChangedMethod("Subject")
    End Sub
    Protected Sub OnImportanceChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent ImportanceChanged(Me, e)
        OnPropertyChangedMethod("Importance")
    End Sub
    Protected Sub OnPrescribedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PrescribedChanged(Me, e)
        OnPropertyChangedMethod("Prescribed")
    End Sub
    Protected Sub OnNotesBlobChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NotesBlobChanged(Me, e)
        OnPropertyChangedMethod("NotesBlob")
    End Sub
    Protected Sub OnMessageChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent MessageChanged(Me, e)
        OnPropertyChangedMethod("Message")
    End Sub
    Protected Sub OnRoomChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent RoomChanged(Me, e)
        OnPropertyChangedMethod("Room")
    End Sub
    Protected Sub OnCanComeEarlierChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent CanComeEarlierChanged(Me, e)
        OnPropertyChangedMethod("CanComeEarlier")
    End Sub
    Protected Sub OnTypeIDChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent TypeIDChanged(Me, e)
        OnPropertyChangedMethod("TypeID")
    End Sub
    Protected Sub OnTypeNameChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent TypeNameChanged(Me, e)
        OnPropertyChangedMethod("TypeName")
    End Sub
    Protected Sub OnNumOfBillsChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NumOfBillsChanged(Me, e)
        OnPropertyChangedMethod("NumOfBills")
    End Sub
    Protected Sub OnNumOfSMSChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent NumOfSMSChanged(Me, e)
        OnPropertyChangedMethod("NumOfSMS")
    End Sub
    Protected Sub OnhasInventoryChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent hasInventoryChanged(Me, e)
        OnPropertyChangedMethod("hasInventory")
    End Sub
    Protected Sub OnPatientBillTypeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientBillTypeChanged(Me, e)
        OnPropertyChangedMethod("PatientBillType")
    End Sub
    Protected Sub OnPatientAgrencyCodeChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent PatientAgrencyCodeChanged(Me, e)
        OnPropertyChangedMethod("PatientAgrencyCode")
    End Sub
    ''' <summary>
    ''' A timestamp change raises the same notifications as a user edit, so listeners can't tell the
    ''' two apart from these events.
    ''' </summary>
    Protected Sub OnLastUpdatedChanged( _
            ByVal e As System.EventArgs)
        RaiseEvent LastUpdatedChanged(Me, e)
        OnPropertyChangedMethod("LastUpdated")
    End Sub

    ''' <summary>
    ''' Read-only. An object built with the parameterless constructor reports -1 here until setID is
    ''' called.
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            ID = mvarID
        End Get
    End Property

    ''' <summary>
    ''' Every setter follows one pattern. If the value is unchanged it skips; otherwise it stores
    ''' the value, sets mvarIsDirty and mIsEditableDirty, then raises its notifications. The
    ''' equality check keeps repeated assignments of the same value silent.
    ''' </summary>
    Public Property StaffID() As Integer
        Get
            StaffID = mvarStaffID
        End Get
        Set(ByVal Value As Integer)
            ' Plain integer comparison. StaffID must be above 0 for IsValid to return True.
            If mvarStaffID <> Value Then
                mvarStaffID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStaffIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property MadeByID() As Integer
        Get
            MadeByID = mvarMadeByID
        End Get
        Set(ByVal Value As Integer)
            If mvarMadeByID <> Value Then
                mvarMadeByID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMadeByIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The patient booked; -1 when the slot holds no patient (stored as NULL).
    ''' </summary>
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientID <> Value Then
                mvarPatientID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ForDate() As Date
        Get
            ForDate = mvarForDate
        End Get
        Set(ByVal Value As Date)
            ' The day fields compare with CmpDateSame instead of <>, so that helper, not a full
            ' Date comparison, decides what counts as an unchanged day.
            If Not CmpDateSame(mvarForDate, Value) Then
                mvarForDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnForDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ForTime() As Date
        Get
            ForTime = mvarForTime
        End Get
        Set(ByVal Value As Date)
            ' Here <> compares the whole Date value, date part included. 09:00 on two different
            ' days therefore counts as a change, even though IsValid reads only the time of day.
            If mvarForTime <> Value Then
                mvarForTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnForTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ToTime() As Date
        Get
            ToTime = mvarToTime
        End Get
        Set(ByVal Value As Date)
            If mvarToTime <> Value Then
                mvarToTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnToTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property MadeDate() As Date
        Get
            MadeDate = mvarMadeDate
        End Get
        Set(ByVal Value As Date)
            ' Same day comparison as ForDate, through CmpDateSame.
            If Not CmpDateSame(mvarMadeDate, Value) Then
                mvarMadeDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMadeDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property MadeTime() As Date
        Get
            MadeTime = mvarMadeTime
        End Get
        Set(ByVal Value As Date)
            If mvarMadeTime <> Value Then
                mvarMadeTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMadeTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property ArrivalTime() As Date
        Get
            ArrivalTime = mvarArrivalTime
        End Get
        Set(ByVal Value As Date)
            If mvarArrivalTime <> Value Then
                mvarArrivalTime = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnArrivalTimeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Procedure() As String
        Get
            Procedure = mvarProcedure
        End Get
        Set(ByVal Value As String)
            ' Option Compare Text makes StrComp case-insensitive here. Changing "consult" to
            ' "Consult" returns 0, so the new casing is not stored, no event fires and the row is
            ' not marked dirty.
            If StrComp(mvarProcedure, Value) <> 0 Then
                mvarProcedure = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProcedureChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Status() As String
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As String)
            ' The same text comparison applies to Status, so a case-only change keeps the old
            ' casing.
            If StrComp(mvarStatus, Value) <> 0 Then
                mvarStatus = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnStatusChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property AppFor() As String
        Get
            AppFor = mvarAppFor
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAppFor, Value) <> 0 Then
                mvarAppFor = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppForChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTitle, Value) <> 0 Then
                mvarTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Name fields feed PatientName on every read, and Text only after setText. A case-only edit is
    ''' ignored by the StrComp check.
    ''' </summary>
    Public Property LastName() As String
        Get
            LastName = mvarLastName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLastName, Value) <> 0 Then
                mvarLastName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLastNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property FirstName() As String
        Get
            FirstName = mvarFirstName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFirstName, Value) <> 0 Then
                mvarFirstName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFirstNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property MiddleInitial() As String
        Get
            MiddleInitial = mvarMiddleInitial
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMiddleInitial, Value) <> 0 Then
                mvarMiddleInitial = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMiddleInitialChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PrefName() As String
        Get
            PrefName = mvarPrefName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPrefName, Value) <> 0 Then
                mvarPrefName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPrefNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PatientSex() As Enumerations.ESex
        Get
            PatientSex = mvarPatientSex
        End Get
        Set(ByVal Value As Enumerations.ESex)
            ' Enum values compare by their underlying number.
            If mvarPatientSex <> Value Then
                mvarPatientSex = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientSexChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PatientNumber() As Integer
        Get
            PatientNumber = mvarPatientNumber
        End Get
        Set(ByVal Value As Integer)
            If mvarPatientNumber <> Value Then
                mvarPatientNumber = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientNumberChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The doctor fields follow the same case-insensitive check as the patient names.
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
    Public Property DoctorTitle() As String
        Get
            DoctorTitle = mvarDoctorTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDoctorTitle, Value) <> 0 Then
                mvarDoctorTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DoctorLastName() As String
        Get
            DoctorLastName = mvarDoctorLastName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDoctorLastName, Value) <> 0 Then
                mvarDoctorLastName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorLastNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DoctorFirstName() As String
        Get
            DoctorFirstName = mvarDoctorFirstName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDoctorFirstName, Value) <> 0 Then
                mvarDoctorFirstName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorFirstNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DoctorMI() As String
        Get
            DoctorMI = mvarDoctorMI
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDoctorMI, Value) <> 0 Then
                mvarDoctorMI = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDoctorMIChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property AppointmentClass() As String
        Get
            AppointmentClass = mvarAppointmentClass
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAppointmentClass, Value) <> 0 Then
                mvarAppointmentClass = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppointmentClassChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean fields use &lt;&gt;, so only a real change from False to True, or back, raises the
    ''' event.
    ''' </summary>
    Public Property AppointmentArchived() As Boolean
        Get
            AppointmentArchived = mvarAppointmentArchived
        End Get
        Set(ByVal Value As Boolean)
            If mvarAppointmentArchived <> Value Then
                mvarAppointmentArchived = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppointmentArchivedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property AppointmentIsRecall() As Boolean
        Get
            AppointmentIsRecall = mvarAppointmentIsRecall
        End Get
        Set(ByVal Value As Boolean)
            If mvarAppointmentIsRecall <> Value Then
                mvarAppointmentIsRecall = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppointmentIsRecallChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property AppointmentShouldBeRecall() As Boolean
        Get
            AppointmentShouldBeRecall = mvarAppointmentShouldBeRecall
        End Get
        Set(ByVal Value As Boolean)
            If mvarAppointmentShouldBeRecall <> Value Then
                mvarAppointmentShouldBeRecall = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppointmentShouldBeRecallChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property InUse() As Boolean
        Get
            InUse = mvarInUse
        End Get
        Set(ByVal Value As Boolean)
            If mvarInUse <> Value Then
                mvarInUse = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnInUseChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Subject() As String
        Get
            Subject = mvarSubject
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSubject, Value) <> 0 Then
                mvarSubject = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSubjectChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Importance() As String
        Get
            Importance = mvarImportance
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarImportance, Value) <> 0 Then
                mvarImportance = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnImportanceChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Prescribed() As String
        Get
            Prescribed = mvarPrescribed
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPrescribed, Value) <> 0 Then
                mvarPrescribed = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPrescribedChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property NotesBlob() As String
        Get
            NotesBlob = mvarNotesBlob
        End Get
        Set(ByVal Value As String)
            ' hasNotes reads this field directly. Setting NotesBlob to "   " on an empty object
            ' stores it and marks the row dirty, yet hasNotes still returns False.
            If StrComp(mvarNotesBlob, Value) <> 0 Then
                mvarNotesBlob = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesBlobChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Message() As String
        Get
            Message = mvarMessage
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarMessage, Value) <> 0 Then
                mvarMessage = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMessageChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The room number is stored as given; nothing here checks its range.
    ''' </summary>
    Public Property Room() As Integer
        Get
            Room = mvarRoom
        End Get
        Set(ByVal Value As Integer)
            If mvarRoom <> Value Then
                mvarRoom = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRoomChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property CanComeEarlier() As Boolean
        Get
            CanComeEarlier = mvarCanComeEarlier
        End Get
        Set(ByVal Value As Boolean)
            If mvarCanComeEarlier <> Value Then
                mvarCanComeEarlier = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCanComeEarlierChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property TypeID() As Integer
        Get
            TypeID = mvarTypeID
        End Get
        Set(ByVal Value As Integer)
            If mvarTypeID <> Value Then
                mvarTypeID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTypeIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property TypeName() As String
        Get
            TypeName = mvarTypeName
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTypeName, Value) <> 0 Then
                mvarTypeName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTypeNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The counts are stored as given, with no range check, so a negative value is accepted.
    ''' </summary>
    Public Property NumOfBills() As Integer
        Get
            NumOfBills = mvarNumOfBills
        End Get
        Set(ByVal Value As Integer)
            If mvarNumOfBills <> Value Then
                mvarNumOfBills = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNumOfBillsChanged(EventArgs.Empty)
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
    ''' APPOINTMENT_HAS_INVENTORY as read from the row.
    ''' </summary>
    Public Property hasInventory() As String
        Get
            hasInventory = mvarhasInventory
        End Get
        Set(ByVal Value As String)
            ' Compared as text like the other strings, so a stored value that differs only in case
            ' doesn't count as a change.
            If StrComp(mvarhasInventory, Value) <> 0 Then
                mvarhasInventory = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnhasInventoryChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PatientBillType() As String
        Get
            PatientBillType = mvarPatientBillType
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientBillType, Value) <> 0 Then
                mvarPatientBillType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientBillTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PatientAgrencyCode() As String
        Get
            PatientAgrencyCode = mvarPatientAgrencyCode
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPatientAgrencyCode, Value) <> 0 Then
                mvarPatientAgrencyCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPatientAgrencyCodeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Row timestamp returned by the insert and update procedures; sent back on the next update so
    ''' a change made elsewhere in between is detected.
    ''' </summary>
    Public Property LastUpdated() As Date?
        Get
            LastUpdated = mvarLastUpdated
        End Get
        Set(ByVal Value As Date?)
            ' Worked cases: Nothing to a date is a change, the same date assigned twice is not,
            ' and Nothing to Nothing is not. Setting it marks the row dirty, so code that writes
            ' back the timestamp after a save must call clearDirty afterwards to leave IsDirty
            ' False.
            If Not Nullable.Equals(mvarLastUpdated, Value) Then
                mvarLastUpdated = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLastUpdatedChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from construction until clearNew. New(id) starts it at False, and RestoreState can
    ''' bring back the snapshot value.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property
    ''' <summary>
    ''' Stays True across EndEdit. Only clearDirty, or a CancelEdit that restores an earlier False,
    ''' resets it.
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
        ' Bypasses the dirty flags and events, so assigning the key neither makes the row look
        ' edited nor notifies bound views.
        mvarID = id
    End Sub

    ''' <summary>
    ''' Setting a property to a different value sets the flags again.
    ''' </summary>
    Friend Sub clearDirty()
        ' Leaves mIsEditableDirty alone, so an open edit that changed fields still raises "All" at
        ' EndEdit.
        mvarIsDirty = False
    End Sub

    Friend Sub clearNew()
        ' Independent of setID: clearing this flag assigns no key, and setID leaves this flag
        ' alone.
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' The inventory used in this appointment; AppointmentFactory.addInvUsedItems replaces it with the
    ''' stored rows and updateInvUsed writes it back.
    ''' </summary>
    Public Property InventoryUsedItems() As InventoryUsedItems
        Get
            ' Not Nothing after construction unless a caller assigns Nothing through the setter.
            Return mvarInventoryUsedItems
        End Get
        Set(ByVal Value As InventoryUsedItems)
            ' No equality check, dirty flag or event here, so replacing the list is invisible to
            ' IsDirty and to bound views.
            mvarInventoryUsedItems = Value
        End Set
    End Property

    ''' <summary>
    ''' Amount the patient still owes, as appointmentsview reports it; 0 unless the row came from
    ''' that view.
    ''' </summary>
    Public ReadOnly Property PatientAmtDue() As Single
        Get
            Return mvarPatientAmtDue
        End Get
    End Property

    ''' <summary>
    ''' Filled only by setPatientIsObstetric and reset by clearPatientAmtDue; otherwise False.
    ''' </summary>
    Public ReadOnly Property PatientIsObstetric() As Boolean
        Get
            Return mvarPatientIsObstetric
        End Get
    End Property

    ''' <summary>
    ''' Friend only, so code outside the assembly can't change the amount. The value is stored
    ''' without rounding or range checks.
    ''' </summary>
    Friend Sub setPatientAmtDue(ByVal amt As Single)
        mvarPatientAmtDue = amt
    End Sub

    ''' <summary>
    ''' Like setPatientAmtDue, this raises no events and leaves the dirty flags untouched.
    ''' </summary>
    Friend Sub setPatientIsObstetric(ByVal value As Boolean)
        mvarPatientIsObstetric = value
    End Sub

    Friend Sub clearPatientAmtDue()
        ' Resets both view-derived values at once: the amount goes to 0 and the obstetric flag to
        ' False, with no events raised.
        mvarPatientAmtDue = 0
        mvarPatientIsObstetric = False
    End Sub

    Public ReadOnly Property hasNotes() As Boolean
        Get
            ' Trim turns Nothing into an empty string, and under Option Compare Text the <> is a
            ' text comparison. So Nothing, "" and "   " all give False, while any visible
            ' character gives True.
            Return Trim(mvarNotesBlob) <> ""
        End Get
    End Property

    ''' <summary>
    ''' An appointment can be stored once it belongs to a staff member and ends after it starts.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            ' Compares times of day only. ForTime 09:00, ToTime 09:30 and StaffID 4 give True.
            ' Equal times, StaffID 0, or a ToTime of 00:00 (the smallest time of day) give False.
            Return mvarStaffID > 0 AndAlso mvarToTime.TimeOfDay > mvarForTime.TimeOfDay
        End Get
    End Property

    ''' <summary>
    ''' The patient's name as the appointment book shows it (preferred name first).
    ''' </summary>
    Public ReadOnly Property PatientName() As String
        Get
            ' Built fresh on each read, so it always reflects the current field values, unlike the
            ' cached Text.
            Return New AppointmentTextManager().getName(Me, True)
        End Get
    End Property

    ''' <summary>
    ''' The text of the slot, NAME;STATUS;PROCEDURE, as set by setText.
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            ' Nothing until setText has run at least once.
            Return mvarText
        End Get
    End Property

    Friend Sub setText()
        ' Captures the fields as they are at this moment; later setter calls don't update the
        ' result.
        mvarText = New AppointmentTextManager().getText(Me)
    End Sub

    ''' <summary>
    ''' The search and report tool describes appointments through AppointmentFactory.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Or evaluates both sides, and typ must not be Nothing because typ.Equals is called on it.
        ' The check uses this object's runtime type, so a derived type is accepted too.
        ' GetType(Appointment) on an Appointment gets a factory; GetType(String) gets Nothing.
        If typ.Equals(Me.GetType) Or typ.IsSubclassOf(Me.GetType) Then
            ' Creates a new factory on each call; nothing is cached here.
            Return New AppointmentFactory()
        Else
            Return Nothing
        End If
    End Function

#Region " IEditableObject "

    ''' <summary>
    ''' Overridable; an override that skips the base call also skips SaveState, so mIsEditing stays
    ''' False and a later CancelEdit does nothing at all.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Grids may call BeginEdit more than once, so a repeated call keeps the first snapshot.
        If Not mIsEditing Then
            ' SaveState sets mIsEditing, so the snapshot is taken before any edit.
            ' mIsEditableDirty is then reset so EndEdit announces only changes made during this
            ' edit.
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' When no edit is open, CancelEdit does nothing.
        If mIsEditing Then
            ' A row never confirmed by EndEdit asks its owner to drop it through RemoveMe.
            If mIsEditableNew Then
                ' No fields are restored on this path. Only the event is raised and the edit ends,
                ' so the object keeps any values set during the edit.
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' RestoreState copies the fields back directly, raising no per-field or
                ' PropertyChanged events, and it ends the edit itself.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing must be cleared first. OnPropertyChanged suppresses notifications while it is
        ' True, so with the order swapped the "All" notification would be dropped.
        mIsEditing = False
        ' From the first EndEdit on, a later CancelEdit restores the snapshot instead of raising
        ' RemoveMe.
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' "All" is not a property name; listeners receive it exactly as written here.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        ' Also reached when EndEdit runs without a prior BeginEdit, and that call still clears
        ' mIsEditableNew.
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Set first. From here until the edit ends, PropertyChanged is suppressed.
        mIsEditing = True
        ' The ID is in the snapshot, so a setID made during an edit is undone by a restoring
        ' CancelEdit.
        mID = mvarID
        mStaffID = mvarStaffID
        mMadeByID = mvarMadeByID
        mPatientID = mvarPatientID
        mForDate = mvarForDate
        mForTime = mvarForTime
        mToTime = mvarToTime
        mMadeDate = mvarMadeDate
        mMadeTime = mvarMadeTime
        mArrivalTime = mvarArrivalTime
        mProcedure = mvarProcedure
        mStatus = mvarStatus
        mAppFor = mvarAppFor
        mTitle = mvarTitle
        mLastName = mvarLastName
        mFirstName = mvarFirstName
        mMiddleInitial = mvarMiddleInitial
        mPrefName = mvarPrefName
        mPatientSex = mvarPatientSex
        mPatientNumber = mvarPatientNumber
        mDoctorCode = mvarDoctorCode
        mDoctorTitle = mvarDoctorTitle
        mDoctorLastName = mvarDoctorLastName
        mDoctorFirstName = mvarDoctorFirstName
        mDoctorMI = mvarDoctorMI
        mAppointmentClass = mvarAppointmentClass
        mAppointmentArchived = mvarAppointmentArchived
        mAppointmentIsRecall = mvarAppointmentIsRecall
        mAppointmentShouldBeRecall = mvarAppointmentShouldBeRecall
        mInUse = mvarInUse
        mSubject = mvarSubject
        mImportance = mvarImportance
        mPrescribed = mvarPrescribed
        mNotesBlob = mvarNotesBlob
        mMessage = mvarMessage
        mRoom = mvarRoom
        mCanComeEarlier = mvarCanComeEarlier
        mTypeID = mvarTypeID
        mTypeName = mvarTypeName
        mNumOfBills = mvarNumOfBills
        mNumOfSMS = mvarNumOfSMS
        mhasInventory = mvarhasInventory
        mPatientBillType = mvarPatientBillType
        mPatientAgrencyCode = mvarPatientAgrencyCode
        mLastUpdated = mvarLastUpdated
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Copies every snapshot field back, including the ID and both flags. InventoryUsedItems, the
    ''' view-derived values and the cached Text are not in the snapshot and keep their current
    ''' values.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarStaffID = mStaffID
        mvarMadeByID = mMadeByID
        mvarPatientID = mPatientID
        mvarForDate = mForDate
        mvarForTime = mForTime
        mvarToTime = mToTime
        mvarMadeDate = mMadeDate
        mvarMadeTime = mMadeTime
        mvarArrivalTime = mArrivalTime
        mvarProcedure = mProcedure
        mvarStatus = mStatus
        mvarAppFor = mAppFor
        mvarTitle = mTitle
        mvarLastName = mLastName
        mvarFirstName = mFirstName
        mvarMiddleInitial = mMiddleInitial
        mvarPrefName = mPrefName
        mvarPatientSex = mPatientSex
        mvarPatientNumber = mPatientNumber
        mvarDoctorCode = mDoctorCode
        mvarDoctorTitle = mDoctorTitle
        mvarDoctorLastName = mDoctorLastName
        mvarDoctorFirstName = mDoctorFirstName
        mvarDoctorMI = mDoctorMI
        mvarAppointmentClass = mAppointmentClass
        mvarAppointmentArchived = mAppointmentArchived
        mvarAppointmentIsRecall = mAppointmentIsRecall
        mvarAppointmentShouldBeRecall = mAppointmentShouldBeRecall
        mvarInUse = mInUse
        mvarSubject = mSubject
        mvarImportance = mImportance
        mvarPrescribed = mPrescribed
        mvarNotesBlob = mNotesBlob
        mvarMessage = mMessage
        mvarRoom = mRoom
        mvarCanComeEarlier = mCanComeEarlier
        mvarTypeID = mTypeID
        mvarTypeName = mTypeName
        mvarNumOfBills = mNumOfBills
        mvarNumOfSMS = mNumOfSMS
        mvarhasInventory = mhasInventory
        mvarPatientBillType = mPatientBillType
        mvarPatientAgrencyCode = mPatientAgrencyCode
        mvarLastUpdated = mLastUpdated
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Ending the edit here means the restore path of CancelEdit needs no separate reset of
        ' mIsEditing.
        mIsEditing = False
    End Sub

#End Region

    ''' <summary>
    ''' Every object starts with its own inventory list, so InventoryUsedItems is not Nothing on a
    ''' fresh object. ID stays -1 and IsNew stays True.
    ''' </summary>
    Public Sub New()
        mvarInventoryUsedItems = New InventoryUsedItems(-1, -1)
    End Sub

    Public Sub New(ByVal id As Integer)
        ' Runs the parameterless constructor first, so a keyed object gets its inventory list too.
        Me.New()
        ' An object built with its key is a stored row, so a save updates it.
        mvarID = id
        ' New(42) gives ID 42, IsNew False and IsDirty False. PatientID stays -1 until it is set.
        mvarIsNew = False
    End Sub

End Class
