''' <summary>
''' Holds one set of clinical observations and lab results, tracks whether it has changed, and
''' supports edit sessions through IEditableObject. Each value lives in an mvar field that starts at
''' -1 (0 for enums, Nothing for text) to mean "not recorded". The property setters store a changed
''' value, set both dirty flags, raise that value's own Changed event and then PropertyChanged.
''' BeginEdit copies every mvar field into its matching m field, and PropertyChanged is held back
''' while editing. CancelEdit either copies the snapshot back or, for an object never committed,
''' raises RemoveMe; EndEdit commits and sends one "All" notification. The Str properties turn
''' sentinels into Nothing, and IsEmpty and GetXML are built on them.
''' </summary>
Public Class Measurement
    Implements System.ComponentModel.IEditableObject
    ''' <summary>
    ''' Live values read and written by the public properties. The -1 starting value is the "not
    ''' recorded" sentinel that every matching Str property tests for. Setting a property back to -1
    ''' therefore makes it blank again in IsEmpty and GetXML.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarEncounterID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarBPSysSupine As Integer = -1
    Private mvarBPDiaSupine As Integer = -1
    Private mvarBPSysStanding As Integer = -1
    Private mvarBPDiaStanding As Integer = -1
    Private mvarBPSysSitting As Integer = -1
    Private mvarBPDiaSitting As Integer = -1
    Private mvarPulse As Integer = -1
    ''' <summary>
    ''' Has no initializer, so it starts at the enum's 0 value. StrPulseIsReg maps only its four
    ''' named members to text and returns Nothing for any other value.
    ''' </summary>
    Private mvarPulseIsReg As HWSCommon.Enums.PulseRegularity
    Private mvarTemperature As Decimal = -1
    Private mvarRespiratoryRate As Integer = -1
    Private mvarHeight As Decimal = -1
    Private mvarWeight As Decimal = -1
    ''' <summary>
    ''' Starts at 0, which StrWeightDresses treats as "not recorded" rather than as a member name.
    ''' </summary>
    Private mvarWeightDresses As HWSCommon.Enums.YesNo
    Private mvarChestIns As Decimal = -1
    Private mvarChestExp As Decimal = -1
    Private mvarAbdomen As Decimal = -1
    Private mvarHip As Decimal = -1
    Private mvarWaist As Decimal = -1
    ''' <summary>
    ''' The vision strings start as Nothing. IsEmpty trims them directly, and StrComp in their
    ''' setters treats Nothing and "" as equal.
    ''' </summary>
    Private mvarVisionR As String
    Private mvarVisionL As String
    ''' <summary>
    ''' Starts at 0, which StrIschiara treats as "not recorded".
    ''' </summary>
    Private mvarIschiara As HWSCommon.Enums.NormalAbnormal
    Private mvarIschiaraNotes As String
    Private mvarHDL As Decimal = -1
    Private mvarLDL As Decimal = -1
    Private mvarTG As Decimal = -1
    Private mvarBSL As Decimal = -1
    Private mvarHeadCir As Decimal = -1
    ''' <summary>
    ''' Set by every setter whose value really changes. Only clearDirty resets it, apart from
    ''' RestoreState copying back the snapshot taken at BeginEdit.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' True until clearNew is called. BeginEdit snapshots it and RestoreState brings it back, so a
    ''' clearNew made during an edit is undone by CancelEdit.
    ''' </summary>
    Private mvarIsNew As Boolean = True
    Private mvarLength As Decimal = -1
    Private mvarTotalCholestrol As Decimal = -1
    Private mvarSodium As Decimal = -1
    Private mvarPotassium As Decimal = -1
    Private mvarUrea As Decimal = -1
    Private mvarCreatinine As Decimal = -1
    Private mvarFructosamine As Decimal = -1
    Private mvarTSH As Decimal = -1
    Private mvarHbA1C As Decimal = -1
    Private mvarHomocysteine As Decimal = -1
    Private mvareGFR As Decimal = -1
    Private mvarNeckCir As Decimal = -1
    Private mvarUpperWaist As Decimal = -1
    Private mvarAER As Decimal = -1

    ''' <summary>
    ''' Snapshot of the mvar fields taken by SaveState and written back by RestoreState. These
    ''' fields mean nothing until the first BeginEdit, and one exists for every mvar field so that a
    ''' cancelled edit restores the whole object.
    ''' </summary>
    Private mID As Integer
    Private mEncounterID As Integer
    Private mPatientID As Integer
    Private mBPSysSupine As Integer
    Private mBPDiaSupine As Integer
    Private mBPSysStanding As Integer
    Private mBPDiaStanding As Integer
    Private mBPSysSitting As Integer
    Private mBPDiaSitting As Integer
    Private mPulse As Integer
    Private mPulseIsReg As HWSCommon.Enums.PulseRegularity
    Private mTemperature As Decimal
    Private mRespiratoryRate As Integer
    Private mHeight As Decimal
    Private mWeight As Decimal
    Private mWeightDresses As HWSCommon.Enums.YesNo
    Private mChestIns As Decimal
    Private mChestExp As Decimal
    Private mAbdomen As Decimal
    Private mHip As Decimal
    Private mWaist As Decimal
    Private mVisionR As String
    Private mVisionL As String
    Private mIschiara As HWSCommon.Enums.NormalAbnormal
    Private mIschiaraNotes As String
    Private mHDL As Decimal
    Private mLDL As Decimal
    Private mTG As Decimal
    Private mBSL As Decimal
    Private mHeadCir As Decimal
    ''' <summary>
    ''' Copies of mvarIsDirty and mvarIsNew, so a cancelled edit also reverts the change-tracking
    ''' flags.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    ''' <summary>
    ''' Marks whether any setter ran since the last BeginEdit. It is separate from mvarIsDirty so
    ''' EndEdit can decide whether to send its "All" notification without disturbing the
    ''' longer-lived dirty flag.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    Private mLength As Decimal
    Private mTotalCholestrol As Decimal
    Private mSodium As Decimal
    Private mPotassium As Decimal
    Private mUrea As Decimal
    Private mCreatinine As Decimal
    Private mFructosamine As Decimal
    Private mTSH As Decimal
    Private mHbA1C As Decimal
    Private mHomocysteine As Decimal
    Private meGFR As Decimal
    Private mNeckCir As Decimal
    Private mUpperWaist As Decimal
    Private mAER As Decimal

    ''' <summary>
    ''' Raised per property name after each change, and once with the name "All" from EndEdit. It is
    ''' not raised while an edit is open.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit when the object is cancelled before it has ever been committed by
    ''' EndEdit.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    ''' <summary>
    ''' The per-property events below are raised even during an edit session, unlike
    ''' PropertyChanged, so handlers of these see every intermediate value.
    ''' </summary>
    Public Event IDChanged As EventHandler
    Public Event EncounterIDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event BPSysSupineChanged As EventHandler
    Public Event BPDiaSupineChanged As EventHandler
    Public Event BPSysStandingChanged As EventHandler
    Public Event BPDiaStandingChanged As EventHandler
    Public Event BPSysSittingChanged As EventHandler
    Public Event BPDiaSittingChanged As EventHandler
    Public Event PulseChanged As EventHandler
    Public Event PulseIsRegChanged As EventHandler
    Public Event TemperatureChanged As EventHandler
    Public Event RespiratoryRateChanged As EventHandler
    Public Event HeightChanged As EventHandler
    Public Event WeightChanged As EventHandler
    Public Event WeightDressesChanged As EventHandler
    Public Event ChestInsChanged As EventHandler
    Public Event ChestExpChanged As EventHandler
    Public Event AbdomenChanged As EventHandler
    Public Event HipChanged As EventHandler
    Public Event WaistChanged As EventHandler
    Public Event VisionRChanged As EventHandler
    Public Event VisionLChanged As EventHandler
    Public Event IschiaraChanged As EventHandler
    Public Event IschiaraNotesChanged As EventHandler
    Public Event HDLChanged As EventHandler
    Public Event LDLChanged As EventHandler
    Public Event TGChanged As EventHandler
    Public Event BSLChanged As EventHandler
    Public Event HeadCirChanged As EventHandler
    Public Event LengthChanged As EventHandler
    Public Event TotalCholestrolChanged As EventHandler
    Public Event SodiumChanged As EventHandler
    Public Event PotassiumChanged As EventHandler
    Public Event UreaChanged As EventHandler
    Public Event CreatinineChanged As EventHandler
    Public Event FructosamineChanged As EventHandler
    Public Event TSHChanged As EventHandler
    Public Event HbA1CChanged As EventHandler
    Public Event HomocysteineChanged As EventHandler
    Public Event eGFRChanged As EventHandler
    Public Event NeckCirChanged As EventHandler
    Public Event UpperWaistChanged As EventHandler
    Public Event AERChanged As EventHandler

    ''' <summary>
    ''' The single gate for PropertyChanged. While mIsEditing is True the notification is dropped,
    ''' not queued; EndEdit makes up for this with one "All" notification if anything changed.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Raised with the object itself as sender so a listener can tell which instance asked to be
    ''' removed.
    ''' </summary>
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Wraps a name in PropertyChangedEventArgs. Every On...Changed helper below passes the public
    ''' property name, which binding code matches against the property list.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each On...Changed helper raises the specific event first and then the general
    ''' PropertyChanged, so specific handlers run before binding listeners. The setters call these
    ''' only after storing the new value and setting the dirty flags.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub
    Protected Sub OnEncounterIDChanged(ByVal e As EventArgs)
        RaiseEvent EncounterIDChanged(Me, e)
        OnPropertyChangedMethod("EncounterID")

    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnBPSysSupineChanged(ByVal e As EventArgs)
        RaiseEvent BPSysSupineChanged(Me, e)
        OnPropertyChangedMethod("BPSysSupine")
    End Sub
    Protected Sub OnBPDiaSupineChanged(ByVal e As EventArgs)
        RaiseEvent BPDiaSupineChanged(Me, e)
        OnPropertyChangedMethod("BPDiaSupine")
    End Sub
    Protected Sub OnBPSysStandingChanged(ByVal e As EventArgs)
        RaiseEvent BPSysStandingChanged(Me, e)
        OnPropertyChangedMethod("BPSysStanding")
    End Sub
    Protected Sub OnBPDiaStandingChanged(ByVal e As EventArgs)
        RaiseEvent BPDiaStandingChanged(Me, e)
        OnPropertyChangedMethod("BPDiaStanding")
    End Sub
    Protected Sub OnBPSysSittingChanged(ByVal e As EventArgs)
        RaiseEvent BPSysSittingChanged(Me, e)
        OnPropertyChangedMethod("BPSysSitting")
    End Sub
    Protected Sub OnBPDiaSittingChanged(ByVal e As EventArgs)
        RaiseEvent BPDiaSittingChanged(Me, e)
        OnPropertyChangedMethod("BPDiaSitting")
    End Sub
    Protected Sub OnPulseChanged(ByVal e As EventArgs)
        RaiseEvent PulseChanged(Me, e)
        OnPropertyChangedMethod("Pulse")
    End Sub
    Protected Sub OnPulseIsRegChanged(ByVal e As EventArgs)
        RaiseEvent PulseIsRegChanged(Me, e)
        OnPropertyChangedMethod("PulseIsReg")
    End Sub
    Protected Sub OnTemperatureChanged(ByVal e As EventArgs)
        RaiseEvent TemperatureChanged(Me, e)
        OnPropertyChangedMethod("Temperature")
    End Sub
    Protected Sub OnRespiratoryRateChanged(ByVal e As EventArgs)
        RaiseEvent RespiratoryRateChanged(Me, e)
        OnPropertyChangedMethod("RespiratoryRate")
    End Sub
    Protected Sub OnHeightChanged(ByVal e As EventArgs)
        RaiseEvent HeightChanged(Me, e)
        OnPropertyChangedMethod("Height")
    End Sub
    Protected Sub OnWeightChanged(ByVal e As EventArgs)
        RaiseEvent WeightChanged(Me, e)
        OnPropertyChangedMethod("Weight")
    End Sub
    Protected Sub OnWeightDressesChanged(ByVal e As EventArgs)
        RaiseEvent WeightDressesChanged(Me, e)
        OnPropertyChangedMethod("WeightDresses")
    End Sub
    Protected Sub OnChestInsChanged(ByVal e As EventArgs)
        RaiseEvent ChestInsChanged(Me, e)
        OnPropertyChangedMethod("ChestIns")
    End Sub
    Protected Sub OnChestExpChanged(ByVal e As EventArgs)
        RaiseEvent ChestExpChanged(Me, e)
        OnPropertyChangedMethod("ChestExp")
    End Sub
    Protected Sub OnAbdomenChanged(ByVal e As EventArgs)
        RaiseEvent AbdomenChanged(Me, e)
        OnPropertyChangedMethod("Abdomen")
    End Sub
    Protected Sub OnHipChanged(ByVal e As EventArgs)
        RaiseEvent HipChanged(Me, e)
        OnPropertyChangedMethod("Hip")
    End Sub
    Protected Sub OnWaistChanged(ByVal e As EventArgs)
        RaiseEvent WaistChanged(Me, e)
        OnPropertyChangedMethod("Waist")
    End Sub
    Protected Sub OnVisionRChanged(ByVal e As EventArgs)
        RaiseEvent VisionRChanged(Me, e)
        OnPropertyChangedMethod("VisionR")
    End Sub
    Protected Sub OnVisionLChanged(ByVal e As EventArgs)
        RaiseEvent VisionLChanged(Me, e)
        OnPropertyChangedMethod("VisionL")
    End Sub
    Protected Sub OnIschiaraChanged(ByVal e As EventArgs)
        RaiseEvent IschiaraChanged(Me, e)
        OnPropertyChangedMethod("Ischiara")
    End Sub
    Protected Sub OnIschiaraNotesChanged(ByVal e As EventArgs)
        RaiseEvent IschiaraNotesChanged(Me, e)
        OnPropertyChangedMethod("IschiaraNotes")
    End Sub
    Protected Sub OnHDLChanged(ByVal e As EventArgs)
        RaiseEvent HDLChanged(Me, e)
        OnPropertyChangedMethod("HDL")
    End Sub
    Protected Sub OnLDLChanged(ByVal e As EventArgs)
        RaiseEvent LDLChanged(Me, e)
        OnPropertyChangedMethod("LDL")
    End Sub
    Protected Sub OnTGChanged(ByVal e As EventArgs)
        RaiseEvent TGChanged(Me, e)
        OnPropertyChangedMethod("TG")
    End Sub
    Protected Sub OnBSLChanged(ByVal e As EventArgs)
        RaiseEvent BSLChanged(Me, e)
        OnPropertyChangedMethod("BSL")
    End Sub
    Protected Sub OnHeadCirChanged(ByVal e As EventArgs)
        RaiseEvent HeadCirChanged(Me, e)
        OnPropertyChangedMethod("HeadCir")
    End Sub
    Protected Sub OnLengthChanged(ByVal e As EventArgs)
        RaiseEvent LengthChanged(Me, e)
        OnPropertyChangedMethod("Length")
    End Sub
    Protected Sub OnTotalCholestrolChanged(ByVal e As EventArgs)
        RaiseEvent TotalCholestrolChanged(Me, e)
        OnPropertyChangedMethod("TotalCholestrol")
    End Sub
    Protected Sub OnSodiumChanged(ByVal e As EventArgs)
        RaiseEvent SodiumChanged(Me, e)
        OnPropertyChangedMethod("Sodium")
    End Sub
    Protected Sub OnPotassiumChanged(ByVal e As EventArgs)
        RaiseEvent PotassiumChanged(Me, e)
        OnPropertyChangedMethod("Potassium")
    End Sub
    Protected Sub OnUreaChanged(ByVal e As EventArgs)
        RaiseEvent UreaChanged(Me, e)
        OnPropertyChangedMethod("Urea")
    End Sub
    Protected Sub OnCreatinineChanged(ByVal e As EventArgs)
        RaiseEvent CreatinineChanged(Me, e)
        OnPropertyChangedMethod("Creatinine")
    End Sub
    Protected Sub OnFructosamineChanged(ByVal e As EventArgs)
        RaiseEvent FructosamineChanged(Me, e)
        OnPropertyChangedMethod("Fructosamine")
    End Sub
    Protected Sub OnTSHChanged(ByVal e As EventArgs)
        RaiseEvent TSHChanged(Me, e)
        OnPropertyChangedMethod("TSH")
    End Sub
    Protected Sub OnHbA1CChanged(ByVal e As EventArgs)
        RaiseEvent HbA1CChanged(Me, e)
        OnPropertyChangedMethod("HbA1C")
    End Sub
    Protected Sub OnHomocysteineChanged(ByVal e As EventArgs)
        RaiseEvent HomocysteineChanged(Me, e)
        OnPropertyChangedMethod("Homocysteine")
    End Sub
    ''' <summary>
    ''' Named OneGFRChanged to match the property eGFR. It raises eGFRChanged and then
    ''' PropertyChanged with the name "eGFR".
    ''' </summary>
    Protected Sub OneGFRChanged(ByVal e As EventArgs)
        RaiseEvent eGFRChanged(Me, e)
        OnPropertyChangedMethod("eGFR")
    End Sub
    Protected Sub OnNeckCirChanged(ByVal e As EventArgs)
        RaiseEvent NeckCirChanged(Me, e)
        OnPropertyChangedMethod("NeckCir")
    End Sub
    Protected Sub OnUpperWaistChanged(ByVal e As EventArgs)
        RaiseEvent UpperWaistChanged(Me, e)
        OnPropertyChangedMethod("UpperWaist")
    End Sub
    Protected Sub OnAERChanged(ByVal e As EventArgs)
        RaiseEvent AERChanged(Me, e)
        OnPropertyChangedMethod("AER")
    End Sub

    ''' <summary>
    ''' Resets only the live dirty flag and leaves the snapshot alone. If called during an edit, a
    ''' later CancelEdit restores the old dirty state from mIsDirty.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    ''' <summary>
    ''' Like clearDirty, this touches only the live flag, so CancelEdit after it brings back the
    ''' snapshot value of mvarIsNew.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    ''' <summary>
    ''' Every setter follows this pattern. A value equal to the stored one does nothing: no dirty
    ''' flags and no events. A different value is stored first, then both dirty flags are set, then
    ''' the events fire, so handlers read the new value and see IsDirty True.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            ' Because the ID is compared like any other value, assigning it also marks the object
            ' dirty and counts toward EndEdit's "All" notification.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same -1 sentinel as ID. StrEncounterID returns Nothing until a real value is
    ''' assigned.
    ''' </summary>
    Public Property EncounterID() As Integer
        Get
            EncounterID = mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            If mvarEncounterID <> Value Then
                mvarEncounterID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnEncounterIDChanged(EventArgs.Empty)
            End If
        End Set
    End Property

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

    ''' <summary>
    ''' Integer readings such as this one are stored exactly as given. No range check is made, so
    ''' any value other than -1 is treated as recorded, including 0 and negatives.
    ''' </summary>
    Public Property BPSysSupine() As Integer
        Get
            BPSysSupine = mvarBPSysSupine
        End Get
        Set(ByVal Value As Integer)
            If mvarBPSysSupine <> Value Then
                mvarBPSysSupine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPSysSupineChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPDiaSupine() As Integer
        Get
            BPDiaSupine = mvarBPDiaSupine
        End Get
        Set(ByVal Value As Integer)
            If mvarBPDiaSupine <> Value Then
                mvarBPDiaSupine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPDiaSupineChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPSysStanding() As Integer
        Get
            BPSysStanding = mvarBPSysStanding
        End Get
        Set(ByVal Value As Integer)
            If mvarBPSysStanding <> Value Then
                mvarBPSysStanding = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPSysStandingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPDiaStanding() As Integer
        Get
            BPDiaStanding = mvarBPDiaStanding
        End Get
        Set(ByVal Value As Integer)
            If mvarBPDiaStanding <> Value Then
                mvarBPDiaStanding = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPDiaStandingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPSysSitting() As Integer
        Get
            BPSysSitting = mvarBPSysSitting
        End Get
        Set(ByVal Value As Integer)
            If mvarBPSysSitting <> Value Then
                mvarBPSysSitting = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPSysSittingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BPDiaSitting() As Integer
        Get
            BPDiaSitting = mvarBPDiaSitting
        End Get
        Set(ByVal Value As Integer)
            If mvarBPDiaSitting <> Value Then
                mvarBPDiaSitting = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBPDiaSittingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Pulse() As Integer
        Get
            Pulse = mvarPulse
        End Get
        Set(ByVal Value As Integer)
            If mvarPulse <> Value Then
                mvarPulse = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPulseChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enum values compare by number. Assigning the same member again does nothing; assigning a
    ''' different one raises PulseIsRegChanged. StrPulseIsReg is the text route into this setter.
    ''' </summary>
    Public Property PulseIsReg() As HWSCommon.Enums.PulseRegularity
        Get
            PulseIsReg = mvarPulseIsReg
        End Get
        Set(ByVal Value As HWSCommon.Enums.PulseRegularity)
            If mvarPulseIsReg <> Value Then
                mvarPulseIsReg = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPulseIsRegChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal equality ignores trailing zeros. If 36.5 is stored, assigning 36.50 is not a change,
    ''' so the stored scale stays and StrTemperature still returns "36.5".
    ''' </summary>
    Public Property Temperature() As Decimal
        Get
            Temperature = mvarTemperature
        End Get
        Set(ByVal Value As Decimal)
            ' Assigning -1 here, or -1.0, counts as a change from any recorded value and returns
            ' the field to the "not recorded" state.
            If mvarTemperature <> Value Then
                mvarTemperature = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTemperatureChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property RespiratoryRate() As Integer
        Get
            RespiratoryRate = mvarRespiratoryRate
        End Get
        Set(ByVal Value As Integer)
            If mvarRespiratoryRate <> Value Then
                mvarRespiratoryRate = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnRespiratoryRateChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' StrBMI divides by this value squared after scaling by 100 twice, so BMI is only meaningful
    ''' when Height is in units a hundredth of those used for the BMI formula.
    ''' </summary>
    Public Property Height() As Decimal
        Get
            Height = mvarHeight
        End Get
        Set(ByVal Value As Decimal)
            If mvarHeight <> Value Then
                mvarHeight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeightChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Weight feeds StrBMI together with Height. A setter change here does not raise any event for
    ''' the derived BMI text.
    ''' </summary>
    Public Property Weight() As Decimal
        Get
            Weight = mvarWeight
        End Get
        Set(ByVal Value As Decimal)
            If mvarWeight <> Value Then
                mvarWeight = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeightChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises WeightDressesChanged. StrWeightDresses shows the enum member name, or Nothing while
    ''' the value is 0.
    ''' </summary>
    Public Property WeightDresses() As HWSCommon.Enums.YesNo
        Get
            WeightDresses = mvarWeightDresses
        End Get
        Set(ByVal Value As HWSCommon.Enums.YesNo)
            If mvarWeightDresses <> Value Then
                mvarWeightDresses = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWeightDressesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ChestIns() As Decimal
        Get
            ChestIns = mvarChestIns
        End Get
        Set(ByVal Value As Decimal)
            If mvarChestIns <> Value Then
                mvarChestIns = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnChestInsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ChestExp() As Decimal
        Get
            ChestExp = mvarChestExp
        End Get
        Set(ByVal Value As Decimal)
            If mvarChestExp <> Value Then
                mvarChestExp = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnChestExpChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Abdomen() As Decimal
        Get
            Abdomen = mvarAbdomen
        End Get
        Set(ByVal Value As Decimal)
            If mvarAbdomen <> Value Then
                mvarAbdomen = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAbdomenChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hip is the numerator of StrRatio, so the ratio exceeds 1 whenever Hip is larger than Waist.
    ''' </summary>
    Public Property Hip() As Decimal
        Get
            Hip = mvarHip
        End Get
        Set(ByVal Value As Decimal)
            If mvarHip <> Value Then
                mvarHip = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHipChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Waist is the divisor in StrRatio. StrRatio checks that it is above zero before dividing, so
    ''' the -1 sentinel never reaches the division.
    ''' </summary>
    Public Property Waist() As Decimal
        Get
            Waist = mvarWaist
        End Get
        Set(ByVal Value As Decimal)
            If mvarWaist <> Value Then
                mvarWaist = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWaistChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text setters compare with StrComp and CompareMethod.Text, which ignores case. Changing "6/6"
    ''' to "6/6 " counts as a change, but a change that only alters letter case is ignored and
    ''' leaves the old casing stored.
    ''' </summary>
    Public Property VisionR() As String
        Get
            VisionR = mvarVisionR
        End Get
        Set(ByVal Value As String)
            ' StrComp treats Nothing as an empty string, so assigning "" to a field that is still
            ' Nothing is not a change and marks nothing dirty.
            If StrComp(mvarVisionR, Value, CompareMethod.Text) <> 0 Then
                mvarVisionR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnVisionRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property VisionL() As String
        Get
            VisionL = mvarVisionL
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarVisionL, Value, CompareMethod.Text) <> 0 Then
                mvarVisionL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnVisionLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any numeric enum value. StrIschiara returns Nothing for 0, and also for
    ''' values that are not named members, because Enum.GetName finds no name for them.
    ''' </summary>
    Public Property Ischiara() As HWSCommon.Enums.NormalAbnormal
        Get
            Ischiara = mvarIschiara
        End Get
        Set(ByVal Value As HWSCommon.Enums.NormalAbnormal)
            If mvarIschiara <> Value Then
                mvarIschiara = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIschiaraChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same case-insensitive comparison as the vision fields. IsEmpty checks this value
    ''' first, and GetXML writes it first.
    ''' </summary>
    Public Property IschiaraNotes() As String
        Get
            IschiaraNotes = mvarIschiaraNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarIschiaraNotes, Value, CompareMethod.Text) <> 0 Then
                mvarIschiaraNotes = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIschiaraNotesChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HDL() As Decimal
        Get
            HDL = mvarHDL
        End Get
        Set(ByVal Value As Decimal)
            If mvarHDL <> Value Then
                mvarHDL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHDLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LDL() As Decimal
        Get
            LDL = mvarLDL
        End Get
        Set(ByVal Value As Decimal)
            If mvarLDL <> Value Then
                mvarLDL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLDLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TG() As Decimal
        Get
            TG = mvarTG
        End Get
        Set(ByVal Value As Decimal)
            If mvarTG <> Value Then
                mvarTG = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTGChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property BSL() As Decimal
        Get
            BSL = mvarBSL
        End Get
        Set(ByVal Value As Decimal)
            If mvarBSL <> Value Then
                mvarBSL = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnBSLChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HeadCir() As Decimal
        Get
            HeadCir = mvarHeadCir
        End Get
        Set(ByVal Value As Decimal)
            If mvarHeadCir <> Value Then
                mvarHeadCir = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHeadCirChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports changes since construction or since the last clearDirty, not since BeginEdit; that
    ''' narrower window is tracked privately in mIsEditableDirty.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            IsDirty = mvarIsDirty
        End Get
    End Property

    Public Property Length() As Decimal
        Get
            Length = mvarLength
        End Get
        Set(ByVal Value As Decimal)
            If mvarLength <> Value Then
                mvarLength = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLengthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TotalCholestrol() As Decimal
        Get
            TotalCholestrol = mvarTotalCholestrol
        End Get
        Set(ByVal Value As Decimal)
            If mvarTotalCholestrol <> Value Then
                mvarTotalCholestrol = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTotalCholestrolChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Sodium() As Decimal
        Get
            Sodium = mvarSodium
        End Get
        Set(ByVal Value As Decimal)
            If mvarSodium <> Value Then
                mvarSodium = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSodiumChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Potassium() As Decimal
        Get
            Potassium = mvarPotassium
        End Get
        Set(ByVal Value As Decimal)
            If mvarPotassium <> Value Then
                mvarPotassium = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnPotassiumChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Urea() As Decimal
        Get
            Urea = mvarUrea
        End Get
        Set(ByVal Value As Decimal)
            If mvarUrea <> Value Then
                mvarUrea = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUreaChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Creatinine() As Decimal
        Get
            Creatinine = mvarCreatinine
        End Get
        Set(ByVal Value As Decimal)
            If mvarCreatinine <> Value Then
                mvarCreatinine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnCreatinineChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Fructosamine() As Decimal
        Get
            Fructosamine = mvarFructosamine
        End Get
        Set(ByVal Value As Decimal)
            If mvarFructosamine <> Value Then
                mvarFructosamine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnFructosamineChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TSH() As Decimal
        Get
            TSH = mvarTSH
        End Get
        Set(ByVal Value As Decimal)
            If mvarTSH <> Value Then
                mvarTSH = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnTSHChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HbA1C() As Decimal
        Get
            HbA1C = mvarHbA1C
        End Get
        Set(ByVal Value As Decimal)
            If mvarHbA1C <> Value Then
                mvarHbA1C = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHbA1CChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Homocysteine() As Decimal
        Get
            Homocysteine = mvarHomocysteine
        End Get
        Set(ByVal Value As Decimal)
            If mvarHomocysteine <> Value Then
                mvarHomocysteine = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHomocysteineChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The backing field is mvareGFR and the helper is OneGFRChanged. Both names pair with the
    ''' property name "eGFR" used in notifications.
    ''' </summary>
    Public Property eGFR() As Decimal
        Get
            eGFR = mvareGFR
        End Get
        Set(ByVal Value As Decimal)
            If mvareGFR <> Value Then
                mvareGFR = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OneGFRChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property NeckCir() As Decimal
        Get
            NeckCir = mvarNeckCir
        End Get
        Set(ByVal Value As Decimal)
            If mvarNeckCir <> Value Then
                mvarNeckCir = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnNeckCirChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property UpperWaist() As Decimal
        Get
            UpperWaist = mvarUpperWaist
        End Get
        Set(ByVal Value As Decimal)
            If mvarUpperWaist <> Value Then
                mvarUpperWaist = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnUpperWaistChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True from construction until clearNew. This is unrelated to mIsEditableNew, which only
    ''' governs how CancelEdit behaves.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            IsNew = mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' The last stored value. It is also the last value checked by IsEmpty and the last element
    ''' written by GetXML.
    ''' </summary>
    Public Property AER() As Decimal
        Get
            AER = mvarAER
        End Get
        Set(ByVal Value As Decimal)
            If mvarAER <> Value Then
                mvarAER = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAERChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read by OnPropertyChanged to suppress notifications and by BeginEdit and CancelEdit to tell
    ''' whether a session is open.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While True, CancelEdit treats the object as an
    ''' uncommitted addition and raises RemoveMe instead of rolling back.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    ''' <summary>
    ''' Raises the editing flag before copying so nothing in the copy can emit PropertyChanged. It
    ''' copies every mvar field plus the two tracking flags.
    ''' </summary>
    Private Sub SaveState()
        mIsEditing = True
        mID = mvarID
        mEncounterID = mvarEncounterID
        mPatientID = mvarPatientID
        mBPSysSupine = mvarBPSysSupine
        mBPDiaSupine = mvarBPDiaSupine
        mBPSysStanding = mvarBPSysStanding
        mBPDiaStanding = mvarBPDiaStanding
        mBPSysSitting = mvarBPSysSitting
        mBPDiaSitting = mvarBPDiaSitting
        mPulse = mvarPulse
        mPulseIsReg = mvarPulseIsReg
        mTemperature = mvarTemperature
        mRespiratoryRate = mvarRespiratoryRate
        mHeight = mvarHeight
        mWeight = mvarWeight
        mWeightDresses = mvarWeightDresses
        mChestIns = mvarChestIns
        mChestExp = mvarChestExp
        mAbdomen = mvarAbdomen
        mHip = mvarHip
        mWaist = mvarWaist
        mVisionR = mvarVisionR
        mVisionL = mvarVisionL
        mIschiara = mvarIschiara
        mIschiaraNotes = mvarIschiaraNotes
        mHDL = mvarHDL
        mLDL = mvarLDL
        mTG = mvarTG
        mBSL = mvarBSL
        mHeadCir = mvarHeadCir
        mLength = mvarLength
        mTotalCholestrol = mvarTotalCholestrol
        mSodium = mvarSodium
        mPotassium = mvarPotassium
        mUrea = mvarUrea
        mCreatinine = mvarCreatinine
        mFructosamine = mvarFructosamine
        mTSH = mvarTSH
        mHbA1C = mvarHbA1C
        mHomocysteine = mvarHomocysteine
        meGFR = mvareGFR
        mNeckCir = mvarNeckCir
        mUpperWaist = mvarUpperWaist
        mAER = mvarAER
        ' The tracking flags are saved too, so a cancelled edit leaves IsDirty and IsNew exactly
        ' as they were at BeginEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of using the setters. No Changed events or
    ''' PropertyChanged are raised, and neither dirty flag is set by the rollback itself.
    ''' </summary>
    Private Sub RestoreState()
        mvarID = mID
        mvarEncounterID = mEncounterID
        mvarPatientID = mPatientID
        mvarBPSysSupine = mBPSysSupine
        mvarBPDiaSupine = mBPDiaSupine
        mvarBPSysStanding = mBPSysStanding
        mvarBPDiaStanding = mBPDiaStanding
        mvarBPSysSitting = mBPSysSitting
        mvarBPDiaSitting = mBPDiaSitting
        mvarPulse = mPulse
        mvarPulseIsReg = mPulseIsReg
        mvarTemperature = mTemperature
        mvarRespiratoryRate = mRespiratoryRate
        mvarHeight = mHeight
        mvarWeight = mWeight
        mvarWeightDresses = mWeightDresses
        mvarChestIns = mChestIns
        mvarChestExp = mChestExp
        mvarAbdomen = mAbdomen
        mvarHip = mHip
        mvarWaist = mWaist
        mvarVisionR = mVisionR
        mvarVisionL = mVisionL
        mvarIschiara = mIschiara
        mvarIschiaraNotes = mIschiaraNotes
        mvarHDL = mHDL
        mvarLDL = mLDL
        mvarTG = mTG
        mvarBSL = mBSL
        mvarHeadCir = mHeadCir
        ' Puts back the dirty state from BeginEdit, so values set and then cancelled do not leave
        ' IsDirty True.
        mvarIsDirty = mIsDirty
        mvarLength = mLength
        mvarTotalCholestrol = mTotalCholestrol
        mvarSodium = mSodium
        mvarPotassium = mPotassium
        mvarUrea = mUrea
        mvarCreatinine = mCreatinine
        mvarFructosamine = mFructosamine
        mvarTSH = mTSH
        mvarHbA1C = mHbA1C
        mvarHomocysteine = mHomocysteine
        mvareGFR = meGFR
        mvarNeckCir = mNeckCir
        mvarUpperWaist = mUpperWaist
        mvarAER = mAER
        mvarIsNew = mIsNew
        ' Closes the session last, after all values are back, so OnPropertyChanged is not reopened
        ' mid-restore.
        mIsEditing = False
    End Sub

    ''' <summary>
    ''' A second BeginEdit while a session is open is ignored, which keeps the first snapshot.
    ''' Cancelling then reverts to the state before the outermost BeginEdit.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        If Not mIsEditing Then
            SaveState()
            ' Starts a fresh change count for this session only; mvarIsDirty keeps its longer
            ' history.
            mIsEditableDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if no session is open, so a repeated CancelEdit or one without BeginEdit is
    ''' harmless.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mIsEditing Then
            ' An object never committed by EndEdit is announced for removal rather than restored.
            ' Its fields keep whatever was typed during the session.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                ' Closes the session by hand because RestoreState, which would normally do it, is
                ' skipped on this path.
                mIsEditing = False
            Else
                RestoreState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs even when no BeginEdit happened. Each call marks the object as committed, so later
    ''' cancels roll back instead of raising RemoveMe.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Cleared before the notification below, because OnPropertyChanged would drop the "All"
        ' event while mIsEditing is still True.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' One catch-all notification stands in for the per-property PropertyChanged events
            ' suppressed during the session. It is sent only if some setter changed a value.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        ' Reset so a later EndEdit with no changes in between sends no further "All" notification.
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Each Str property returns Nothing for the -1 sentinel and the number's text otherwise. For
    ''' example, ID 42 gives "42" and ID -1 gives Nothing. IsEmpty and GetXML rely on this Nothing.
    ''' </summary>
    Public ReadOnly Property StrID() As String
        Get
            If ID = -1 Then
                StrID = Nothing
            Else
                StrID = CStr(ID)
            End If
        End Get
    End Property

    Public ReadOnly Property StrEncounterID() As String
        Get
            If EncounterID = -1 Then
                StrEncounterID = Nothing
            Else
                StrEncounterID = CStr(EncounterID)
            End If
        End Get
    End Property

    Public ReadOnly Property StrPatientID() As String
        Get
            If PatientID = -1 Then
                StrPatientID = Nothing
            Else
                StrPatientID = CStr(PatientID)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only -1 is mapped to Nothing. A stored 0 gives "0" and counts as recorded in IsEmpty.
    ''' </summary>
    Public ReadOnly Property StrBPSysSupine() As String
        Get
            If BPSysSupine = -1 Then
                StrBPSysSupine = Nothing
            Else
                StrBPSysSupine = CStr(BPSysSupine)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBPDiaSupine() As String
        Get
            If BPDiaSupine = -1 Then
                StrBPDiaSupine = Nothing
            Else
                StrBPDiaSupine = CStr(BPDiaSupine)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBPSysStanding() As String
        Get
            If BPSysStanding = -1 Then
                StrBPSysStanding = Nothing
            Else
                StrBPSysStanding = CStr(BPSysStanding)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBPDiaStanding() As String
        Get
            If BPDiaStanding = -1 Then
                StrBPDiaStanding = Nothing
            Else
                StrBPDiaStanding = CStr(BPDiaStanding)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBPSysSitting() As String
        Get
            If BPSysSitting = -1 Then
                StrBPSysSitting = Nothing
            Else
                StrBPSysSitting = CStr(BPSysSitting)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBPDiaSitting() As String
        Get
            If BPDiaSitting = -1 Then
                StrBPDiaSitting = Nothing
            Else
                StrBPDiaSitting = CStr(BPDiaSitting)
            End If
        End Get
    End Property

    Public ReadOnly Property StrPulse() As String
        Get
            If Pulse = -1 Then
                StrPulse = Nothing
            Else
                StrPulse = CStr(Pulse)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the only Str property with a setter. The getter maps the four named members to
    ''' display text, and the setter parses the same text back.
    ''' </summary>
    Public Property StrPulseIsReg() As String
        Get
            Select Case PulseIsReg
                Case HWSCommon.Enums.PulseRegularity.Irregular
                    StrPulseIsReg = "Irregular"
                Case HWSCommon.Enums.PulseRegularity.IrregularlyIrregular
                    StrPulseIsReg = "Irregularly irregular"
                Case HWSCommon.Enums.PulseRegularity.Regular
                    StrPulseIsReg = "Regular"
                Case HWSCommon.Enums.PulseRegularity.RegularlyIrregular
                    StrPulseIsReg = "Regularly irregular"
                ' Covers the default 0 and any value outside the four named members, giving
                ' Nothing so IsEmpty and GetXML treat it as not recorded.
                Case Else
                    StrPulseIsReg = Nothing
            End Select
        End Get
        Set(ByVal Value As String)
            ' Upper-casing makes the match case-insensitive, so "regularly irregular" selects
            ' RegularlyIrregular. Text matching none of the four labels, empty text included,
            ' leaves PulseIsReg unchanged and raises no event.
            Select Case UCase(Value)
                Case "IRREGULAR"
                    PulseIsReg = HWSCommon.Enums.PulseRegularity.Irregular
                Case "IRREGULARLY IRREGULAR"
                    PulseIsReg = HWSCommon.Enums.PulseRegularity.IrregularlyIrregular
                Case "REGULAR"
                    PulseIsReg = HWSCommon.Enums.PulseRegularity.Regular
                Case "REGULARLY IRREGULAR"
                    PulseIsReg = HWSCommon.Enums.PulseRegularity.RegularlyIrregular
            End Select
        End Set
    End Property

    ''' <summary>
    ''' CStr formats the Decimal with the current culture's decimal separator and keeps its stored
    ''' scale. For example, 37.0 gives "37.0" where the separator is a point.
    ''' </summary>
    Public ReadOnly Property StrTemperature() As String
        Get
            If Temperature = -1 Then
                StrTemperature = Nothing
            Else
                StrTemperature = CStr(Temperature)
            End If
        End Get
    End Property

    Public ReadOnly Property StrRespiratoryRate() As String
        Get
            If RespiratoryRate = -1 Then
                StrRespiratoryRate = Nothing
            Else
                StrRespiratoryRate = CStr(RespiratoryRate)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Used by IsEmpty and GetXML. StrBMI reads Height directly and applies its own
    ''' greater-than-zero test, not the -1 test.
    ''' </summary>
    Public ReadOnly Property StrHeight() As String
        Get
            If Height = -1 Then
                StrHeight = Nothing
            Else
                StrHeight = CStr(Height)
            End If
        End Get
    End Property

    Public ReadOnly Property StrWeight() As String
        Get
            If Weight = -1 Then
                StrWeight = Nothing
            Else
                StrWeight = CStr(Weight)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Enum-backed text uses 0, not -1, as the sentinel. Any other value is turned into the
    ''' member's name by Enum.GetName.
    ''' </summary>
    Public ReadOnly Property StrWeightDresses() As String
        Get
            ' Comparing the enum to the literal 0 works because VB converts the literal to the
            ' enum type.
            If WeightDresses = 0 Then
                StrWeightDresses = Nothing
            Else
                StrWeightDresses = System.Enum.GetName(GetType(HWSCommon.Enums.YesNo), WeightDresses)
            End If
        End Get
    End Property
    Public ReadOnly Property StrChestIns() As String
        Get
            If ChestIns = -1 Then
                StrChestIns = Nothing
            Else
                StrChestIns = CStr(ChestIns)
            End If
        End Get
    End Property


    Public ReadOnly Property StrChestExp() As String
        Get
            If ChestExp = -1 Then
                StrChestExp = Nothing
            Else
                StrChestExp = CStr(ChestExp)
            End If
        End Get
    End Property

    Public ReadOnly Property StrAbdomen() As String
        Get
            If Abdomen = -1 Then
                StrAbdomen = Nothing
            Else
                StrAbdomen = CStr(Abdomen)
            End If
        End Get
    End Property

    Public ReadOnly Property StrHip() As String
        Get
            If Hip = -1 Then
                StrHip = Nothing
            Else
                StrHip = CStr(Hip)
            End If
        End Get
    End Property

    Public ReadOnly Property StrWaist() As String
        Get
            If Waist = -1 Then
                StrWaist = Nothing
            Else
                StrWaist = CStr(Waist)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as StrWeightDresses. Value 0 gives Nothing; otherwise the NormalAbnormal member
    ''' name is returned.
    ''' </summary>
    Public ReadOnly Property StrIschiara() As String
        Get
            If Ischiara = 0 Then
                StrIschiara = Nothing
            Else
                StrIschiara = System.Enum.GetName(GetType(HWSCommon.Enums.NormalAbnormal), Ischiara)
            End If
        End Get
    End Property

    Public ReadOnly Property StrHDL() As String
        Get
            If HDL = -1 Then
                StrHDL = Nothing
            Else
                StrHDL = CStr(HDL)
            End If
        End Get
    End Property

    Public ReadOnly Property StrLDL() As String
        Get
            If LDL = -1 Then
                StrLDL = Nothing
            Else
                StrLDL = CStr(LDL)
            End If
        End Get
    End Property

    Public ReadOnly Property StrTG() As String
        Get
            If TG = -1 Then
                StrTG = Nothing
            Else
                StrTG = CStr(TG)
            End If
        End Get
    End Property

    Public ReadOnly Property StrBSL() As String
        Get
            If BSL = -1 Then
                StrBSL = Nothing
            Else
                StrBSL = CStr(BSL)
            End If
        End Get
    End Property

    Public ReadOnly Property StrHeadCir() As String
        Get
            If HeadCir = -1 Then
                StrHeadCir = Nothing
            Else
                StrHeadCir = CStr(HeadCir)
            End If
        End Get
    End Property

    Public ReadOnly Property StrLength() As String
        Get
            If Length = -1 Then
                StrLength = Nothing
            Else
                StrLength = CStr(Length)
            End If
        End Get
    End Property

    Public ReadOnly Property StrTotalCholestrol() As String
        Get
            If TotalCholestrol = -1 Then
                StrTotalCholestrol = Nothing
            Else
                StrTotalCholestrol = CStr(TotalCholestrol)
            End If
        End Get
    End Property

    Public ReadOnly Property StrSodium() As String
        Get
            If Sodium = -1 Then
                StrSodium = Nothing
            Else
                StrSodium = CStr(Sodium)
            End If
        End Get
    End Property

    Public ReadOnly Property StrPotassium() As String
        Get
            If Potassium = -1 Then
                StrPotassium = Nothing
            Else
                StrPotassium = CStr(Potassium)
            End If
        End Get
    End Property

    Public ReadOnly Property StrUrea() As String
        Get
            If Urea = -1 Then
                StrUrea = Nothing
            Else
                StrUrea = CStr(Urea)
            End If
        End Get
    End Property

    Public ReadOnly Property StrCreatinine() As String
        Get
            If Creatinine = -1 Then
                StrCreatinine = Nothing
            Else
                StrCreatinine = CStr(Creatinine)
            End If
        End Get
    End Property

    Public ReadOnly Property StrFructosamine() As String
        Get
            If Fructosamine = -1 Then
                StrFructosamine = Nothing
            Else
                StrFructosamine = CStr(Fructosamine)
            End If
        End Get
    End Property

    Public ReadOnly Property StrTSH() As String
        Get
            If TSH = -1 Then
                StrTSH = Nothing
            Else
                StrTSH = CStr(TSH)
            End If
        End Get
    End Property

    Public ReadOnly Property StrHbA1C() As String
        Get
            If HbA1C = -1 Then
                StrHbA1C = Nothing
            Else
                StrHbA1C = CStr(HbA1C)
            End If
        End Get
    End Property

    Public ReadOnly Property StrHomocysteine() As String
        Get
            If Homocysteine = -1 Then
                StrHomocysteine = Nothing
            Else
                StrHomocysteine = CStr(Homocysteine)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Named StreGFR to match eGFR. It returns Nothing for -1 and the number's text otherwise.
    ''' </summary>
    Public ReadOnly Property StreGFR() As String
        Get
            If eGFR = -1 Then
                StreGFR = Nothing
            Else
                StreGFR = CStr(eGFR)
            End If
        End Get
    End Property

    Public ReadOnly Property StrNeckCir() As String
        Get
            If NeckCir = -1 Then
                StrNeckCir = Nothing
            Else
                StrNeckCir = CStr(NeckCir)
            End If
        End Get
    End Property

    Public ReadOnly Property StrUpperWaist() As String
        Get
            If UpperWaist = -1 Then
                StrUpperWaist = Nothing
            Else
                StrUpperWaist = CStr(UpperWaist)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Last of the simple Str mappings. Like the others it returns Nothing, not "", for -1, which
    ''' Trim in IsEmpty turns into "".
    ''' </summary>
    Public ReadOnly Property StrAER() As String
        Get
            If AER = -1 Then
                StrAER = Nothing
            Else
                StrAER = CStr(AER)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Derived only, with no stored field or change event. It returns "" rather than Nothing when
    ''' unavailable, so GetXML receives an empty string for it.
    ''' </summary>
    Public ReadOnly Property StrBMI() As String
        Get
            ' Requires both values above zero, which rules out the -1 sentinels and a zero Height
            ' that would divide by zero. A negative recorded value also gives "".
            If Height > 0 AndAlso Weight > 0 Then
                ' Height is divided by 100 twice to get the squared term. For example, Height 170
                ' and Weight 65 give 28900 / 10000 = 2.89, then 65 / 2.89 = 22.4913…, which rounds
                ' to "22.49". Decimal Math.Round rounds midpoints to even.
                StrBMI = CStr(Math.Round(Weight / (Height * Height / 100D / 100D), 2))
            Else
                ' An empty string rather than Nothing. IsEmpty does not look at BMI, so this value
                ' never decides emptiness.
                StrBMI = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hip divided by Waist, rounded to two places. For example, Hip 100 and Waist 80 give 1.25;
    ''' Hip 90 and Waist 80 give 1.125, which rounds to even, "1.12".
    ''' </summary>
    Public ReadOnly Property StrRatio() As String
        Get
            ' Both values must be above zero, so the -1 sentinel and a zero Waist never reach the
            ' division.
            If Hip > 0 AndAlso Waist > 0 Then
                ' Decimal division here cannot overflow for realistic values, and CStr uses the
                ' current culture's decimal separator.
                StrRatio = CStr(Math.Round(Hip / Waist, 2))
            Else
                StrRatio = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only when every stored value is blank. It checks the Str forms, so a value is blank
    ''' when it is -1, an enum 0, Nothing or whitespace text. The derived BMI and ratio are not
    ''' checked.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' VB's Trim returns "" for Nothing, so unset text and the Nothing returned by the Str
            ' properties both compare equal to "" without a null check.
            If Trim(IschiaraNotes) <> "" Then Return False
            ' ID, EncounterID and PatientID count here, so a record with only its IDs assigned is
            ' not empty and GetXML will emit it, even though GetXML writes none of the IDs.
            If Trim(StrID) <> "" Then Return False
            If Trim(StrEncounterID) <> "" Then Return False
            If Trim(StrPatientID) <> "" Then Return False
            If Trim(StrBPSysSupine) <> "" Then Return False
            If Trim(StrBPDiaSupine) <> "" Then Return False
            If Trim(StrBPSysStanding) <> "" Then Return False
            If Trim(StrBPDiaStanding) <> "" Then Return False
            If Trim(StrBPSysSitting) <> "" Then Return False
            If Trim(StrBPDiaSitting) <> "" Then Return False
            If Trim(StrPulse) <> "" Then Return False
            ' Uses the mapped text, so an unnamed PulseIsReg value counts as blank while any of
            ' the four named members counts as recorded.
            If Trim(StrPulseIsReg) <> "" Then Return False
            If Trim(StrTemperature) <> "" Then Return False
            If Trim(StrRespiratoryRate) <> "" Then Return False
            If Trim(StrHeight) <> "" Then Return False
            If Trim(StrWeight) <> "" Then Return False
            If Trim(StrWeightDresses) <> "" Then Return False
            If Trim(StrChestIns) <> "" Then Return False
            If Trim(StrChestExp) <> "" Then Return False
            If Trim(StrAbdomen) <> "" Then Return False
            If Trim(StrHip) <> "" Then Return False
            If Trim(StrWaist) <> "" Then Return False
            ' Vision values are checked directly. Text made only of spaces counts as blank here,
            ' but GetXML would still pass it on unchanged if another field makes the record
            ' non-empty.
            If Trim(VisionR) <> "" Then Return False
            If Trim(VisionL) <> "" Then Return False
            If Trim(StrIschiara) <> "" Then Return False
            If Trim(StrHDL) <> "" Then Return False
            If Trim(StrLDL) <> "" Then Return False
            If Trim(StrTG) <> "" Then Return False
            If Trim(StrBSL) <> "" Then Return False
            If Trim(StrHeadCir) <> "" Then Return False
            If Trim(StrLength) <> "" Then Return False
            If Trim(StrTotalCholestrol) <> "" Then Return False
            If Trim(StrSodium) <> "" Then Return False
            If Trim(StrPotassium) <> "" Then Return False
            If Trim(StrUrea) <> "" Then Return False
            If Trim(StrCreatinine) <> "" Then Return False
            If Trim(StrFructosamine) <> "" Then Return False
            If Trim(StrTSH) <> "" Then Return False
            If Trim(StrHbA1C) <> "" Then Return False
            If Trim(StrHomocysteine) <> "" Then Return False
            If Trim(StreGFR) <> "" Then Return False
            If Trim(StrNeckCir) <> "" Then Return False
            If Trim(StrUpperWaist) <> "" Then Return False
            If Trim(StrAER) <> "" Then Return False
            ' Reached only when every check above found blank text, including the default -1 and 0
            ' values of a newly constructed object.
            Return True
        End Get
    End Property
    Public Const XML_ROOT As String = "measurement"

    ''' <summary>
    ''' Builds the XML text by appending one ToXml result per field to the function's own return
    ''' variable, in this fixed order. Unset values are passed as Nothing and BMI and ratio as ""
    ''' when unavailable.
    ''' </summary>
    Public Function GetXML() As String
        ' An empty record yields Nothing instead of a string, so callers must allow for a Nothing
        ' result.
        If IsEmpty Then Return Nothing
        ' The first += starts from Nothing. VB string + treats Nothing as an empty string, so the
        ' result is just the first ToXml output.
        GetXML += ToXml("ischiaranotes ", IschiaraNotes)
        GetXML += ToXml("bpsyssupine ", StrBPSysSupine)
        GetXML += ToXml("bpdiasupine ", StrBPDiaSupine)
        GetXML += ToXml("bpsysstanding ", StrBPSysStanding)
        GetXML += ToXml("bpdiastanding ", StrBPDiaStanding)
        GetXML += ToXml("bpsyssitting ", StrBPSysSitting)
        GetXML += ToXml("bpdiasitting ", StrBPDiaSitting)
        GetXML += ToXml("pulse ", StrPulse)
        ' The tag names are passed exactly as written, some with a trailing space and some
        ' without, as here. Changing one changes the text ToXml is given.
        GetXML += ToXml("pulse_is_reg", StrPulseIsReg)
        GetXML += ToXml("temperature ", StrTemperature)
        GetXML += ToXml("respiratoryrate ", StrRespiratoryRate)
        GetXML += ToXml("height ", StrHeight)
        GetXML += ToXml("weight ", StrWeight)
        ' The derived BMI is written between weight and weightdresses. It comes from StrBMI, so a
        ' missing Height or Weight sends "".
        GetXML += ToXml("bmi", StrBMI)
        GetXML += ToXml("weightdresses ", StrWeightDresses)
        GetXML += ToXml("chestins ", StrChestIns)
        GetXML += ToXml("chestexp ", StrChestExp)
        GetXML += ToXml("abdomen ", StrAbdomen)
        GetXML += ToXml("hip ", StrHip)
        GetXML += ToXml("waist ", StrWaist)
        ' The derived hip-to-waist ratio follows the waist value, with "" sent when either
        ' measurement is missing.
        GetXML += ToXml("ratio", StrRatio)
        GetXML += ToXml("visionr ", VisionR)
        GetXML += ToXml("visionl ", VisionL)
        GetXML += ToXml("ischiara ", StrIschiara)
        GetXML += ToXml("hdl ", StrHDL)
        GetXML += ToXml("ldl ", StrLDL)
        GetXML += ToXml("tg ", StrTG)
        GetXML += ToXml("bsl ", StrBSL)
        GetXML += ToXml("headcir ", StrHeadCir)
        ' Length is written under the tag "mea_length" rather than its own property name.
        GetXML += ToXml("mea_length", StrLength)
        GetXML += ToXml("totalcholestrol", StrTotalCholestrol)
        GetXML += ToXml("sodium ", StrSodium)
        GetXML += ToXml("potassium ", StrPotassium)
        GetXML += ToXml("urea ", StrUrea)
        GetXML += ToXml("creatinine ", StrCreatinine)
        GetXML += ToXml("fructosamine ", StrFructosamine)
        GetXML += ToXml("tsh ", StrTSH)
        GetXML += ToXml("hba1c ", StrHbA1C)
        GetXML += ToXml("homocysteine ", StrHomocysteine)
        GetXML += ToXml("egfr ", StreGFR)
        GetXML += ToXml("neckcir ", StrNeckCir)
        GetXML += ToXml("upperwaist ", StrUpperWaist)
        ' AER is the final element. No other statement follows, so the accumulated GetXML value is
        ' what the function returns.
        GetXML += ToXml("aer ", StrAER)
    End Function
End Class
