' Holds the fields of one obstetric record and exposes each as a property. A setter ignores an
' unchanged value; otherwise it marks the object dirty and raises a per-property event plus
' PropertyChanged. Four child collections (Records, USS, Paths, Babies) are loaded from the
' database layer on first read, keyed by ID, and every ListChanged they send is passed on as
' RecordsChanged. BeginEdit copies every scalar field into a parallel m-prefixed set; CancelEdit
' either copies them back or asks the owner to drop an object that was never committed; EndEdit
' sends one batched notification. Read-only string properties format dates as dd/MM/yyyy and
' derive scan-based dates from EDCByScan, EDCWeeks and EDCDays.
Imports System.ComponentModel
''' <summary>
''' BeginEdit, CancelEdit and EndEdit are Overridable while SaveState and RestoreState are Private,
''' so an override that skips the base call also skips the snapshot and the mIsEditing bookkeeping.
''' </summary>
Public Class Obstetric : Implements IEditableObject
    ''' <summary>
    ''' Backing fields for the public properties. Integers start at -1 and dates at Date.MinValue,
    ''' and the derived properties treat those as unset: GestationStr blanks any negative value,
    ''' Math.Max clamps an EDCWeeks of -1 to 0, and "&lt;&gt; Nothing" on a Date tests against
    ''' MinValue.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarPregnancyNo As Integer = -1
    Private mvarLNMP As Date = Date.MinValue
    Private mvarEDC As Date = Date.MinValue
    Private mvarEDCByScan As Date = Date.MinValue
    Private mvarUseScan As Boolean
    Private mvarIsCertain As Boolean
    Private mvarLMPCycle As Integer = -1
    Private mvarLMPIrregular As Boolean
    Private mvarTwinTriplet As String
    Private mvarGestation As Integer = -1
    Private mvarFeeding As String
    Private mvarOutcome As String
    Private mvarEpiciotomy As String
    Private mvarDeliveryPresentation As String
    Private mvarInduction As String
    Private mvarNotes As String
    Private mvarTest1Date As Date = Date.MinValue
    Private mvarTest1HB As String
    Private mvarTest1AB As String
    Private mvarTest1Urine As String
    Private mvarTest1Rubella As String
    Private mvarTest1Syphilis As String
    Private mvarTest1HepB As String
    Private mvarTest1HepC As String
    Private mvarTest1HIV As String
    Private mvarTest1CMV As String
    Private mvarTest1PapSmear As String
    ''' <summary>
    ''' Unsaved-change flag read through IsDirty. Every scalar setter sets it, only clearDirty
    ''' lowers it, and RestoreState puts back the value it had at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True and is lowered only by clearNew. It is separate from mIsEditableNew, which
    ''' governs what CancelEdit does.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarIsComplete As Boolean
    Private mvarOutcomeType As OutcomeTypes
    ''' <summary>
    ''' Lazy-load flags, one per child collection. False means the matching property will query the
    ''' database layer on its next read. Reading one collection does not set the others' flags.
    ''' </summary>
    Private mvarHasRecords As Boolean
    Private mvarHasUS As Boolean
    Private mvarHasPaths As Boolean
    Private mvarHasBabies As Boolean
    ''' <summary>
    ''' Has no initializer, but the Date default is the same Date.MinValue the other date fields
    ''' start at, so FinishDateStr shows it as blank until it is set.
    ''' </summary>
    Private mvarFinishDate As Date
    Private mvarEDCWeeks As Integer = -1
    Private mvarCardio As String
    Private mvarChest As String
    Private mvarBreasts As String
    Private mvarAbdomen As String
    Private mvarPV As String
    Private mvarLabour As String
    Private mvarPerineum As String
    Private mvarPlacenta As String
    Private mvarComplication As String
    Private mvarHospital As String
    Private mvarTest1MSU As String
    ''' <summary>
    ''' Starts at 0 rather than -1 like EDCWeeks. Both scan calculations clamp negatives to 0, so
    ''' neither starting value adds any days.
    ''' </summary>
    Private mvarEDCDays As Integer
    Private mvarIsHighRisk As Boolean
    Private mvarRiskReason As String
    Private suspendRecordDirty As Boolean = False

    ''' <summary>
    ''' Created with the object. Field initializers run before the body of New, so these lists
    ''' already exist when New attaches its ListChanged handlers. ObsUSS, ObsPaths and ObsBabies
    ''' receive this instance as their owner.
    ''' </summary>
    Private mvarRecords As New ObstetricRecords
    Private mvarUSS As New ObsUSS(Me)
    Private mvarPaths As New ObsPaths(Me)
    Private mvarBabies As New ObsBabies(Me)

    'local copy of data for edits
    Private mID As Integer
    Private mPatientID As Integer
    Private mCardio As String
    Private mChest As String
    Private mBreasts As String
    Private mAbdomen As String
    Private mPV As String
    Private mLabour As String
    Private mPerineum As String
    Private mPlacenta As String
    Private mComplication As String
    Private mHospital As String

    Private mPregnancyNo As Integer
    Private mLNMP As Date
    Private mEDC As Date
    Private mEDCByScan As Date
    Private mUseScan As Boolean
    Private mIsCertain As Boolean
    Private mLMPCycle As Integer
    Private mLMPIrregular As Boolean
    Private mTwinTriplet As String
    Private mGestation As Integer
    Private mFeeding As String
    Private mOutcome As String
    Private mEpiciotomy As String
    Private mDeliveryPresentation As String
    Private mInduction As String
    Private mNotes As String


    Private mTest1Date As Date
    Private mTest1HB As String
    Private mTest1AB As String
    Private mTest1Urine As String
    Private mTest1Rubella As String
    Private mTest1Syphilis As String
    Private mTest1HepB As String
    Private mTest1HepC As String
    Private mTest1HIV As String
    Private mTest1CMV As String
    Private mTest1PapSmear As String
    ''' <summary>
    ''' The status flags are snapshotted too, so a cancelled session returns IsDirty and IsNew to
    ''' their values at BeginEdit.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' True once any setter or child-list change has happened since the last BeginEdit or EndEdit.
    ''' EndEdit uses it to decide whether to send the batched "All" notification. It is independent
    ''' of mvarIsDirty, which clearDirty resets.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mIsComplete As Boolean
    Private mOutcomeType As OutcomeTypes
    Private mFinishDate As Date
    Private mEDCWeeks As Integer
    Private mTest1MSU As String
    Private mEDCDays As Integer
    Private mIsHighRisk As Boolean
    Private mRiskReason As String

    ''' <summary>
    ''' Each scalar property has its own XChanged event, raised by its OnXChanged method.
    ''' PropertyChanged carries the same change by name and is the only one held back while an edit
    ''' is open. RemoveMe is raised only from CancelEdit on an object that has not yet been through
    ''' EndEdit.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler
    Public Event RemoveMe As System.EventHandler
    Public Event IDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event PregnancyNoChanged As EventHandler
    Public Event LNMPChanged As EventHandler
    Public Event EDCChanged As EventHandler
    Public Event EDCByScanChanged As EventHandler
    Public Event UseScanChanged As EventHandler
    Public Event IsCertainChanged As EventHandler
    Public Event LMPCycleChanged As EventHandler
    Public Event LMPIrregularChanged As EventHandler
    Public Event TwinTripletChanged As EventHandler
    Public Event GestationChanged As EventHandler
    Public Event FeedingChanged As EventHandler
    Public Event OutcomeChanged As EventHandler
    Public Event EpiciotomyChanged As EventHandler
    Public Event DeliveryPresentationChanged As EventHandler
    Public Event InductionChanged As EventHandler
    Public Event NotesChanged As EventHandler
    Public Event Test1DateChanged As EventHandler
    Public Event Test1HBChanged As EventHandler
    Public Event Test1ABChanged As EventHandler
    Public Event Test1UrineChanged As EventHandler
    Public Event Test1RubellaChanged As EventHandler
    Public Event Test1SyphilisChanged As EventHandler
    Public Event Test1HepBChanged As EventHandler
    Public Event Test1HepCChanged As EventHandler
    Public Event Test1HIVChanged As EventHandler
    Public Event Test1CMVChanged As EventHandler
    Public Event Test1PapSmearChanged As EventHandler
    Public Event EDCWeeksChanged As EventHandler
    Public Event IsCompleteChanged As EventHandler
    Public Event OutcomeTypeChanged As EventHandler
    Public Event RecordsChanged As EventHandler
    Public Event FinishDateChanged As EventHandler
    Public Event CardioChanged As EventHandler
    Public Event ChestChanged As EventHandler
    Public Event BreastsChanged As EventHandler
    Public Event AbdomenChanged As EventHandler
    Public Event PVChanged As EventHandler
    Public Event LabourChanged As EventHandler
    Public Event PerineumChanged As EventHandler
    Public Event PlacentaChanged As EventHandler
    Public Event ComplicationChanged As EventHandler
    Public Event HospitalChanged As EventHandler
    Public Event Test1MSUChanged As EventHandler
    Public Event EDCDaysChanged As EventHandler
    Public Event IsHighRiskChanged As EventHandler
    Public Event RiskReasonChanged As EventHandler

    ''' <summary>
    ''' Set True by SaveState and back to False by EndEdit, RestoreState or the new-object branch of
    ''' CancelEdit. While it is True, OnPropertyChanged drops every PropertyChanged.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Only EndEdit clears this. Until the first EndEdit has run, CancelEdit removes the object
    ''' instead of rolling it back.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    ''' <summary>
    ''' Hooks all four child collections to one handler, so any ListChanged from them marks the edit
    ''' session dirty and is reported to listeners of this object.
    ''' </summary>
    Public Sub New()
        AddHandler mvarRecords.ListChanged, AddressOf RecordPropertyChanged
        AddHandler mvarUSS.ListChanged, AddressOf RecordPropertyChanged
        AddHandler mvarPaths.ListChanged, AddressOf RecordPropertyChanged
        AddHandler mvarBabies.ListChanged, AddressOf RecordPropertyChanged
    End Sub

    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' During an edit the notification is discarded, not queued. If anything changed, EndEdit
        ' replaces the lost notifications with a single "All" event. The per-property XChanged
        ' events bypass this check and still fire during edits.
        If mIsEditing = False Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Raised by CancelEdit so that a containing list can drop an object that was being added.
    ''' Nothing in this class removes the object itself.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Every OnXChanged follows the same order: the specific event first, then PropertyChanged
    ''' carrying the property name as a string. The string has to match the property's name exactly,
    ''' because name-based listeners such as data binding use it to find the value to refresh.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnPregnancyNoChanged(ByVal e As EventArgs)
        RaiseEvent PregnancyNoChanged(Me, e)
        OnPropertyChangedMethod("PregnancyNo")
    End Sub
    Protected Sub OnLNMPChanged(ByVal e As EventArgs)
        RaiseEvent LNMPChanged(Me, e)
        OnPropertyChangedMethod("LNMP")
    End Sub
    Protected Sub OnEDCChanged(ByVal e As EventArgs)
        RaiseEvent EDCChanged(Me, e)
        OnPropertyChangedMethod("EDC")
    End Sub
    Protected Sub OnEDCByScanChanged(ByVal e As EventArgs)
        RaiseEvent EDCByScanChanged(Me, e)
        OnPropertyChangedMethod("EDCByScan")
    End Sub
    Protected Sub OnUseScanChanged(ByVal e As EventArgs)
        RaiseEvent UseScanChanged(Me, e)
        OnPropertyChangedMethod("UseScan")
    End Sub
    Protected Sub OnIsCertainChanged(ByVal e As EventArgs)
        RaiseEvent IsCertainChanged(Me, e)
        OnPropertyChangedMethod("IsCertain")
    End Sub
    Protected Sub OnLMPCycleChanged(ByVal e As EventArgs)
        RaiseEvent LMPCycleChanged(Me, e)
        OnPropertyChangedMethod("LMPCycle")
    End Sub
    Protected Sub OnLMPIrregularChanged(ByVal e As EventArgs)
        RaiseEvent LMPIrregularChanged(Me, e)
        OnPropertyChangedMethod("LMPIrregular")
    End Sub
    Protected Sub OnTwinTripletChanged(ByVal e As EventArgs)
        RaiseEvent TwinTripletChanged(Me, e)
        OnPropertyChangedMethod("TwinTriplet")
    End Sub
    Protected Sub OnGestationChanged(ByVal e As EventArgs)
        RaiseEvent GestationChanged(Me, e)
        OnPropertyChangedMethod("Gestation")
    End Sub
    Protected Sub OnFeedingChanged(ByVal e As EventArgs)
        RaiseEvent FeedingChanged(Me, e)
        OnPropertyChangedMethod("Feeding")
    End Sub
    Protected Sub OnOutcomeChanged(ByVal e As EventArgs)
        RaiseEvent OutcomeChanged(Me, e)
        OnPropertyChangedMethod("Outcome")
    End Sub
    Protected Sub OnEpiciotomyChanged(ByVal e As EventArgs)
        RaiseEvent EpiciotomyChanged(Me, e)
        OnPropertyChangedMethod("Epiciotomy")
    End Sub
    Protected Sub OnDeliveryPresentationChanged(ByVal e As EventArgs)
        RaiseEvent DeliveryPresentationChanged(Me, e)
        OnPropertyChangedMethod("DeliveryPresentation")
    End Sub
    Protected Sub OnInductionChanged(ByVal e As EventArgs)
        RaiseEvent InductionChanged(Me, e)
        OnPropertyChangedMethod("Induction")
    End Sub
    Protected Sub OnNotesChanged(ByVal e As EventArgs)
        RaiseEvent NotesChanged(Me, e)
        OnPropertyChangedMethod("Notes")
    End Sub
    Protected Sub OnTest1DateChanged(ByVal e As EventArgs)
        RaiseEvent Test1DateChanged(Me, e)
        OnPropertyChangedMethod("Test1Date")
    End Sub
    Protected Sub OnTest1HBChanged(ByVal e As EventArgs)
        RaiseEvent Test1HBChanged(Me, e)
        OnPropertyChangedMethod("Test1HB")
    End Sub
    Protected Sub OnTest1ABChanged(ByVal e As EventArgs)
        RaiseEvent Test1ABChanged(Me, e)
        OnPropertyChangedMethod("Test1AB")
    End Sub
    Protected Sub OnTest1UrineChanged(ByVal e As EventArgs)
        RaiseEvent Test1UrineChanged(Me, e)
        OnPropertyChangedMethod("Test1Urine")
    End Sub
    Protected Sub OnTest1RubellaChanged(ByVal e As EventArgs)
        RaiseEvent Test1RubellaChanged(Me, e)
        OnPropertyChangedMethod("Test1Rubella")
    End Sub
    Protected Sub OnTest1SyphilisChanged(ByVal e As EventArgs)
        RaiseEvent Test1SyphilisChanged(Me, e)
        OnPropertyChangedMethod("Test1Syphilis")
    End Sub
    Protected Sub OnTest1HepBChanged(ByVal e As EventArgs)
        RaiseEvent Test1HepBChanged(Me, e)
        OnPropertyChangedMethod("Test1HepB")
    End Sub
    Protected Sub OnTest1HepCChanged(ByVal e As EventArgs)
        RaiseEvent Test1HepCChanged(Me, e)
        OnPropertyChangedMethod("Test1HepC")
    End Sub
    Protected Sub OnTest1HIVChanged(ByVal e As EventArgs)
        RaiseEvent Test1HIVChanged(Me, e)
        OnPropertyChangedMethod("Test1HIV")
    End Sub
    Protected Sub OnTest1CMVChanged(ByVal e As EventArgs)
        RaiseEvent Test1CMVChanged(Me, e)
        OnPropertyChangedMethod("Test1CMV")
    End Sub
    Protected Sub OnTest1PapSmearChanged(ByVal e As EventArgs)
        RaiseEvent Test1PapSmearChanged(Me, e)
        OnPropertyChangedMethod("Test1PapSmear")
    End Sub
    Protected Sub OnIsCompleteChanged(ByVal e As EventArgs)
        RaiseEvent IsCompleteChanged(Me, e)
        OnPropertyChangedMethod("IsComplete")
    End Sub
    Protected Sub OnOutcomeTypeChanged(ByVal e As EventArgs)
        RaiseEvent OutcomeTypeChanged(Me, e)
        OnPropertyChangedMethod("OutcomeType")
    End Sub
    Private Sub RecordPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Marks only the edit session dirty, not mvarIsDirty, so a child-list change alone
        ' leaves IsDirty False. Every child-list change also reaches listeners as
        ' RecordsChanged.
        mIsEditableDirty = True
        ' RecordsChanged is raised even while an edit is open. The PropertyChanged("Records") that
        ' follows is dropped at that time, like any other PropertyChanged.
        OnRecordsChanged(EventArgs.Empty)
        OnPropertyChangedMethod("Records")
    End Sub
    ''' <summary>
    ''' Raises only RecordsChanged. The matching PropertyChanged("Records") is sent by
    ''' RecordPropertyChanged, so calling this method directly sends no PropertyChanged.
    ''' </summary>
    Protected Sub OnRecordsChanged(ByVal e As EventArgs)
        RaiseEvent RecordsChanged(Me, e)
    End Sub
    Protected Sub OnFinishDateChanged(ByVal e As EventArgs)
        RaiseEvent FinishDateChanged(Me, e)
        OnPropertyChangedMethod("FinishDate")
    End Sub
    Protected Sub OnEDCWeeksChanged(ByVal e As EventArgs)
        RaiseEvent EDCWeeksChanged(Me, e)
        OnPropertyChangedMethod("EDCWeeks")
    End Sub
    Protected Sub OnCardioChanged(ByVal e As EventArgs)
        RaiseEvent CardioChanged(Me, e)
        OnPropertyChangedMethod("Cardio")
    End Sub
    Protected Sub OnChestChanged(ByVal e As EventArgs)
        RaiseEvent ChestChanged(Me, e)
        OnPropertyChangedMethod("Chest")
    End Sub
    Protected Sub OnBreastsChanged(ByVal e As EventArgs)
        RaiseEvent BreastsChanged(Me, e)
        OnPropertyChangedMethod("Breasts")
    End Sub
    Protected Sub OnAbdomenChanged(ByVal e As EventArgs)
        RaiseEvent AbdomenChanged(Me, e)
        OnPropertyChangedMethod("Abdomen")
    End Sub
    Protected Sub OnPVChanged(ByVal e As EventArgs)
        RaiseEvent PVChanged(Me, e)
        OnPropertyChangedMethod("PV")
    End Sub
    Protected Sub OnLabourChanged(ByVal e As EventArgs)
        RaiseEvent LabourChanged(Me, e)
        OnPropertyChangedMethod("Labour")
    End Sub
    Protected Sub OnPerineumChanged(ByVal e As EventArgs)
        RaiseEvent PerineumChanged(Me, e)
        OnPropertyChangedMethod("Perineum")
    End Sub
    Protected Sub OnPlacentaChanged(ByVal e As EventArgs)
        RaiseEvent PlacentaChanged(Me, e)
        OnPropertyChangedMethod("Placenta")
    End Sub
    Protected Sub OnComplicationChanged(ByVal e As EventArgs)
        RaiseEvent ComplicationChanged(Me, e)
        OnPropertyChangedMethod("Complication")
    End Sub
    Protected Sub OnHospitalChanged(ByVal e As EventArgs)
        RaiseEvent HospitalChanged(Me, e)
        OnPropertyChangedMethod("Hospital")
    End Sub
    Protected Sub OnTest1MSUChanged(ByVal e As EventArgs)
        RaiseEvent Test1MSUChanged(Me, e)
        OnPropertyChangedMethod("Test1MSU")
    End Sub
    Protected Sub OnEDCDaysChanged(ByVal e As EventArgs)
        RaiseEvent EDCDaysChanged(Me, e)
        OnPropertyChangedMethod("EDCDays")
    End Sub
    Protected Sub OnIsHighRiskChanged(ByVal e As EventArgs)
        RaiseEvent IsHighRiskChanged(Me, e)
        OnPropertyChangedMethod("IsHighRisk")
    End Sub
    Protected Sub OnRiskReasonChanged(ByVal e As EventArgs)
        RaiseEvent RiskReasonChanged(Me, e)
        OnPropertyChangedMethod("RiskReason")
    End Sub
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Setters share one pattern: compare with the stored value, and only on a difference
            ' store it, set both dirty flags, then raise the events. Handlers therefore already
            ' read the new value and IsDirty True. Assigning the current value again does nothing
            ' and raises no events.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PatientID() As Integer
        Get
            Return mvarPatientID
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
    Public Property PregnancyNo() As Integer
        Get
            Return mvarPregnancyNo
        End Get
        Set(ByVal Value As Integer)
            If mvarPregnancyNo <> Value Then
                mvarPregnancyNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPregnancyNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date setters compare through CmpDateSame instead of &lt;&gt;, so that function decides
    ''' whether two dates count as the same. LNMPStr gets no notification of its own when this
    ''' changes.
    ''' </summary>
    Public Property LNMP() As Date
        Get
            Return mvarLNMP
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarLNMP, Value) = False Then
                mvarLNMP = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLNMPChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property EDC() As Date
        Get
            Return mvarEDC
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarEDC, Value) = False Then
                mvarEDC = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only EDCByScan notifications are raised here. The dates and strings derived from it
    ''' (CalcLNMPByScan, ObsEDCByScan, EDCByScanStr, EDCOrScanStr) get no event when it changes.
    ''' </summary>
    Public Property EDCByScan() As Date
        Get
            Return mvarEDCByScan
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarEDCByScan, Value) = False Then
                mvarEDCByScan = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCByScanChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property UseScan() As Boolean
        Get
            Return mvarUseScan
        End Get
        Set(ByVal Value As Boolean)
            If mvarUseScan <> Value Then
                mvarUseScan = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUseScanChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property IsCertain() As Boolean
        Get
            Return mvarIsCertain
        End Get
        Set(ByVal Value As Boolean)
            If mvarIsCertain <> Value Then
                mvarIsCertain = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsCertainChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property LMPCycle() As Integer
        Get
            Return mvarLMPCycle
        End Get
        Set(ByVal Value As Integer)
            If mvarLMPCycle <> Value Then
                mvarLMPCycle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLMPCycleChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property LMPIrregular() As Boolean
        Get
            Return mvarLMPIrregular
        End Get
        Set(ByVal Value As Boolean)
            If mvarLMPIrregular <> Value Then
                mvarLMPIrregular = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLMPIrregularChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property TwinTriplet() As String
        Get
            Return mvarTwinTriplet
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text compares case-insensitively and treats Nothing as an
            ' empty string. Changing "twin" to "TWIN", or Nothing to "", therefore leaves the
            ' stored value and both dirty flags untouched and raises nothing. The same rule holds
            ' for every String setter in this class.
            If StrComp(mvarTwinTriplet, Value, CompareMethod.Text) <> 0 Then
                mvarTwinTriplet = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTwinTripletChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Gestation() As Integer
        Get
            Return mvarGestation
        End Get
        Set(ByVal Value As Integer)
            If mvarGestation <> Value Then
                mvarGestation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnGestationChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Feeding() As String
        Get
            Return mvarFeeding
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarFeeding, Value, CompareMethod.Text) <> 0 Then
                mvarFeeding = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFeedingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Outcome() As String
        Get
            Return mvarOutcome
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarOutcome, Value, CompareMethod.Text) <> 0 Then
                mvarOutcome = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnOutcomeChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Epiciotomy() As String
        Get
            Return mvarEpiciotomy
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarEpiciotomy, Value, CompareMethod.Text) <> 0 Then
                mvarEpiciotomy = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEpiciotomyChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property DeliveryPresentation() As String
        Get
            Return mvarDeliveryPresentation
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarDeliveryPresentation, Value, CompareMethod.Text) <> 0 Then
                mvarDeliveryPresentation = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnDeliveryPresentationChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Induction() As String
        Get
            Return mvarInduction
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarInduction, Value, CompareMethod.Text) <> 0 Then
                mvarInduction = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnInductionChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarNotes, Value, CompareMethod.Text) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1Date() As Date
        Get
            Return mvarTest1Date
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarTest1Date, Value) = False Then
                mvarTest1Date = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1DateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1HB() As String
        Get
            Return mvarTest1HB
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1HB, Value, CompareMethod.Text) <> 0 Then
                mvarTest1HB = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1HBChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1AB() As String
        Get
            Return mvarTest1AB
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1AB, Value, CompareMethod.Text) <> 0 Then
                mvarTest1AB = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1ABChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1Urine() As String
        Get
            Return mvarTest1Urine
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1Urine, Value, CompareMethod.Text) <> 0 Then
                mvarTest1Urine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1UrineChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1Rubella() As String
        Get
            Return mvarTest1Rubella
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1Rubella, Value, CompareMethod.Text) <> 0 Then
                mvarTest1Rubella = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1RubellaChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1Syphilis() As String
        Get
            Return mvarTest1Syphilis
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1Syphilis, Value, CompareMethod.Text) <> 0 Then
                mvarTest1Syphilis = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1SyphilisChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1HepB() As String
        Get
            Return mvarTest1HepB
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1HepB, Value, CompareMethod.Text) <> 0 Then
                mvarTest1HepB = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1HepBChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1HepC() As String
        Get
            Return mvarTest1HepC
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1HepC, Value, CompareMethod.Text) <> 0 Then
                mvarTest1HepC = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1HepCChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1HIV() As String
        Get
            Return mvarTest1HIV
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1HIV, Value, CompareMethod.Text) <> 0 Then
                mvarTest1HIV = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1HIVChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1CMV() As String
        Get
            Return mvarTest1CMV
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1CMV, Value, CompareMethod.Text) <> 0 Then
                mvarTest1CMV = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1CMVChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1PapSmear() As String
        Get
            Return mvarTest1PapSmear
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1PapSmear, Value, CompareMethod.Text) <> 0 Then
                mvarTest1PapSmear = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1PapSmearChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property IsComplete() As Boolean
        Get
            Return mvarIsComplete
        End Get
        Set(ByVal Value As Boolean)
            ' This setter has no equality check, unlike most others. Assigning the current value
            ' still marks the object dirty and raises IsCompleteChanged and PropertyChanged.
            mvarIsComplete = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnIsCompleteChanged(EventArgs.Empty)
        End Set
    End Property
    Public ReadOnly Property LNMPStr() As String
        Get
            ' For a Date, Nothing is Date.MinValue, the value the date fields start with, so both
            ' MinValue and MaxValue come out as an empty string. The backslash escapes the slash,
            ' making it a literal "/" rather than the culture's date separator. Day 5 of month 3
            ' prints as 05/03/ followed by the four-digit year.
            If LNMP <> Nothing AndAlso LNMP <> Date.MaxValue Then
                Return LNMP.ToString("dd\/MM\/yyyy")
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EDCStr() As String
        Get
            If EDC <> Nothing AndAlso EDC <> Date.MaxValue Then
                Return EDC.ToString("dd\/MM\/yyyy")
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EDCOrScanStr() As String
        Get

            ' With UseScan set, the stored EDCByScan is preferred and EDC is the fallback when the
            ' scan date is MinValue; without UseScan, only EDC is used. Here only MinValue counts
            ' as empty, unlike EDCStr, so a MaxValue date is formatted. This returns the stored
            ' EDCByScan, not the projected ObsEDCByScan.
            If UseScan = True Then
                If EDCByScan <> Nothing Then
                    Return EDCByScan.ToString("dd\/MM\/yyyy")
                ElseIf EDC <> Nothing Then
                    Return EDC.ToString("dd\/MM\/yyyy")
                Else
                    Return ""
                End If
            Else
                If EDC <> Nothing Then
                    Return EDC.ToString("dd\/MM\/yyyy")
                Else
                    Return ""
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property
    Public ReadOnly Property Records() As ObstetricRecords
        Get
            ' The first read loads the list from the database layer using the ID current at that
            ' moment. After that the cached list is returned even if ID changes, because nothing
            ' in this class sets the flag back to False.
            If mvarHasRecords = False Then
                GetRecords()
            End If
            Return mvarRecords
        End Get
    End Property
    Public ReadOnly Property USS() As ObsUSS
        Get
            ' Same lazy pattern as Records, but loaded through ObstetricDBLayer. USS, Paths and
            ' Babies each have their own flag.
            If mvarHasUS = False Then
                GetUSSRecords()
            End If
            Return mvarUSS
        End Get
    End Property
    Public ReadOnly Property Paths() As ObsPaths
        Get
            If mvarHasPaths = False Then
                GetPathsRecords()
            End If
            Return mvarPaths
        End Get
    End Property
    Public ReadOnly Property Babies() As ObsBabies
        Get
            If mvarHasBabies = False Then
                GetBabiesRecords()
            End If
            Return mvarBabies
        End Get
    End Property
    Public ReadOnly Property BabyWeights() As String
        Get
            'create a string of babies weights handling null weights
            Dim outString As String = ""
            Dim babey As ObsBaby
            ' Reading Babies here triggers the babies load if it has not happened yet.
            If Me.Babies Is Nothing = False Then
                For Each babey In Me.Babies
                    ' Each baby adds one comma-separated slot, which is empty when Weight is not
                    ' positive. TrimEnd then strips the trailing separator together with any empty
                    ' slots at the end. Weights 3, 0 and 2 give "3 kg, , 2 kg"; weights 3 and 0
                    ' give just "3 kg"; no babies gives "".
                    If babey.Weight > 0 Then
                        outString &= babey.Weight & " kg, "
                    Else
                        outString &= ", "
                    End If
                Next
            End If
            outString = outString.TrimEnd(","c, " "c)
            Return outString
        End Get
    End Property
    Public ReadOnly Property BabySexs() As String
        Get
            'create a string of sexs handling null sexs
            Dim outString As String = ""
            Dim babey As ObsBaby
            If Me.Babies Is Nothing = False Then
                For Each babey In Me.Babies
                    ' Same slot rule as BabyWeights. Sexes "M", Nothing and "F" give "M, , F",
                    ' while a missing sex on the last baby leaves no trace in the result.
                    If Not String.IsNullOrEmpty(babey.Sex) Then
                        outString &= babey.Sex & ", "
                    Else
                        outString &= ", "
                    End If
                Next
            End If
            outString = outString.TrimEnd(","c, " "c)
            Return outString
        End Get
    End Property
    ''' <summary>
    ''' These report whether a lazy load has happened, without triggering one. AddRecord and
    ''' SetRecords also set the Records flag.
    ''' </summary>
    Public ReadOnly Property HasRecords() As Boolean
        Get
            Return mvarHasRecords
        End Get
    End Property
    Public ReadOnly Property HasBabies() As Boolean
        Get
            Return mvarHasBabies
        End Get
    End Property
    Public ReadOnly Property HasPaths() As Boolean
        Get
            Return mvarHasPaths
        End Get
    End Property
    Public ReadOnly Property HasUs() As Boolean
        Get
            Return mvarHasUS
        End Get
    End Property
    Public Property OutcomeType() As OutcomeTypes
        Get
            Return mvarOutcomeType
        End Get
        Set(ByVal Value As OutcomeTypes)
            ' No equality check here either: re-assigning the same value still marks the object
            ' dirty and raises OutcomeTypeChanged. OutcomeStr reads this value.
            mvarOutcomeType = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnOutcomeTypeChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property FinishDate() As Date
        Get
            Return mvarFinishDate
        End Get
        Set(ByVal Value As Date)
            If CmpDateSame(mvarFinishDate, Value) = False Then
                mvarFinishDate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFinishDateChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public ReadOnly Property CalcLNMPByScan() As Date
        Get
            'LNMP = This EDCbyScan(ObsEDCByScan) - (EDCWks*7) - EDCdays
            If EDCByScan <> Nothing AndAlso EDCByScan <> Date.MaxValue Then
                ' Negative week or day counts, including the -1 that EDCWeeks starts at, are
                ' clamped to 0. With EDCWeeks 12 and EDCDays 3 the offset is 12*7+3 = 87, so the
                ' result is 87 days before EDCByScan. With both unset the result equals EDCByScan.
                ' Assigning to the property name sets the return value.
                Dim weeks As Integer = Math.Max(Me.EDCWeeks, 0)
                Dim days As Integer = Math.Max(Me.EDCDays, 0)
                CalcLNMPByScan = EDCByScan.AddDays(Math.Min(-1 * ((weeks * 7) + days), 0))
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property EDCByScanStr() As String
        Get

            ' Tests and formats the projected ObsEDCByScan, not the stored EDCByScan. ObsEDCByScan
            ' is Date.MinValue whenever EDCByScan is MinValue or MaxValue, so both show as "".
            If ObsEDCByScan <> Nothing AndAlso EDCByScan <> Date.MaxValue Then
                Return ObsEDCByScan.ToString("dd\/MM\/yyyy")
            Else
                Return ""
            End If

        End Get
    End Property
    Public ReadOnly Property ObsEDCByScan() As Date
        Get

            'EDCByScan = This EDCbyScan + 280 - (EDCWks*7) - EDCdays 
            If EDCByScan <> Nothing AndAlso EDCByScan <> Date.MaxValue Then
                ' Adds whatever is left of 280 days after the clamped weeks and days. For 12 weeks
                ' 3 days (87 days), 193 days are added, and exactly 40 weeks adds 0. For 41 weeks
                ' (287 days) the result would be -7, which Math.Max turns into 0, so this date
                ' never falls before EDCByScan. For offsets up to 280 days it lies exactly 280
                ' days after CalcLNMPByScan.
                Dim weeks As Integer = Math.Max(Me.EDCWeeks, 0)
                Dim days As Integer = Math.Max(Me.EDCDays, 0)
                ObsEDCByScan = EDCByScan.AddDays(Math.Max(280 - ((weeks * 7) + days), 0))
            Else
                Return Nothing
            End If

        End Get
    End Property
    Public ReadOnly Property GestationStr() As String
        Get
            ' A negative gestation, including the -1 starting value, shows blank. Otherwise the
            ' Integer is implicitly converted to its decimal string, so 0 shows as "0".
            If Gestation < 0 Then
                Return ""
            Else
                Return Gestation
            End If
        End Get
    End Property
    Public ReadOnly Property OutcomeStr() As String
        Get
            ' Only the Para case uses the free-text Outcome. Miscarriage and Termination return
            ' fixed words, and any other OutcomeTypes value returns Nothing rather than "".
            Select Case OutcomeType
                Case OutcomeTypes.Para
                    Return Outcome
                Case OutcomeTypes.Miscarriage
                    Return "Miscarriage"
                Case OutcomeTypes.Termination
                    Return "Termination"
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property FinishDateStr() As String
        Get
            If FinishDate <> Nothing AndAlso FinishDate <> Date.MaxValue Then
                Return FinishDate.ToString("dd\/MM\/yyyy")
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property EDCWeeks() As Integer
        Get
            Return mvarEDCWeeks
        End Get
        Set(ByVal Value As Integer)
            ' EDCWeeks and EDCDays feed CalcLNMPByScan and ObsEDCByScan. Changing either raises
            ' only its own events, not notifications for those derived dates or the strings built
            ' on them.
            If mvarEDCWeeks <> Value Then
                mvarEDCWeeks = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCWeeksChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Cardio() As String
        Get
            Return mvarCardio
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarCardio, Value, CompareMethod.Text) <> 0 Then
                mvarCardio = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCardioChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Chest() As String
        Get
            Return mvarChest
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarChest, Value, CompareMethod.Text) <> 0 Then
                mvarChest = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnChestChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Breasts() As String
        Get
            Return mvarBreasts
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarBreasts, Value, CompareMethod.Text) <> 0 Then
                mvarBreasts = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBreastsChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Abdomen() As String
        Get
            Return mvarAbdomen
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarAbdomen, Value, CompareMethod.Text) <> 0 Then
                mvarAbdomen = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbdomenChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property PV() As String
        Get
            Return mvarPV
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPV, Value, CompareMethod.Text) <> 0 Then
                mvarPV = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPVChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Labour() As String
        Get
            Return mvarLabour
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarLabour, Value, CompareMethod.Text) <> 0 Then
                mvarLabour = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLabourChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property LabourStr() As String
        Get
            'result handles spontaneous or induction
            Dim result As String = ""
            ' A Labour of "I" selects the Induction text, which comes out as "" when Induction is
            ' Nothing, since concatenating Nothing adds nothing. Any other Labour value, including
            ' Nothing, reports "Spontaneous". The setter stores nothing.
            If Me.Labour = "I" Then
                result &= Me.Induction
            Else
                result = "Spontaneous"
            End If
            Return result
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Property Perineum() As String
        Get
            Return mvarPerineum
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPerineum, Value, CompareMethod.Text) <> 0 Then
                mvarPerineum = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPerineumChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Placenta() As String
        Get
            Return mvarPlacenta
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarPlacenta, Value, CompareMethod.Text) <> 0 Then
                mvarPlacenta = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPlacentaChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Complication() As String
        Get
            Return mvarComplication
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarComplication, Value, CompareMethod.Text) <> 0 Then
                mvarComplication = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnComplicationChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Hospital() As String
        Get
            Return mvarHospital
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarHospital, Value, CompareMethod.Text) <> 0 Then
                mvarHospital = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHospitalChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property Test1MSU() As String
        Get
            Return mvarTest1MSU
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarTest1MSU, Value, CompareMethod.Text) <> 0 Then
                mvarTest1MSU = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTest1MSUChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property EDCDays() As Integer
        Get
            Return mvarEDCDays
        End Get
        Set(ByVal Value As Integer)
            If mvarEDCDays <> Value Then
                mvarEDCDays = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEDCDaysChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Public Property IsHighRisk() As Boolean
        Get
            Return mvarIsHighRisk
        End Get
        Set(ByVal Value As Boolean)
            ' No equality check: assigning the same value still sets both dirty flags and raises
            ' IsHighRiskChanged.
            mvarIsHighRisk = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnIsHighRiskChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property RiskReason() As String
        Get
            Return mvarRiskReason
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarRiskReason, Value, CompareMethod.Text) <> 0 Then
                mvarRiskReason = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRiskReasonChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    'Friends

    Friend Sub clearDirty()
        ' Resets only the unsaved-change flag. mIsEditableDirty and the lazy-load flags are left
        ' as they are.
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        ' Once cleared, IsNew stays False unless a CancelEdit restores a snapshot taken while it
        ' was still True.
        mvarIsNew = False
    End Sub
    Private Sub GetRecords()
        'Get records for obstrecord
        ObstetricRecordDBLayer.GetByObsID(Me.mvarRecords, Me.ID)
        ' The flag is set only after the load call returns, so if the load throws, the next read
        ' of Records tries again.
        mvarHasRecords = True
    End Sub
    Private Sub GetUSSRecords()
        'Get records for obstrecord
        ObstetricDBLayer.getObstetricUS(Me.mvarUSS, Me.ID)
        ' As with Records, the load is keyed on the current ID, passed through unchanged even
        ' while it still holds the initial -1.
        mvarHasUS = True
    End Sub
    Private Sub GetPathsRecords()
        'Get records for obstrecord
        ObstetricDBLayer.getObstetricPath(Me.mvarPaths, Me.ID)
        mvarHasPaths = True
    End Sub
    Private Sub GetBabiesRecords()
        'Get records for obstrecord
        ObstetricDBLayer.getObstetricBaby(Me.mvarBabies, Me.ID)
        mvarHasBabies = True
    End Sub
    ''' <summary>
    ''' Refills the existing list instead of replacing it, so the ListChanged handler hooked in New
    ''' stays attached. Each record goes through AddRecord, which links it back to this object.
    ''' Because the flag is set, a later Records read will not query the database and overwrite
    ''' these records. Passing Nothing throws at For Each after the list has already been cleared.
    ''' </summary>
    Friend Sub SetRecords(ByVal recs As ObstetricRecords)
        Dim rec As ObstetricRecord
        mvarHasRecords = True
        Me.mvarRecords.Clear()
        For Each rec In recs
            AddRecord(rec)
        Next
    End Sub
    Public Sub AddRecord(ByVal rec As ObstetricRecord)
        ' Marks the records as loaded. If Records was never read, the database copy is no longer
        ' fetched, and the list holds only records added this way.
        mvarHasRecords = True
        ' The record is linked to its owner before it enters the list.
        rec.setObstetric(Me)
        Me.mvarRecords.Add(rec)
    End Sub

    ' Store the values while in edit mode so proposed changes can be cancelled
    ' 
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        'Begin a transaction - do nothing if already beginning an edit
        If mIsEditing = False Then
            ' SaveState itself sets mIsEditing, which from here on suppresses PropertyChanged. A
            ' second BeginEdit before EndEdit or CancelEdit is skipped, so the first snapshot is
            ' kept.
            SaveState()
            ' Cleared after the snapshot so that only changes made inside this session decide
            ' whether EndEdit sends its notification.
            mIsEditableDirty = False
        End If
    End Sub
    ' Restore the values at the time BeginEdit was called 
    ' 
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        'Rollback the object
        'Return object to its original state - only if in edit mode
        ''This object may need to be removed from the calling list object
        If mIsEditing = True Then
            ' For an object that has never been through EndEdit, nothing is restored: RemoveMe is
            ' raised and the edit is closed, leaving the values as edited. Otherwise RestoreState
            ' copies the snapshot back. Outside an edit, CancelEdit does nothing.
            If mIsEditableNew = True Then
                ' Raised before mIsEditing is cleared, so its handlers run while PropertyChanged
                ' is still suppressed.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub
    ' Return the object to the normal - isfree state 
    ' 
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        'end the transaction
        mIsEditing = False
        ' EndEdit does not check mIsEditing, so calling it without BeginEdit still clears
        ' mIsEditableNew. mIsEditing is cleared first so that the "All" notification below is not
        ' swallowed by OnPropertyChanged.
        mIsEditableNew = False
        If mIsEditableDirty = True Then
            ' One PropertyChanged named "All" stands in for every notification suppressed during
            ' the session. "All" is not the name of any property of this class.
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub
    Private Sub SaveState()
        ' Edit mode is entered here rather than in BeginEdit. Every scalar backing field plus
        ' IsDirty and IsNew is copied, and RestoreState copies the same set back, so a new field
        ' needs a line in both. Child collections and lazy-load flags are not copied, so
        ' CancelEdit does not undo changes to Records, USS, Paths or Babies.
        mIsEditing = True
        mID = Me.mvarID
        mPatientID = Me.mvarPatientID
        mPregnancyNo = Me.mvarPregnancyNo
        mLNMP = Me.mvarLNMP
        mEDC = Me.mvarEDC
        mEDCByScan = Me.mvarEDCByScan
        mUseScan = Me.mvarUseScan
        mIsCertain = Me.mvarIsCertain
        mLMPCycle = Me.mvarLMPCycle
        mLMPIrregular = Me.mvarLMPIrregular
        mTwinTriplet = Me.mvarTwinTriplet
        mGestation = Me.mvarGestation
        mFeeding = Me.mvarFeeding
        mOutcome = Me.mvarOutcome
        mEpiciotomy = Me.mvarEpiciotomy
        mDeliveryPresentation = Me.mvarDeliveryPresentation
        mInduction = Me.mvarInduction
        mNotes = Me.mvarNotes
        mTest1Date = Me.mvarTest1Date
        mTest1HB = Me.mvarTest1HB
        mTest1AB = Me.mvarTest1AB
        mTest1Urine = Me.mvarTest1Urine
        mTest1Rubella = Me.mvarTest1Rubella
        mTest1Syphilis = Me.mvarTest1Syphilis
        mTest1HepB = Me.mvarTest1HepB
        mTest1HepC = Me.mvarTest1HepC
        mTest1HIV = Me.mvarTest1HIV
        mTest1CMV = Me.mvarTest1CMV
        mTest1PapSmear = Me.mvarTest1PapSmear
        mIsComplete = Me.mvarIsComplete
        mOutcomeType = Me.mvarOutcomeType
        mFinishDate = Me.mvarFinishDate
        mEDCWeeks = Me.mvarEDCWeeks
        mCardio = Me.mvarCardio
        mChest = Me.mvarChest
        mBreasts = Me.mvarBreasts
        mAbdomen = Me.mvarAbdomen
        mPV = Me.mvarPV
        mLabour = Me.mvarLabour
        mPerineum = Me.mvarPerineum
        mPlacenta = Me.mvarPlacenta
        mComplication = Me.mvarComplication
        mHospital = Me.mvarHospital
        mTest1MSU = Me.mvarTest1MSU
        mEDCDays = Me.mvarEDCDays
        mIsHighRisk = Me.mvarIsHighRisk
        mRiskReason = Me.mvarRiskReason
        mIsDirty = Me.mvarIsDirty
        mIsNew = Me.mvarIsNew
    End Sub

    Private Sub RestoreState()

        ' Writes the backing fields directly rather than through the setters. No XChanged or
        ' PropertyChanged events fire and the rollback sets neither dirty flag, so listeners
        ' showing edited values are not told of the restore by this method.
        Me.mvarID = mID
        Me.mvarPatientID = mPatientID
        Me.mvarPregnancyNo = mPregnancyNo
        Me.mvarLNMP = mLNMP
        Me.mvarEDC = mEDC
        Me.mvarEDCByScan = mEDCByScan
        Me.mvarUseScan = mUseScan
        Me.mvarIsCertain = mIsCertain
        Me.mvarLMPCycle = mLMPCycle
        Me.mvarLMPIrregular = mLMPIrregular
        Me.mvarTwinTriplet = mTwinTriplet
        Me.mvarGestation = mGestation
        Me.mvarFeeding = mFeeding
        Me.mvarOutcome = mOutcome
        Me.mvarEpiciotomy = mEpiciotomy
        Me.mvarDeliveryPresentation = mDeliveryPresentation

        Me.mvarInduction = mInduction
        Me.mvarNotes = mNotes
        Me.mvarTest1Date = mTest1Date
        Me.mvarTest1HB = mTest1HB
        Me.mvarTest1AB = mTest1AB
        Me.mvarTest1Urine = mTest1Urine
        Me.mvarTest1Rubella = mTest1Rubella
        Me.mvarTest1Syphilis = mTest1Syphilis
        Me.mvarTest1HepB = mTest1HepB
        Me.mvarTest1HepC = mTest1HepC
        Me.mvarTest1HIV = mTest1HIV
        Me.mvarTest1CMV = mTest1CMV
        Me.mvarTest1PapSmear = mTest1PapSmear
        ' Restoring the flag means a clearDirty call made during the session is undone as well.
        Me.mvarIsDirty = mIsDirty
        Me.mvarIsComplete = mIsComplete
        Me.mvarOutcomeType = mOutcomeType
        Me.mvarFinishDate = mFinishDate
        Me.mvarEDCWeeks = mEDCWeeks
        Me.mvarCardio = mCardio
        Me.mvarChest = mChest
        Me.mvarBreasts = mBreasts
        Me.mvarAbdomen = mAbdomen
        Me.mvarPV = mPV
        Me.mvarLabour = mLabour
        Me.mvarPerineum = mPerineum
        Me.mvarPlacenta = mPlacenta
        Me.mvarComplication = mComplication
        Me.mvarHospital = mHospital
        Me.mvarTest1MSU = mTest1MSU
        Me.mvarEDCDays = mEDCDays
        Me.mvarIsHighRisk = mIsHighRisk
        Me.mvarRiskReason = mRiskReason
        ' Likewise undoes a clearNew made after BeginEdit.
        Me.mvarIsNew = Me.mIsNew
        ' Edit mode ends only after every field is back, and that re-enables PropertyChanged.
        mIsEditing = False
    End Sub

End Class
