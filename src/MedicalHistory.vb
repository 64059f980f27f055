Imports HWSCommon.Enums

''' <summary>
''' One past-history entry of a patient (MEDICAL_HISTORY row), loaded and saved by MedicalHistoryDBLayer
''' and held in MedicalHistories. HistoryID and PatientID are set only through setHistoryId and setPatientId.
''' </summary>
Public Class MedicalHistory
    Implements System.ComponentModel.IEditableObject
    Implements SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Both ids start at -1 until setHistoryId and setPatientId assign them; unlike the property
    ''' setters, those two raise their events even when the value does not change.
    ''' </summary>
    Private mvarHistoryID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarHistoryYear As String
    ''' <summary>
    ''' Unset dates hold Date's default value (Nothing, the first day of year 1); HistDateStr treats
    ''' that and Date.MaxValue as no date.
    ''' </summary>
    Private mvarRecDate As Date
    Private mvarHistoryDate As Date
    Private mvarHistoryPeriod As String
    ''' <summary>
    ''' Age is stored as entered; no range is checked.
    ''' </summary>
    Private mvarAge As Integer
    Private mvarSide As Side
    Private mvarCondition As String
    Private mvarHeriditary As Boolean
    Private mvarConfidential As Boolean
    Private mvarSurgical As Boolean
    Private mvarFamily As Boolean
    Private mvarActiveTemp As String
    Private mvarComment As String
    Private mvarFamilyDetails As String
    Private mvarIsMedical As Boolean
    Private mvarICPCCODE As String
    Private mvarTERMCODE As String
    Private mvarICPCCODE6 As String
    Private mvarMedCode As String
    ''' <summary>
    ''' Nothing means the entry is linked to no appointment; Nothing and 0 are different values for
    ''' the setter's comparison.
    ''' </summary>
    Private mvarAppointmentID As Nullable(Of Integer)
    Private mvarHistoryType As MedicalHistoryType
    Private mvarRemissionDate As Date
    ''' <summary>
    ''' Set by any setter that stores a different value and by every call to setHistoryId or
    ''' setPatientId; cleared only by clearDirty, or put back by CancelEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and stays so until clearNew; BeginEdit's snapshot includes it, so CancelEdit
    ''' restores it too.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Backup copy taken by BeginEdit and put back by CancelEdit.
    ''' </summary>
    Private mHistoryID As Integer
    ''' <summary>
    ''' mHistoryID and mPatientID let CancelEdit undo setHistoryId and setPatientId calls made
    ''' during an edit.
    ''' </summary>
    Private mPatientID As Integer
    Private mHistoryYear As String
    Private mRecDate As Date
    Private mHistoryDate As Date
    Private mHistoryPeriod As String
    Private mAge As Integer
    Private mSide As Side
    Private mCondition As String
    Private mHeriditary As Boolean
    Private mConfidential As Boolean
    Private mSurgical As Boolean
    Private mFamily As Boolean
    Private mActiveTemp As String
    Private mComment As String
    Private mFamilyDetails As String
    Private mIsMedical As Boolean
    Private mICPCCODE As String
    Private mTERMCODE As String
    Private mICPCCODE6 As String
    Private mMedCode As String
    Private mAppointmentID As Nullable(Of Integer)
    Private mHistoryType As MedicalHistoryType
    Private mRemissionDate As Date
    Private mIsDirty As Boolean
    ''' <summary>
    ''' The flags are snapshotted with the fields, so CancelEdit also undoes a dirty flag raised
    ''' during the edit.
    ''' </summary>
    Private mIsNew As Boolean
    ''' <summary>
    ''' True when anything changed since the last BeginEdit, including setHistoryId and
    ''' setPatientId; EndEdit uses it to decide whether to raise "All".
    ''' </summary>
    Private mIsEditableDirty As Boolean = False

    ''' <summary>
    ''' Read-only, so binding cannot change it; setHistoryId is the only way.
    ''' </summary>
    Public ReadOnly Property HistoryID() As Integer
        Get
            Return mvarHistoryID
        End Get
    End Property

    Public ReadOnly Property PatientID() As Integer
        Get
            Return mvarPatientID
        End Get
    End Property

    Public Property HistoryYear() As String
        Get
            Return mvarHistoryYear
        End Get
        Set(ByVal Value As String)
            ' Object.Equals compares strings by value and with case, and treats Nothing and "" as
            ' different, so "abc" to "ABC" or Nothing to "" counts as a change and marks the entry
            ' dirty.
            If Not Object.Equals(mvarHistoryYear, Value) Then
                mvarHistoryYear = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryYearChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RecDate() As Date
        Get
            Return mvarRecDate
        End Get
        Set(ByVal Value As Date)
            ' The boxed dates are compared by value, so setting the same date again raises
            ' nothing; a different time of day on the same date is a change.
            If Not Object.Equals(mvarRecDate, Value) Then
                mvarRecDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRecDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HistoryDate() As Date
        Get
            Return mvarHistoryDate
        End Get
        Set(ByVal Value As Date)
            ' HistoryDate is what HistDateStr prints when it is set.
            If Not Object.Equals(mvarHistoryDate, Value) Then
                mvarHistoryDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HistoryPeriod() As String
        Get
            Return mvarHistoryPeriod
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarHistoryPeriod, Value) Then
                mvarHistoryPeriod = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryPeriodChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Age() As Integer
        Get
            Return mvarAge
        End Get
        Set(ByVal Value As Integer)
            ' Boxed Integers compare by value; the same age again is not a change.
            If Not Object.Equals(mvarAge, Value) Then
                mvarAge = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAgeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Side() As Side
        Get
            Return mvarSide
        End Get
        Set(ByVal Value As Side)
            ' Side values compare as enum values, so only a different member is a change.
            If Not Object.Equals(mvarSide, Value) Then
                mvarSide = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSideChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Condition() As String
        Get
            Return mvarCondition
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarCondition, Value) Then
                mvarCondition = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnConditionChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Heriditary() As Boolean
        Get
            Return mvarHeriditary
        End Get
        Set(ByVal Value As Boolean)
            ' Only flipping the flag counts as a change; setting it to its current value raises
            ' nothing.
            If Not Object.Equals(mvarHeriditary, Value) Then
                mvarHeriditary = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeriditaryChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Confidential() As Boolean
        Get
            Return mvarConfidential
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarConfidential, Value) Then
                mvarConfidential = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnConfidentialChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Surgical() As Boolean
        Get
            Return mvarSurgical
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarSurgical, Value) Then
                mvarSurgical = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSurgicalChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Family() As Boolean
        Get
            Return mvarFamily
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarFamily, Value) Then
                mvarFamily = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFamilyChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ActiveTemp() As String
        Get
            Return mvarActiveTemp
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarActiveTemp, Value) Then
                mvarActiveTemp = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveTempChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return mvarComment
        End Get
        Set(ByVal Value As String)
            ' Comment and Condition are free text; the setter keeps whatever is given, including
            ' Nothing.
            If Not Object.Equals(mvarComment, Value) Then
                mvarComment = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCommentChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property FamilyDetails() As String
        Get
            Return mvarFamilyDetails
        End Get
        Set(ByVal Value As String)
            ' FamilyDetails is kept apart from the Family flag; changing one does not change the
            ' other.
            If Not Object.Equals(mvarFamilyDetails, Value) Then
                mvarFamilyDetails = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFamilyDetailsChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsMedical() As Boolean
        Get
            Return mvarIsMedical
        End Get
        Set(ByVal Value As Boolean)
            If Not Object.Equals(mvarIsMedical, Value) Then
                mvarIsMedical = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsMedicalChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ICPCCODE() As String
        Get
            Return mvarICPCCODE
        End Get
        Set(ByVal Value As String)
            ' The three code fields are independent here: setting ICPCCODE changes neither
            ' TERMCODE nor ICPCCODE6.
            If Not Object.Equals(mvarICPCCODE, Value) Then
                mvarICPCCODE = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnICPCCODEChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TERMCODE() As String
        Get
            Return mvarTERMCODE
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarTERMCODE, Value) Then
                mvarTERMCODE = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTERMCODEChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ICPCCODE6() As String
        Get
            Return mvarICPCCODE6
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarICPCCODE6, Value) Then
                mvarICPCCODE6 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnICPCCODE6Changed(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MedCode() As String
        Get
            Return mvarMedCode
        End Get
        Set(ByVal Value As String)
            If Not Object.Equals(mvarMedCode, Value) Then
                mvarMedCode = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnMedCodeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property AppointmentID() As Nullable(Of Integer)
        Get
            Return mvarAppointmentID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' Nullable values compare by content: Nothing against Nothing is no change, while 5 to
            ' Nothing, or Nothing to 0, is a change and raises AppointmentIDChanged.
            If Not Object.Equals(mvarAppointmentID, Value) Then
                mvarAppointmentID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAppointmentIDChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HistoryType() As MedicalHistoryType
        Get
            Return mvarHistoryType
        End Get
        Set(ByVal Value As MedicalHistoryType)
            ' HistoryType is stored as given; nothing here checks it against IsMedical, Surgical
            ' or Family.
            If Not Object.Equals(mvarHistoryType, Value) Then
                mvarHistoryType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHistoryTypeChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RemissionDate() As Date
        Get
            Return mvarRemissionDate
        End Get
        Set(ByVal Value As Date)
            ' Setting RemissionDate back to the default Date is a change like any other and marks
            ' the entry dirty.
            If Not Object.Equals(mvarRemissionDate, Value) Then
                mvarRemissionDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRemissionDateChanged(System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column of the history table in letters: the problem date when one is set, otherwise
    ''' the year as entered.
    ''' </summary>
    Public ReadOnly Property HistDateStr() As String
        Get
            ' Nothing here is the default Date, the first day of year 1. The escaped slashes print
            ' a literal "/" whatever the culture's date separator, so 5 March 2020 gives
            ' "05/03/2020".
            If HistoryDate <> Nothing AndAlso HistoryDate <> Date.MaxValue Then
                Return HistoryDate.ToString("dd\/MM\/yyyy")
            End If
            ' With no usable date, the year text is returned trimmed; Trim turns Nothing into "",
            ' so an entry with neither gives an empty string.
            Return Trim(HistoryYear)
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

#Region "Property Changed Events"
    ''' <summary>
    ''' RemoveMe is raised only by CancelEdit, for an entry whose first edit has not been ended;
    ''' PropertyChanged carries both single property names and "All".
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' The per-field events are raised even during an edit, before PropertyChanged, which
    ''' OnPropertyChanged may hold back.
    ''' </summary>
    Public Event HistoryIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event HistoryYearChanged As System.EventHandler
    Public Event RecDateChanged As System.EventHandler
    Public Event HistoryDateChanged As System.EventHandler
    Public Event HistoryPeriodChanged As System.EventHandler
    Public Event AgeChanged As System.EventHandler
    Public Event SideChanged As System.EventHandler
    Public Event ConditionChanged As System.EventHandler
    Public Event HeriditaryChanged As System.EventHandler
    Public Event ConfidentialChanged As System.EventHandler
    Public Event SurgicalChanged As System.EventHandler
    Public Event FamilyChanged As System.EventHandler
    Public Event ActiveTempChanged As System.EventHandler
    Public Event CommentChanged As System.EventHandler
    Public Event FamilyDetailsChanged As System.EventHandler
    Public Event IsMedicalChanged As System.EventHandler
    Public Event ICPCCODEChanged As System.EventHandler
    Public Event TERMCODEChanged As System.EventHandler
    Public Event ICPCCODE6Changed As System.EventHandler
    Public Event MedCodeChanged As System.EventHandler
    Public Event AppointmentIDChanged As System.EventHandler
    Public Event HistoryTypeChanged As System.EventHandler
    Public Event RemissionDateChanged As System.EventHandler
#End Region

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open the per-field notifications are held back; EndEdit raises one
        ' "All" in their place.
        If Not mIsEditing Then RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Raised only from CancelEdit; the entry does not remove itself.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' HistoryIDChanged is raised only from setHistoryId, since HistoryID has no setter.
    ''' </summary>
    Protected Sub OnHistoryIDChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryIDChanged(Me, e)
        OnPropertyChangedMethod("HistoryID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As System.EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnHistoryYearChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryYearChanged(Me, e)
        OnPropertyChangedMethod("HistoryYear")
    End Sub

    ''' <summary>
    ''' Every On...Changed method raises the field event first and then PropertyChanged with the
    ''' property's name.
    ''' </summary>
    Protected Sub OnRecDateChanged(ByVal e As System.EventArgs)
        RaiseEvent RecDateChanged(Me, e)
        OnPropertyChangedMethod("RecDate")
    End Sub

    Protected Sub OnHistoryDateChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryDateChanged(Me, e)
        OnPropertyChangedMethod("HistoryDate")
    End Sub

    Protected Sub OnHistoryPeriodChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryPeriodChanged(Me, e)
        OnPropertyChangedMethod("HistoryPeriod")
    End Sub

    Protected Sub OnAgeChanged(ByVal e As System.EventArgs)
        RaiseEvent AgeChanged(Me, e)
        OnPropertyChangedMethod("Age")
    End Sub

    Protected Sub OnSideChanged(ByVal e As System.EventArgs)
        RaiseEvent SideChanged(Me, e)
        OnPropertyChangedMethod("Side")
    End Sub

    Protected Sub OnConditionChanged(ByVal e As System.EventArgs)
        RaiseEvent ConditionChanged(Me, e)
        OnPropertyChangedMethod("Condition")
    End Sub

    Protected Sub OnHeriditaryChanged(ByVal e As System.EventArgs)
        RaiseEvent HeriditaryChanged(Me, e)
        OnPropertyChangedMethod("Heriditary")
    End Sub

    Protected Sub OnConfidentialChanged(ByVal e As System.EventArgs)
        RaiseEvent ConfidentialChanged(Me, e)
        OnPropertyChangedMethod("Confidential")
    End Sub

    Protected Sub OnSurgicalChanged(ByVal e As System.EventArgs)
        RaiseEvent SurgicalChanged(Me, e)
        OnPropertyChangedMethod("Surgical")
    End Sub

    Protected Sub OnFamilyChanged(ByVal e As System.EventArgs)
        RaiseEvent FamilyChanged(Me, e)
        OnPropertyChangedMethod("Family")
    End Sub

    Protected Sub OnActiveTempChanged(ByVal e As System.EventArgs)
        RaiseEvent ActiveTempChanged(Me, e)
        OnPropertyChangedMethod("ActiveTemp")
    End Sub

    Protected Sub OnCommentChanged(ByVal e As System.EventArgs)
        RaiseEvent CommentChanged(Me, e)
        OnPropertyChangedMethod("Comment")
    End Sub

    Protected Sub OnFamilyDetailsChanged(ByVal e As System.EventArgs)
        RaiseEvent FamilyDetailsChanged(Me, e)
        OnPropertyChangedMethod("FamilyDetails")
    End Sub

    Protected Sub OnIsMedicalChanged(ByVal e As System.EventArgs)
        RaiseEvent IsMedicalChanged(Me, e)
        OnPropertyChangedMethod("IsMedical")
    End Sub

    Protected Sub OnICPCCODEChanged(ByVal e As System.EventArgs)
        RaiseEvent ICPCCODEChanged(Me, e)
        OnPropertyChangedMethod("ICPCCODE")
    End Sub

    Protected Sub OnTERMCODEChanged(ByVal e As System.EventArgs)
        RaiseEvent TERMCODEChanged(Me, e)
        OnPropertyChangedMethod("TERMCODE")
    End Sub

    Protected Sub OnICPCCODE6Changed(ByVal e As System.EventArgs)
        RaiseEvent ICPCCODE6Changed(Me, e)
        OnPropertyChangedMethod("ICPCCODE6")
    End Sub

    Protected Sub OnMedCodeChanged(ByVal e As System.EventArgs)
        RaiseEvent MedCodeChanged(Me, e)
        OnPropertyChangedMethod("MedCode")
    End Sub

    Protected Sub OnAppointmentIDChanged(ByVal e As System.EventArgs)
        RaiseEvent AppointmentIDChanged(Me, e)
        OnPropertyChangedMethod("AppointmentID")
    End Sub

    Protected Sub OnHistoryTypeChanged(ByVal e As System.EventArgs)
        RaiseEvent HistoryTypeChanged(Me, e)
        OnPropertyChangedMethod("HistoryType")
    End Sub

    Protected Sub OnRemissionDateChanged(ByVal e As System.EventArgs)
        RaiseEvent RemissionDateChanged(Me, e)
        OnPropertyChangedMethod("RemissionDate")
    End Sub

    Public Sub setHistoryId(ByVal value As Integer)
        ' No comparison is made: setting the same id still marks the entry dirty and raises
        ' HistoryIDChanged and PropertyChanged("HistoryID"), so after filling an entry from stored
        ' data, clearDirty is what makes IsDirty False again.
        mvarHistoryID = value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnHistoryIDChanged(System.EventArgs.Empty)
    End Sub

    Public Sub setPatientId(ByVal value As Integer)
        ' Same rules as setHistoryId; PatientID changes only through here and through RestoreState
        ' when an edit is cancelled.
        mvarPatientID = value
        mvarIsDirty = True
        mIsEditableDirty = True
        OnPatientIDChanged(System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Only the save flag is cleared; an open edit still reports its changes at EndEdit.
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    Public Sub clearNew()
        ' Only IsNew; mIsEditableNew, which CancelEdit checks, changes only in EndEdit, so
        ' clearNew does not stop a cancelled first edit from raising RemoveMe.
        mvarIsNew = False
    End Sub

#Region "IEditableObject"
    ''' <summary>
    ''' True between BeginEdit and EndEdit or CancelEdit; while True, OnPropertyChanged raises
    ''' nothing.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' True until the first EndEdit; while True, CancelEdit asks for removal instead of restoring
    ''' the snapshot.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit keeps the first snapshot.
        If Not mIsEditing Then
            SaveState()
            ' Cleared after the snapshot so EndEdit reports only changes made during this edit.
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' Cancelling the first edit of a new object asks its list to drop it.
            If mIsEditableNew Then
                ' Nothing is restored: the entry keeps whatever was typed and depends on its list
                ' to remove it on RemoveMe.
                OnRemoveMe(New System.EventArgs)
                ' Closed only after RemoveMe returns, so property changes made by its listeners
                ' are still held back.
                mIsEditing = False
            Else
                ' An entry that has been through EndEdit gets every field and both flags back from
                ' the snapshot, without raising change events.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Closing the edit first lets the "All" notification below pass OnPropertyChanged.
        mIsEditing = False
        ' Set even when no edit is open, so after any EndEdit a later cancel restores instead of
        ' removing.
        mIsEditableNew = False
        ' Example: BeginEdit, Condition and Comment changed, EndEdit: ConditionChanged and
        ' CommentChanged fired at once, their PropertyChanged calls were held back, and one
        ' PropertyChanged("All") goes out here. With no change, nothing is raised.
        If mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Set first, so from here on OnPropertyChanged holds back notifications until the edit
        ' ends.
        mIsEditing = True
        ' Every field, including the two ids and AppointmentID, is copied; strings are immutable
        ' and the other fields are value types, so a field-by-field copy is enough to roll back.
        mHistoryID = mvarHistoryID
        mPatientID = mvarPatientID
        mHistoryYear = mvarHistoryYear
        mRecDate = mvarRecDate
        mHistoryDate = mvarHistoryDate
        mHistoryPeriod = mvarHistoryPeriod
        mAge = mvarAge
        mSide = mvarSide
        mCondition = mvarCondition
        mHeriditary = mvarHeriditary
        mConfidential = mvarConfidential
        mSurgical = mvarSurgical
        mFamily = mvarFamily
        mActiveTemp = mvarActiveTemp
        mComment = mvarComment
        mFamilyDetails = mvarFamilyDetails
        mIsMedical = mvarIsMedical
        mICPCCODE = mvarICPCCODE
        mTERMCODE = mvarTERMCODE
        mICPCCODE6 = mvarICPCCODE6
        mMedCode = mvarMedCode
        mAppointmentID = mvarAppointmentID
        mHistoryType = mvarHistoryType
        mRemissionDate = mvarRemissionDate
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' Mirrors SaveState field for field; a field added to the class must be added to both, or
        ' CancelEdit will leave it changed.
        mvarHistoryID = mHistoryID
        mvarPatientID = mPatientID
        mvarHistoryYear = mHistoryYear
        mvarRecDate = mRecDate
        mvarHistoryDate = mHistoryDate
        mvarHistoryPeriod = mHistoryPeriod
        mvarAge = mAge
        mvarSide = mSide
        mvarCondition = mCondition
        mvarHeriditary = mHeriditary
        mvarConfidential = mConfidential
        mvarSurgical = mSurgical
        mvarFamily = mFamily
        mvarActiveTemp = mActiveTemp
        mvarComment = mComment
        mvarFamilyDetails = mFamilyDetails
        mvarIsMedical = mIsMedical
        mvarICPCCODE = mICPCCODE
        mvarTERMCODE = mTERMCODE
        mvarICPCCODE6 = mICPCCODE6
        mvarMedCode = mMedCode
        mvarAppointmentID = mAppointmentID
        mvarHistoryType = mHistoryType
        mvarRemissionDate = mRemissionDate
        ' Restoring the flags means a cancelled edit leaves IsDirty as it was at BeginEdit, even
        ' if a setter had set it.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' The edit ends here, but mIsEditableDirty stays as it was until the next BeginEdit clears
        ' it.
        mIsEditing = False
    End Sub
#End Region

#Region "ISearchableObjectProvider"
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Each call creates a new MedicalHistoryDBLayer as the searchable object; nothing is
        ' cached on the entry.
        Return New MedicalHistoryDBLayer()
    End Function
#End Region

End Class
