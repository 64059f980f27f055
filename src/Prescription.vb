' Holds one prescription's header (patient, prescriber, identifiers, patient address and
' electronic-script fields) as an in-memory object with change tracking, edit/cancel support and
' an owned collection of items. Most setters store a value only when it differs from the current
' one, comparing strings without regard to case, then set the dirty flag and raise a per-property
' event followed by PropertyChanged. BeginEdit copies the tracked fields into a second set of
' fields. CancelEdit either copies them back or, for an object that has never been through
' EndEdit, raises RemoveMe so a listener can discard it. PropertyChanged is held back while an
' edit is open, and EndEdit sends a single one named "All" in its place.
Imports HWSCommon.Utilities
Imports GPC.Interfaces

Public Class Prescription
    Implements ComponentModel.IEditableObject, SearchObject.ISearchableObjectProvider

    ''' <summary>
    ''' Backing field for ErxPayload. Setting it does not mark the prescription dirty, raises no
    ''' event and is not part of the BeginEdit snapshot, so CancelEdit leaves it unchanged.
    ''' </summary>
    Private _ErxPaylod As String

    Public Property ErxPayload() As String
        Get
            Return _ErxPaylod
        End Get
        Set(ByVal value As String)

            ' No equality check and no dirty flag here, unlike the tracked properties below, so
            ' IsDirty is unaffected by payload changes.
            _ErxPaylod = value

        End Set
    End Property
   
    Public Sub New()

        ' A new instance counts as new until clearNew is called. The item collection is created
        ' here with this prescription passed in as its owner, so PrescriptionItems is never
        ' Nothing for a constructed object.
        MyBase.New()
        mvarIsNew = True
        mvarPrescriptionItems = New PrescriptionItems(Me)

    End Sub

    ''' <summary>
    ''' Live values behind the public properties. The m-prefixed fields in the editables region
    ''' mirror most of them as the snapshot that BeginEdit takes and CancelEdit restores.
    ''' </summary>
    Private mvarPrescriptionID As Integer
    Private mvarPatientID As Integer
    Private mvarDoctorID As Integer
    Private mvarAppointmentID As Integer
    Private mvarPrescriptionDate As Date
    Private mvarPrescriptionType As String
    Private mvarPrescriberNo As String
    Private mvarMedicareNo As String
    Private mvarMedicareExt As String
    Private mvarDVANo As String
    Private mvarSafetyNetNo As String
    Private mvarHospitalURNo As String
    Private mvarWorkCoverNo As String
    Private mvarAusCardNo As String
    Private mvarPatientTitle As String
    Private mvarPatientFirstName As String
    Private mvarPatientLastName As String
    Private mvarPatientMiddleName As String
    Private mvarPatientAddress1 As String
    Private mvarPatientAddress2 As String
    Private mvarPatientSuburb As String
    Private mvarPatientPostCode As String
    Private mvarPatientState As String
    Private mvarPatientCountry As String
    Private mvarBrandSubsAllowed As Boolean
    ''' <summary>
    ''' Set by every tracked setter. Within this class it is cleared only by clearDirty, or by
    ''' RestoreState when the snapshot was taken while clean.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True in the constructor. Within this class only clearNew, or RestoreState copying a
    ''' saved False, turns it off.
    ''' </summary>
    Private mvarIsNew As Boolean
    Private mvarPrescriptionItems As PrescriptionItems
    ''' <summary>
    ''' Exposed read-only. Only SetHasPrescriptionItemsRead changes it, so the code that fills the
    ''' item collection is responsible for keeping it accurate.
    ''' </summary>
    Private mvarHasPrescriptionItemsRead As Boolean
    Private mvarPrescribedByCode As String
    Private mvarScriptNo As String
    Private mvarSCID As String
    Private mvarOriginalSCID As String
    Private mvarERXStatus As String
    Private mvarERXGuid As String


    ''' <summary>
    ''' Enum kept apart from the PrescriptionType string. Setting it marks nothing dirty, and it is
    ''' not in the snapshot.
    ''' </summary>
    Private mvarPrescType As PrescriptionTypes

    Private mvarCTGCode As String

    Public Property PrescType() As PrescriptionTypes
        Get
            ' Plain pass-through with no change tracking, so a rollback through CancelEdit keeps
            ' whatever was last assigned.
            PrescType = mvarPrescType
        End Get
        Set(ByVal value As PrescriptionTypes)
            mvarPrescType = value
        End Set
    End Property

    Public Property PrescriptionID() As Integer
        Get
            PrescriptionID = mvarPrescriptionID
        End Get
        Set(ByVal value As Integer)
            ' Integer IDs compare with "=", so assigning the current value returns before the
            ' dirty flag or any event, and listeners see only real changes.
            If mvarPrescriptionID = value Then Exit Property
            mvarPrescriptionID = value
            mvarIsDirty = True
            OnPrescriptionIDChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientID() As Integer
        Get
            PatientID = mvarPatientID
        End Get
        Set(ByVal value As Integer)
            If mvarPatientID = value Then Exit Property
            mvarPatientID = value
            mvarIsDirty = True
            OnPatientIDChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property DoctorID() As Integer
        Get
            DoctorID = mvarDoctorID
        End Get
        Set(ByVal value As Integer)
            If mvarDoctorID = value Then Exit Property
            mvarDoctorID = value
            mvarIsDirty = True
            OnDoctorIDChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property PrescribedByCode() As String
        Get
            PrescribedByCode = mvarPrescribedByCode
        End Get
        Set(ByVal value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing like an empty
            ' string. For example, changing "abc" to "ABC", or Nothing to "", exits here and keeps
            ' the old value.
            If StrComp(mvarPrescribedByCode, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPrescribedByCode = value
            ' Pushes the new code into every item already in the collection before the event
            ' fires, so handlers see the items consistent with the header. Items added later get
            ' nothing from this loop.
            For Each objPI As PrescriptionItem In PrescriptionItems
                objPI.PrescribedByCode = value
            Next
            mvarIsDirty = True
            OnPrescribedByCodeChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property AppointmentID() As Integer
        Get
            AppointmentID = mvarAppointmentID
        End Get
        Set(ByVal value As Integer)
            If mvarAppointmentID = value Then Exit Property
            mvarAppointmentID = value
            mvarIsDirty = True
            OnAppointmentIDChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PrescriptionDate() As Date
        Get
            PrescriptionDate = mvarPrescriptionDate
        End Get
        Set(ByVal value As Date)

            ' No equality check, so assigning the same date still marks the object dirty and
            ' raises both PrescriptionDateChanged and PropertyChanged.
            mvarPrescriptionDate = value
            mvarIsDirty = True
            OnPrescriptionDateChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PrescriptionType() As String
        Get
            PrescriptionType = mvarPrescriptionType
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPrescriptionType, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPrescriptionType = value
            mvarIsDirty = True
            OnPrescriptionTypeChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PrescriberNo() As String
        Get
            PrescriberNo = mvarPrescriberNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPrescriberNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPrescriberNo = value
            mvarIsDirty = True
            OnPrescriberNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property MedicareNo() As String
        Get
            MedicareNo = mvarMedicareNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarMedicareNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarMedicareNo = value
            mvarIsDirty = True
            OnMedicareNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property MedicareExt() As String
        Get
            MedicareExt = mvarMedicareExt
        End Get
        Set(ByVal value As String)
            If StrComp(mvarMedicareExt, value, CompareMethod.Text) = 0 Then Exit Property
            mvarMedicareExt = value
            mvarIsDirty = True
            OnMedicareExtChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property DVANo() As String
        Get
            DVANo = mvarDVANo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarDVANo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarDVANo = value
            mvarIsDirty = True
            OnDVANoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property SafetyNetNo() As String
        Get
            SafetyNetNo = mvarSafetyNetNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarSafetyNetNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarSafetyNetNo = value
            mvarIsDirty = True
            OnSafetyNetNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property HospitalURNo() As String
        Get
            HospitalURNo = mvarHospitalURNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarHospitalURNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarHospitalURNo = value
            mvarIsDirty = True
            OnHospitalURNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property WorkCoverNo() As String
        Get
            WorkCoverNo = mvarWorkCoverNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarWorkCoverNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarWorkCoverNo = value
            mvarIsDirty = True
            OnWorkCoverNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property AusCardNo() As String
        Get
            AusCardNo = mvarAusCardNo
        End Get
        Set(ByVal value As String)
            If StrComp(mvarAusCardNo, value, CompareMethod.Text) = 0 Then Exit Property
            mvarAusCardNo = value
            mvarIsDirty = True
            OnAusCardNoChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientTitle() As String
        Get
            PatientTitle = mvarPatientTitle
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientTitle, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientTitle = value
            mvarIsDirty = True
            OnPatientTitleChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientFirstName() As String
        Get
            PatientFirstName = mvarPatientFirstName
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientFirstName, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientFirstName = value
            mvarIsDirty = True
            OnPatientFirstNameChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientLastName() As String
        Get
            PatientLastName = mvarPatientLastName
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientLastName, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientLastName = value
            mvarIsDirty = True
            OnPatientLastNameChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientMiddleName() As String
        Get
            PatientMiddleName = mvarPatientMiddleName
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientMiddleName, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientMiddleName = value
            mvarIsDirty = True
            OnPatientMiddleNameChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientAddress1() As String
        Get
            PatientAddress1 = mvarPatientAddress1
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientAddress1, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientAddress1 = value
            mvarIsDirty = True
            OnPatientAddress1Changed(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientAddress2() As String
        Get
            PatientAddress2 = mvarPatientAddress2
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientAddress2, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientAddress2 = value
            mvarIsDirty = True
            OnPatientAddress2Changed(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientSuburb() As String
        Get
            PatientSuburb = mvarPatientSuburb
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientSuburb, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientSuburb = value
            mvarIsDirty = True
            OnPatientSuburbChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientPostCode() As String
        Get
            PatientPostCode = mvarPatientPostCode
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientPostCode, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientPostCode = value
            mvarIsDirty = True
            OnPatientPostCodeChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientState() As String
        Get
            PatientState = mvarPatientState
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientState, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientState = value
            mvarIsDirty = True
            OnPatientStateChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property PatientCountry() As String
        Get
            PatientCountry = mvarPatientCountry
        End Get
        Set(ByVal value As String)
            If StrComp(mvarPatientCountry, value, CompareMethod.Text) = 0 Then Exit Property
            mvarPatientCountry = value
            mvarIsDirty = True
            OnPatientCountryChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property BrandSubsAllowed() As Boolean
        Get
            BrandSubsAllowed = mvarBrandSubsAllowed
        End Get
        Set(ByVal value As Boolean)
            ' Compares with the property getter, which returns the same field, so the effect
            ' matches the field comparisons in the other setters.
            If value = BrandSubsAllowed Then Exit Property
            mvarBrandSubsAllowed = value
            mvarIsDirty = True
            OnBrandSubsAllowedChanged(EventArgs.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Read-only. It is turned off through clearNew, and CancelEdit can reset it to the value saved
    ''' at BeginEdit.
    ''' </summary>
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
    ''' Read-only reference to the collection created in the constructor; callers change its
    ''' contents, not the reference itself.
    ''' </summary>
    Public ReadOnly Property PrescriptionItems() As PrescriptionItems
        Get
            PrescriptionItems = mvarPrescriptionItems
        End Get
    End Property

    Public ReadOnly Property HasPrescriptionItemsRead() As Boolean
        Get
            HasPrescriptionItemsRead = mvarHasPrescriptionItemsRead
        End Get
    End Property

    Public Property ScriptNo() As String

        Get
            ScriptNo = mvarScriptNo
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarScriptNo, Value, CompareMethod.Text) = 0 Then Exit Property
            mvarScriptNo = Value
            mvarIsDirty = True
            OnScriptNoChanged(EventArgs.Empty)
        End Set
    End Property

    Public Property CTGCode() As String
        Get
            CTGCode = mvarCTGCode
        End Get
        Set(ByVal Value As String)
            ' Marks dirty but raises no change event. The same holds for SCID, OriginalSCID,
            ' ERXStatus and ERXGuid, so bound listeners are not told when these values change.
            If StrComp(mvarCTGCode, Value, CompareMethod.Text) = 0 Then Exit Property
            mvarCTGCode = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property SCID() As String
        Get
            SCID = mvarSCID
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSCID, Value, CompareMethod.Text) = 0 Then Exit Property
            mvarSCID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property OriginalSCID() As String
        Get
            OriginalSCID = mvarOriginalSCID
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarOriginalSCID, Value, CompareMethod.Text) = 0 Then Exit Property
            mvarOriginalSCID = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property ERXStatus() As String
        Get
            ERXStatus = mvarERXStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarERXStatus, Value, CompareMethod.Text) = 0 Then Exit Property
            mvarERXStatus = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property ERXGuid() As String

        Get
            ' Returns the field directly, unlike the other getters, which assign to the property
            ' name; the result is the same.
            Return mvarERXGuid
        End Get
        Set(ByVal value As String)
            If StrComp(mvarERXGuid, value, CompareMethod.Text) = 0 Then Exit Property
            mvarERXGuid = value
            mvarIsDirty = True
        End Set

    End Property


    ''' <summary>
    ''' Suppressed by OnPropertyChanged while an edit is open. EndEdit then raises it once with the
    ''' name "All", not once per property.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised only by CancelEdit for an object that has never completed an edit, so the owner can
    ''' drop the object from its list.
    ''' </summary>
    Public Event RemoveMe As System.EventHandler

    ''' <summary>
    ''' These per-property events are raised even during an edit, because only PropertyChanged is
    ''' gated on mIsEditing.
    ''' </summary>
    Public Event PrescriptionIDChanged As System.EventHandler
    Public Event PatientIDChanged As System.EventHandler
    Public Event DoctorIDChanged As System.EventHandler
    Public Event AppointmentIDChanged As System.EventHandler
    Public Event PrescriptionDateChanged As System.EventHandler
    Public Event PrescriptionTypeChanged As System.EventHandler
    Public Event PrescriberNoChanged As System.EventHandler
    Public Event MedicareNoChanged As System.EventHandler
    Public Event MedicareExtChanged As System.EventHandler
    Public Event DVANoChanged As System.EventHandler
    Public Event SafetyNetNoChanged As System.EventHandler
    Public Event HospitalURNoChanged As System.EventHandler
    Public Event WorkCoverNoChanged As System.EventHandler
    Public Event AusCardNoChanged As System.EventHandler
    Public Event PatientTitleChanged As System.EventHandler
    Public Event PatientFirstNameChanged As System.EventHandler
    Public Event PatientLastNameChanged As System.EventHandler
    Public Event PatientMiddleNameChanged As System.EventHandler
    Public Event PatientAddress1Changed As System.EventHandler
    Public Event PatientAddress2Changed As System.EventHandler
    Public Event PatientSuburbChanged As System.EventHandler
    Public Event PatientPostCodeChanged As System.EventHandler
    Public Event PatientStateChanged As System.EventHandler
    Public Event PatientCountryChanged As System.EventHandler
    Public Event BrandSubsAllowedChanged As System.EventHandler
    Public Event PrescribedByCodeChanged As System.EventHandler
    Public Event ScriptNoChanged As System.EventHandler

    ''' <summary>
    ''' Single gate for PropertyChanged. Each On...Changed method and EndEdit go through it, so the
    ''' mIsEditing check applies to all of them.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While BeginEdit is in effect the notification is dropped, not queued, so nothing is
        ' replayed later except EndEdit's "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As System.EventArgs)
        ' No mIsEditing check here, so the event goes out even mid-edit; CancelEdit relies on
        ' that.
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' Builds the standard PropertyChangedEventArgs from a bare name so each per-property raiser
    ''' needs only one line.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Each raiser sends the specific event first and then PropertyChanged with the property's own
    ''' name. The name string must match the property so that bindings refresh the right field.
    ''' </summary>
    Protected Sub OnPrescriptionIDChanged(ByVal e As EventArgs)
        RaiseEvent PrescriptionIDChanged(Me, e)
        OnPropertyChangedMethod("PrescriptionID")
    End Sub
    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub
    Protected Sub OnDoctorIDChanged(ByVal e As EventArgs)
        RaiseEvent DoctorIDChanged(Me, e)
        OnPropertyChangedMethod("DoctorID")
    End Sub
    Protected Sub OnAppointmentIDChanged(ByVal e As EventArgs)
        RaiseEvent AppointmentIDChanged(Me, e)
        OnPropertyChangedMethod("AppointmentID")
    End Sub
    Protected Sub OnPrescriptionDateChanged(ByVal e As EventArgs)
        RaiseEvent PrescriptionDateChanged(Me, e)
        OnPropertyChangedMethod("PrescriptionDate")
    End Sub
    Protected Sub OnPrescriptionTypeChanged(ByVal e As EventArgs)
        RaiseEvent PrescriptionTypeChanged(Me, e)
        OnPropertyChangedMethod("PrescriptionType")
    End Sub
    Protected Sub OnPrescriberNoChanged(ByVal e As EventArgs)
        RaiseEvent PrescriberNoChanged(Me, e)
        OnPropertyChangedMethod("PrescriberNo")
    End Sub
    Protected Sub OnMedicareNoChanged(ByVal e As EventArgs)
        RaiseEvent MedicareNoChanged(Me, e)
        OnPropertyChangedMethod("MedicareNo")
    End Sub
    Protected Sub OnMedicareExtChanged(ByVal e As EventArgs)
        RaiseEvent MedicareExtChanged(Me, e)
        OnPropertyChangedMethod("MedicareExt")
    End Sub
    Protected Sub OnDVANoChanged(ByVal e As EventArgs)
        RaiseEvent DVANoChanged(Me, e)
        OnPropertyChangedMethod("DVANo")
    End Sub
    Protected Sub OnSafetyNetNoChanged(ByVal e As EventArgs)
        RaiseEvent SafetyNetNoChanged(Me, e)
        OnPropertyChangedMethod("SafetyNetNo")
    End Sub
    Protected Sub OnHospitalURNoChanged(ByVal e As EventArgs)
        RaiseEvent HospitalURNoChanged(Me, e)
        OnPropertyChangedMethod("HospitalURNo")
    End Sub
    Protected Sub OnWorkCoverNoChanged(ByVal e As EventArgs)
        RaiseEvent WorkCoverNoChanged(Me, e)
        OnPropertyChangedMethod("WorkCoverNo")
    End Sub
    Protected Sub OnAusCardNoChanged(ByVal e As EventArgs)
        RaiseEvent AusCardNoChanged(Me, e)
        OnPropertyChangedMethod("AusCardNo")
    End Sub
    Protected Sub OnPatientTitleChanged(ByVal e As EventArgs)
        RaiseEvent PatientTitleChanged(Me, e)
        OnPropertyChangedMethod("PatientTitle")
    End Sub
    Protected Sub OnPatientFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientFirstNameChanged(Me, e)
        OnPropertyChangedMethod("PatientFirstName")
    End Sub
    Protected Sub OnPatientLastNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientLastNameChanged(Me, e)
        OnPropertyChangedMethod("PatientLastName")
    End Sub
    Protected Sub OnPatientMiddleNameChanged(ByVal e As EventArgs)
        RaiseEvent PatientMiddleNameChanged(Me, e)
        OnPropertyChangedMethod("PatientMiddleName")
    End Sub
    Protected Sub OnPatientAddress1Changed(ByVal e As EventArgs)
        RaiseEvent PatientAddress1Changed(Me, e)
        OnPropertyChangedMethod("PatientAddress1")
    End Sub
    Protected Sub OnPatientAddress2Changed(ByVal e As EventArgs)
        RaiseEvent PatientAddress2Changed(Me, e)
        OnPropertyChangedMethod("PatientAddress2")
    End Sub
    Protected Sub OnPatientSuburbChanged(ByVal e As EventArgs)
        RaiseEvent PatientSuburbChanged(Me, e)
        OnPropertyChangedMethod("PatientSuburb")
    End Sub
    Protected Sub OnPatientPostCodeChanged(ByVal e As EventArgs)
        RaiseEvent PatientPostCodeChanged(Me, e)
        OnPropertyChangedMethod("PatientPostCode")
    End Sub
    Protected Sub OnPatientStateChanged(ByVal e As EventArgs)
        RaiseEvent PatientStateChanged(Me, e)
        OnPropertyChangedMethod("PatientState")
    End Sub
    Protected Sub OnPatientCountryChanged(ByVal e As EventArgs)
        RaiseEvent PatientCountryChanged(Me, e)
        OnPropertyChangedMethod("PatientCountry")
    End Sub
    Protected Sub OnBrandSubsAllowedChanged(ByVal e As EventArgs)
        RaiseEvent BrandSubsAllowedChanged(Me, e)
        OnPropertyChangedMethod("BrandSubsAllowed")
    End Sub
    Protected Sub OnPrescribedByCodeChanged(ByVal e As EventArgs)
        RaiseEvent PrescribedByCodeChanged(Me, e)
        OnPropertyChangedMethod("PrescribedByCode")
    End Sub
    Protected Sub OnScriptNoChanged(ByVal e As EventArgs)
        RaiseEvent ScriptNoChanged(Me, e)
        OnPropertyChangedMethod("ScriptNo")
    End Sub

    ''' <summary>
    ''' Friend only. Together with clearDirty, these are the only ways outside an edit to turn off
    ''' flags that the public properties expose read-only.
    ''' </summary>
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Does not touch the snapshot. Calling it mid-edit and then CancelEdit restores whatever dirty
    ''' value was saved at BeginEdit.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub


    ''' <summary>
    ''' Sets the flag to the value given, so callers can also turn it off.
    ''' </summary>
    Friend Sub SetHasPrescriptionItemsRead(ByVal bool As Boolean)
        mvarHasPrescriptionItemsRead = bool
    End Sub

    ''' <summary>
    ''' What stops the prescription being saved, one line a fault, or Nothing: it needs its
    ''' patient, its prescriber and its date.
    ''' </summary>
    Public Function IsValid() As String
        ' Starts as Nothing. VB's &= treats Nothing as an empty string, so the result stays
        ' Nothing only when all three checks pass. For example, PatientID 0, DoctorID 5 and a set
        ' date return the single line "No patient for the prescription" plus a newline.
        Dim msg As String = Nothing
        If PatientID <= 0 Then msg &= "No patient for the prescription" & vbNewLine
        If DoctorID <= 0 Then msg &= "No prescriber for the prescription" & vbNewLine
        ' A Date equal to Nothing is the type's default value, which is what an unassigned
        ' PrescriptionDate holds after construction.
        If PrescriptionDate = Nothing Then msg &= "No date for the prescription" & vbNewLine
        Return msg
    End Function
#Region "editabels"
    ''' <summary>
    ''' Snapshot copies filled by SaveState and read back by RestoreState. PrescType, ErxPayload and
    ''' the item collection have no slot here.
    ''' </summary>
    Private mPrescriptionID As Integer
    Private mPatientID As Integer
    Private mDoctorID As Integer
    Private mAppointmentID As Integer
    Private mPrescriptionDate As Date
    Private mPrescriptionType As String
    Private mPrescriberNo As String
    Private mMedicareNo As String
    Private mMedicareExt As String
    Private mDVANo As String
    Private mSafetyNetNo As String
    Private mHospitalURNo As String
    Private mWorkCoverNo As String
    Private mAusCardNo As String
    Private mPatientTitle As String
    Private mPatientFirstName As String
    Private mPatientLastName As String
    Private mPatientMiddleName As String
    Private mPatientAddress1 As String
    Private mPatientAddress2 As String
    Private mPatientSuburb As String
    Private mPatientPostCode As String
    Private mPatientState As String
    Private mPatientCountry As String
    Private mBrandSubsAllowed As Boolean
    Private mPrescribedByCode As String
    Private mIsDirty As Boolean
    Private mIsNew As Boolean
    Private mScriptNo As String
    Private mERXGuid As String

    Private mSCID As String
    Private mERXStatus As String
    Private mOriginalSCID As String
    Private mCTGCode As String
    ''' <summary>
    ''' True from SaveState until EndEdit, RestoreState or a new-object CancelEdit. It also blocks
    ''' PropertyChanged while set.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Starts True and is turned off only by EndEdit, so the first edit session on an object
    ''' decides between removal and rollback in CancelEdit.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Nested BeginEdit calls do nothing, so the snapshot always reflects the state when the
        ' outermost edit began.
        If Not mIsEditing Then

            SaveState()
        End If
    End Sub


    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' A cancel with no open edit has no effect.
        If mIsEditing Then
            ' For an object never committed by EndEdit, cancelling asks listeners to remove it
            ' through RemoveMe instead of restoring fields, and the field values are left as they
            ' were.
            If mIsEditableNew Then
                OnRemoveMe(New System.EventArgs)
                mIsEditing = False
            Else
                ' Rolls the fields back and ends the edit, but raises no change events, so
                ' listeners learn of the rollback only if they re-read the object.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Runs whether or not an edit was open, and also commits a new object so later cancels
        ' restore the snapshot.
        mIsEditing = False
        mIsEditableNew = False


        ' Goes out only because mIsEditing was cleared on the line above; swapping these steps
        ' would suppress this notification.
        OnPropertyChanged(New ComponentModel.PropertyChangedEventArgs("All"))

    End Sub

    Private Sub SaveState()
        ' Set before the copies so OnPropertyChanged is blocked from the start of the edit.
        mIsEditing = True

        mPrescriptionID = mvarPrescriptionID
        mPatientID = mvarPatientID
        mDoctorID = mvarDoctorID
        mAppointmentID = mvarAppointmentID
        mPrescriptionDate = mvarPrescriptionDate
        mPrescriptionType = mvarPrescriptionType
        mPrescriberNo = mvarPrescriberNo
        mMedicareNo = mvarMedicareNo
        mMedicareExt = mvarMedicareExt
        mDVANo = mvarDVANo
        mSafetyNetNo = mvarSafetyNetNo
        mHospitalURNo = mvarHospitalURNo
        mWorkCoverNo = mvarWorkCoverNo
        mAusCardNo = mvarAusCardNo
        mPatientTitle = mvarPatientTitle
        mPatientFirstName = mvarPatientFirstName
        mPatientLastName = mvarPatientLastName
        mPatientMiddleName = mvarPatientMiddleName
        mPatientAddress1 = mvarPatientAddress1
        mPatientAddress2 = mvarPatientAddress2
        mPatientSuburb = mvarPatientSuburb
        mPatientPostCode = mvarPatientPostCode
        mPatientState = mvarPatientState
        mPatientCountry = mvarPatientCountry
        mBrandSubsAllowed = mvarBrandSubsAllowed
        mPrescribedByCode = mvarPrescribedByCode
        mSCID = mvarSCID
        mOriginalSCID = mvarOriginalSCID
        mScriptNo = mvarScriptNo

        mERXStatus = mvarERXStatus

        mCTGCode = mvarCTGCode
        mERXGuid = mvarERXGuid

        ' The dirty and new flags are saved too, so a cancelled edit returns IsDirty and IsNew to
        ' their values at BeginEdit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    Private Sub RestoreState()
        ' Writes the fields directly, not through the setters, so no dirty marking, per-property
        ' events or push of PrescribedByCode to items takes place. Items keep any code set during
        ' the edit.
        mvarPrescriptionID = mPrescriptionID
        mvarPatientID = mPatientID
        mvarDoctorID = mDoctorID
        mvarAppointmentID = mAppointmentID
        mvarPrescriptionDate = mPrescriptionDate
        mvarPrescriptionType = mPrescriptionType
        mvarPrescriberNo = mPrescriberNo
        mvarMedicareNo = mMedicareNo
        mvarMedicareExt = mMedicareExt
        mvarDVANo = mDVANo
        mvarSafetyNetNo = mSafetyNetNo
        mvarHospitalURNo = mHospitalURNo
        mvarWorkCoverNo = mWorkCoverNo
        mvarAusCardNo = mAusCardNo
        mvarPatientTitle = mPatientTitle
        mvarPatientFirstName = mPatientFirstName
        mvarPatientLastName = mPatientLastName
        mvarPatientMiddleName = mPatientMiddleName
        mvarPatientAddress1 = mPatientAddress1
        mvarPatientAddress2 = mPatientAddress2
        mvarPatientSuburb = mPatientSuburb
        mvarPatientPostCode = mPatientPostCode
        mvarPatientState = mPatientState
        mvarPatientCountry = mPatientCountry
        mvarBrandSubsAllowed = mBrandSubsAllowed
        mvarPrescribedByCode = mPrescribedByCode
        mvarSCID = mSCID
        mvarOriginalSCID = mOriginalSCID
        mvarERXStatus = mERXStatus
        mvarIsDirty = mIsDirty
        mvarScriptNo = mScriptNo
        mvarCTGCode = mCTGCode

        mvarERXGuid = mERXGuid

        mvarIsNew = mIsNew
        ' Ends the edit here, so CancelEdit needs no separate reset on this path.
        mIsEditing = False
    End Sub

#End Region


    ''' <summary>
    ''' Ignores the requested type and returns a fresh PrescriptionDBLayer on every call, so no
    ''' instance is shared between callers.
    ''' </summary>
    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject

        Return New PrescriptionDBLayer

    End Function
End Class
