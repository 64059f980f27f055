''' <summary>
''' A patient's referral (a REFERRAL row): the referring provider or hospital, the issue date and
''' the period it covers. ReferralDBLayer loads and saves it, Referrals lists it, and
''' ReferralFieldMerger puts the latest current one into letters.
''' </summary>
Public Class Referral
    Implements System.ComponentModel.IEditableObject

#Region " Protected Storage "
    ''' <summary>
    ''' Starts at -1 and keeps it until New(id), setId or the ID setter supplies a value; PatientID
    ''' and DoctorID below start at -1 in the same way.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarPatientID As Integer = -1
    Private mvarDoctorID As Integer = -1
    ''' <summary>
    ''' Until it is set, this holds the enum's zero value, as ReferralPeriodType does below.
    ''' </summary>
    Private mvarReferralType As GPC.SMShared.Common.Enums.ReferralType
    Private mvarProviderNo As String
    Private mvarProviderTitle As String
    Private mvarProviderFirstName As String
    Private mvarProviderMiddleInitial As String
    Private mvarProviderFamilyName As String
    ''' <summary>
    ''' For a standard-period referral, IsCurrent reads this flag to choose a 12-month period (True)
    ''' or a 3-month period (False).
    ''' </summary>
    Private mvarIsRefarralFromGP As Boolean
    Private mvarHospitalName As String
    ''' <summary>
    ''' IsCurrent checks Indefinite and NonStandard. Any other value falls through to the standard
    ''' 12- or 3-month rule.
    ''' </summary>
    Private mvarReferralPeriodType As HWSCommon.Enums.ReferralPeriodType
    ''' <summary>
    ''' IsCurrent reads this only when the period type is NonStandard.
    ''' </summary>
    Private mvarReferralPeriodMonths As Integer
    ''' <summary>
    ''' Unset, this is Date's default value, which equals Nothing. IsCurrent treats that value as
    ''' having no issue date.
    ''' </summary>
    Private mvarReferralIssueDt As Date
    ''' <summary>
    ''' Neither IsCurrent nor ReferralFromName reads this flag, so an inactive referral can still
    ''' count as current.
    ''' </summary>
    Private mvarActive As Boolean
    Private mvarAddress1 As String
    Private mvarAddress2 As String
    ''' <summary>
    ''' This is the persistence flag. Any setter that changes a value sets it. Only clearDirty, or
    ''' RestoreState putting back an earlier False, clears it.
    ''' </summary>
    Private mvarIsDirty As Boolean = False
    ''' <summary>
    ''' This stays True for objects made with New(). New(id) or clearNew sets it to False.
    ''' </summary>
    Private mvarIsNew As Boolean = True
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Makes an unsaved referral: IDs at -1, IsNew True, IsDirty False.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' For a row that already exists: it keeps the given ID and is not new. The field is set
    ''' directly, so the object stays clean and no events are raised.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        mvarID = id
        mvarIsNew = False
    End Sub

#End Region

#Region " Properties "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            ' This guard means that assigning the same value leaves both dirty flags alone and
            ' raises no events. Each setter below follows the same pattern: store the value, set
            ' mvarIsDirty and mIsEditableDirty, then raise the typed event.
            If mvarID <> Value Then
                mvarID = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                ' This raises IDChanged and then PropertyChanged("ID"). The second notice is held
                ' back while an edit is open.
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

    Public Property DoctorID() As Integer
        Get
            Return mvarDoctorID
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

    Public Property ReferralType() As GPC.SMShared.Common.Enums.ReferralType
        Get
            Return mvarReferralType
        End Get
        Set(ByVal Value As GPC.SMShared.Common.Enums.ReferralType)
            ' Enum values are compared by their numeric value.
            If mvarReferralType <> Value Then
                mvarReferralType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReferralTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProviderNo() As String
        Get
            Return mvarProviderNo
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing as "". So changing
            ' "abc" to "ABC", or Nothing to "", counts as no change: the old text is kept and no
            ' event fires. The other string setters behave the same way.
            If StrComp(mvarProviderNo, Value, CompareMethod.Text) <> 0 Then
                mvarProviderNo = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProviderNoChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProviderTitle() As String
        Get
            Return mvarProviderTitle
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarProviderTitle, Value, CompareMethod.Text) <> 0 Then
                mvarProviderTitle = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProviderTitleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProviderFirstName() As String
        Get
            Return mvarProviderFirstName
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarProviderFirstName, Value, CompareMethod.Text) <> 0 Then
                mvarProviderFirstName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProviderFirstNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProviderMiddleInitial() As String
        Get
            Return mvarProviderMiddleInitial
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarProviderMiddleInitial, Value, CompareMethod.Text) <> 0 Then
                mvarProviderMiddleInitial = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProviderMiddleInitialChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProviderFamilyName() As String
        Get
            Return mvarProviderFamilyName
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarProviderFamilyName, Value, CompareMethod.Text) <> 0 Then
                mvarProviderFamilyName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnProviderFamilyNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property IsRefarralFromGP() As Boolean
        Get
            Return mvarIsRefarralFromGP
        End Get
        Set(ByVal Value As Boolean)
            ' Flipping this flag can change IsCurrent for a standard referral, but no event is
            ' raised for IsCurrent.
            If mvarIsRefarralFromGP <> Value Then
                mvarIsRefarralFromGP = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnIsRefarralFromGPChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property HospitalName() As String
        Get
            Return mvarHospitalName
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo. This text is what ReferralFromName falls
            ' back to.
            If StrComp(mvarHospitalName, Value, CompareMethod.Text) <> 0 Then
                mvarHospitalName = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnHospitalNameChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ReferralPeriodType() As HWSCommon.Enums.ReferralPeriodType
        Get
            Return mvarReferralPeriodType
        End Get
        Set(ByVal Value As HWSCommon.Enums.ReferralPeriodType)
            ' No change notice is raised for the derived IsCurrent when this changes, so bound
            ' views must re-read IsCurrent themselves.
            If mvarReferralPeriodType <> Value Then
                mvarReferralPeriodType = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReferralPeriodTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ReferralPeriodMonths() As Integer
        Get
            Return mvarReferralPeriodMonths
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is accepted, including zero and negative values. IsCurrent shows what
            ' each of these means.
            If mvarReferralPeriodMonths <> Value Then
                mvarReferralPeriodMonths = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReferralPeriodMonthsChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ReferralIssueDt() As Date
        Get
            Return mvarReferralIssueDt
        End Get
        Set(ByVal Value As Date)
            ' The comparison includes the time of day, so the same date at a different time counts
            ' as a change. IsCurrent uses only the date part.
            If mvarReferralIssueDt <> Value Then
                mvarReferralIssueDt = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnReferralIssueDtChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return mvarActive
        End Get
        Set(ByVal Value As Boolean)
            ' Same change guard; this flag has no effect on the derived properties.
            If mvarActive <> Value Then
                mvarActive = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnActiveChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return mvarAddress1
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarAddress1, Value, CompareMethod.Text) <> 0 Then
                mvarAddress1 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAddress1Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return mvarAddress2
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive guard as ProviderNo.
            If StrComp(mvarAddress2, Value, CompareMethod.Text) <> 0 Then
                mvarAddress2 = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnAddress2Changed(EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    ''' <summary>
    ''' This is separate from the edit-session flag. EndEdit and CancelEdit for a new object do not
    ''' clear it.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property
#End Region

#Region " Derived "
    ''' <summary>
    ''' Whether the referral still covers today. An indefinite referral always does; a
    ''' non-standard one runs ReferralPeriodMonths months from its issue date; a standard one runs
    ''' 12 months when a GP referred and 3 months otherwise (a specialist's referral). A referral
    ''' without an issue date, or issued after today, does not.
    ''' </summary>
    Public ReadOnly Property IsCurrent() As Boolean
        Get
            ' An unset issue date equals Nothing, so it returns False here. So does an issue date
            ' whose date part is after today.
            If mvarReferralIssueDt = Nothing OrElse mvarReferralIssueDt.Date > Today Then Return False
            ' An indefinite referral ignores the months value and the GP flag.
            If mvarReferralPeriodType = HWSCommon.Enums.ReferralPeriodType.Indefinite Then Return True
            Dim months As Integer
            If mvarReferralPeriodType = HWSCommon.Enums.ReferralPeriodType.NonStandard Then
                ' With NonStandard, 0 months covers only the issue day itself. A negative count
                ' puts the end before the issue date, so the referral is never current.
                months = mvarReferralPeriodMonths
            ElseIf mvarIsRefarralFromGP Then
                months = 12
            Else
                months = 3
            End If
            ' The end day is included. AddMonths clamps to the last day of the month, so 3 months
            ' from the 31st ends on the 30th when that month has 30 days.
            Return Today <= mvarReferralIssueDt.Date.AddMonths(months)
        End Get
    End Property

    ''' <summary>
    ''' Who the referral is from, for letters: "Title First Middle Family" of the referring
    ''' provider, with missing parts left out, or the hospital when no provider is named.
    ''' </summary>
    Public ReadOnly Property ReferralFromName() As String
        Get
            ' The parts are built from the stored fields, in title, first, middle, family order.
            Dim s As String = ""
            For Each p As String In New String() {mvarProviderTitle, mvarProviderFirstName, mvarProviderMiddleInitial, mvarProviderFamilyName}
                ' VB's Trim returns "" for Nothing, so an unset part is skipped just like a blank
                ' one. For example, title "Dr", first "A", middle Nothing and family "B" give "Dr
                ' A B " before the final trim.
                If Trim(p) <> "" Then s &= Trim(p) & " "
            Next
            ' This removes the single trailing space added after the last part.
            s = s.TrimEnd()
            ' This is used only when all four provider parts are blank. If the hospital name is
            ' Nothing too, Trim gives "", so the result is "".
            If s = "" Then s = Trim(mvarHospitalName)
            Return s
        End Get
    End Property
#End Region

#Region " Property Changed Events "
    ''' <summary>
    ''' This is raised after each typed change event, and once with "All" from EndEdit. Per-property
    ''' notices are suppressed while mIsEditing is True.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Only CancelEdit raises this, while mIsEditableNew is True. No field values are changed when
    ''' it fires.
    ''' </summary>
    Public Event RemoveMe As EventHandler
    Public Event IDChanged As EventHandler
    Public Event PatientIDChanged As EventHandler
    Public Event DoctorIDChanged As EventHandler
    Public Event ReferralTypeChanged As EventHandler
    Public Event ProviderNoChanged As EventHandler
    Public Event ProviderTitleChanged As EventHandler
    Public Event ProviderFirstNameChanged As EventHandler
    Public Event ProviderMiddleInitialChanged As EventHandler
    Public Event ProviderFamilyNameChanged As EventHandler
    Public Event IsRefarralFromGPChanged As EventHandler
    Public Event HospitalNameChanged As EventHandler
    Public Event ReferralPeriodTypeChanged As EventHandler
    Public Event ReferralPeriodMonthsChanged As EventHandler
    Public Event ReferralIssueDtChanged As EventHandler
    Public Event ActiveChanged As EventHandler
    Public Event Address1Changed As EventHandler
    Public Event Address2Changed As EventHandler

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' While an edit is open, per-property notices are held back; EndEdit sends one "All".
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub

    ''' <summary>
    ''' This wraps a property name in PropertyChangedEventArgs for the typed On…Changed methods
    ''' below.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The typed event always fires, even during an edit. Only the PropertyChanged that follows
    ''' depends on mIsEditing.
    ''' </summary>
    Protected Sub OnIDChanged(ByVal e As EventArgs)
        RaiseEvent IDChanged(Me, e)
        OnPropertyChangedMethod("ID")
    End Sub

    Protected Sub OnPatientIDChanged(ByVal e As EventArgs)
        RaiseEvent PatientIDChanged(Me, e)
        OnPropertyChangedMethod("PatientID")
    End Sub

    Protected Sub OnDoctorIDChanged(ByVal e As EventArgs)
        RaiseEvent DoctorIDChanged(Me, e)
        OnPropertyChangedMethod("DoctorID")
    End Sub

    Protected Sub OnReferralTypeChanged(ByVal e As EventArgs)
        RaiseEvent ReferralTypeChanged(Me, e)
        OnPropertyChangedMethod("ReferralType")
    End Sub

    Protected Sub OnProviderNoChanged(ByVal e As EventArgs)
        RaiseEvent ProviderNoChanged(Me, e)
        OnPropertyChangedMethod("ProviderNo")
    End Sub

    Protected Sub OnProviderTitleChanged(ByVal e As EventArgs)
        RaiseEvent ProviderTitleChanged(Me, e)
        OnPropertyChangedMethod("ProviderTitle")
    End Sub

    Protected Sub OnProviderFirstNameChanged(ByVal e As EventArgs)
        RaiseEvent ProviderFirstNameChanged(Me, e)
        OnPropertyChangedMethod("ProviderFirstName")
    End Sub

    Protected Sub OnProviderMiddleInitialChanged(ByVal e As EventArgs)
        RaiseEvent ProviderMiddleInitialChanged(Me, e)
        OnPropertyChangedMethod("ProviderMiddleInitial")
    End Sub

    Protected Sub OnProviderFamilyNameChanged(ByVal e As EventArgs)
        RaiseEvent ProviderFamilyNameChanged(Me, e)
        OnPropertyChangedMethod("ProviderFamilyName")
    End Sub

    Protected Sub OnIsRefarralFromGPChanged(ByVal e As EventArgs)
        RaiseEvent IsRefarralFromGPChanged(Me, e)
        OnPropertyChangedMethod("IsRefarralFromGP")
    End Sub

    Protected Sub OnHospitalNameChanged(ByVal e As EventArgs)
        RaiseEvent HospitalNameChanged(Me, e)
        OnPropertyChangedMethod("HospitalName")
    End Sub

    Protected Sub OnReferralPeriodTypeChanged(ByVal e As EventArgs)
        RaiseEvent ReferralPeriodTypeChanged(Me, e)
        OnPropertyChangedMethod("ReferralPeriodType")
    End Sub

    Protected Sub OnReferralPeriodMonthsChanged(ByVal e As EventArgs)
        RaiseEvent ReferralPeriodMonthsChanged(Me, e)
        OnPropertyChangedMethod("ReferralPeriodMonths")
    End Sub

    Protected Sub OnReferralIssueDtChanged(ByVal e As EventArgs)
        RaiseEvent ReferralIssueDtChanged(Me, e)
        OnPropertyChangedMethod("ReferralIssueDt")
    End Sub

    Protected Sub OnActiveChanged(ByVal e As EventArgs)
        RaiseEvent ActiveChanged(Me, e)
        OnPropertyChangedMethod("Active")
    End Sub

    Protected Sub OnAddress1Changed(ByVal e As EventArgs)
        RaiseEvent Address1Changed(Me, e)
        OnPropertyChangedMethod("Address1")
    End Sub

    Protected Sub OnAddress2Changed(ByVal e As EventArgs)
        RaiseEvent Address2Changed(Me, e)
        OnPropertyChangedMethod("Address2")
    End Sub

#End Region

#Region " Commands "
    ''' <summary>
    ''' Called by the data layer once the values it read or wrote are the stored state.
    ''' </summary>
    Public Sub clearDirty()
        ' This clears only the persistence flag. The edit-session flags are left as they are.
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' After this, IsNew is False. No event is raised and the dirty flag is not touched.
    ''' </summary>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Changes the ID without marking the object dirty or raising events.
    ''' </summary>
    Public Sub setId(ByVal id As Integer)
        ' Listeners see neither IDChanged nor PropertyChanged, and IsDirty keeps its value.
        mvarID = id
    End Sub
#End Region

#Region " IEditableObject "
    ''' <summary>
    ''' SaveState sets this. EndEdit, RestoreState, and CancelEdit on a new object clear it.
    ''' </summary>
    Private mIsEditing As Boolean = False
    ''' <summary>
    ''' Every changing setter sets this, even outside an edit. BeginEdit resets it, and EndEdit
    ''' tests it and resets it.
    ''' </summary>
    Private mIsEditableDirty As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit removes the object from its
    ''' list instead of restoring values.
    ''' </summary>
    Private mIsEditableNew As Boolean = True

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' A nested BeginEdit is ignored so the first snapshot is kept.
        If Not mIsEditing Then
            ' SaveState sets mIsEditing itself, so a second BeginEdit finds it True and skips.
            SaveState()
            mIsEditableDirty = False
        End If
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' A CancelEdit with no open edit does nothing.
        If mIsEditing Then
            If mIsEditableNew Then
                ' For an object still in its first edit, the changed values stay as they are.
                ' mIsEditableNew stays True, so a later cancel also raises RemoveMe.
                OnRemoveMe(New EventArgs)
                mIsEditing = False
            Else
                ' This puts every field back, including IsDirty and IsNew, and raises no change
                ' events. Bound views are not told that the values went back.
                RestoreState()
            End If
        End If
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' This runs even when no edit is open. After it, CancelEdit restores values rather than
        ' raising RemoveMe.
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            ' mIsEditing was cleared above first, so OnPropertyChanged does not hold this notice
            ' back. A change made outside any edit also leaves mIsEditableDirty True, so an
            ' EndEdit with no open edit still sends "All".
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    ''' <summary>
    ''' These snapshot fields mirror the mvar fields one for one. A field added to the storage
    ''' region needs a line in both SaveState and RestoreState.
    ''' </summary>
    Private mID As Integer
    Private mPatientID As Integer
    Private mDoctorID As Integer
    Private mReferralType As GPC.SMShared.Common.Enums.ReferralType
    Private mProviderNo As String
    Private mProviderTitle As String
    Private mProviderFirstName As String
    Private mProviderMiddleInitial As String
    Private mProviderFamilyName As String
    Private mIsRefarralFromGP As Boolean
    Private mHospitalName As String
    Private mReferralPeriodType As HWSCommon.Enums.ReferralPeriodType
    Private mReferralPeriodMonths As Integer
    Private mReferralIssueDt As Date
    Private mActive As Boolean
    Private mAddress1 As String
    Private mAddress2 As String
    ''' <summary>
    ''' The snapshot keeps the IsDirty and IsNew flags as well, so a cancel returns them to their
    ''' values from before the edit.
    ''' </summary>
    Private mIsDirty As Boolean
    Private mIsNew As Boolean

    Private Sub SaveState()
        ' Setting this first marks the edit as open, which both BeginEdit's guard and
        ' OnPropertyChanged check.
        mIsEditing = True
        ' Plain field copies: strings and enums are kept by value or reference without raising any
        ' events.
        mID = mvarID
        mPatientID = mvarPatientID
        mDoctorID = mvarDoctorID
        mReferralType = mvarReferralType
        mProviderNo = mvarProviderNo
        mProviderTitle = mvarProviderTitle
        mProviderFirstName = mvarProviderFirstName
        mProviderMiddleInitial = mvarProviderMiddleInitial
        mProviderFamilyName = mvarProviderFamilyName
        mIsRefarralFromGP = mvarIsRefarralFromGP
        mHospitalName = mvarHospitalName
        mReferralPeriodType = mvarReferralPeriodType
        mReferralPeriodMonths = mvarReferralPeriodMonths
        mReferralIssueDt = mvarReferralIssueDt
        mActive = mvarActive
        mAddress1 = mvarAddress1
        mAddress2 = mvarAddress2
        ' Saving the persistence flags lets RestoreState undo dirtiness caused only by the
        ' cancelled edit.
        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub

    ''' <summary>
    ''' Puts back the snapshot silently and ends the edit.
    ''' </summary>
    Private Sub RestoreState()
        ' Fields are written directly, not through the setters, so no dirty marking or events
        ' happen during the restore.
        mvarID = mID
        mvarPatientID = mPatientID
        mvarDoctorID = mDoctorID
        mvarReferralType = mReferralType
        mvarProviderNo = mProviderNo
        mvarProviderTitle = mProviderTitle
        mvarProviderFirstName = mProviderFirstName
        mvarProviderMiddleInitial = mProviderMiddleInitial
        mvarProviderFamilyName = mProviderFamilyName
        mvarIsRefarralFromGP = mIsRefarralFromGP
        mvarHospitalName = mHospitalName
        mvarReferralPeriodType = mReferralPeriodType
        mvarReferralPeriodMonths = mReferralPeriodMonths
        mvarReferralIssueDt = mReferralIssueDt
        mvarActive = mActive
        mvarAddress1 = mAddress1
        mvarAddress2 = mAddress2
        ' An object that was clean before BeginEdit becomes clean again here.
        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' This closes the edit, so the next BeginEdit takes a fresh snapshot.
        mIsEditing = False
    End Sub
#End Region
End Class
