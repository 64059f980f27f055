' Holds one immunisation encounter record as a bindable, editable data object. String, Boolean,
' enum and Nullable fields sit behind properties whose setters go through [Set] or SetNullable,
' which store a value only when it differs, raise PropertyChanged and call RowUpdated. RowUpdated
' moves the row state from Unchanged to Modified and marks the current edit dirty, which the
' IEditableObject methods read. BeginEdit copies the fields into E_ twins via SaveState;
' CancelEdit either raises RemoveMe for an object never ended or writes the twins back through the
' setters; EndEdit raises EditComplete when anything changed. Episodes and ParentClaim are held
' outside this change tracking.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports GPC.HIC.Interfaces
Imports GPC.Application.Common

Partial Public Class ACIREncounter
    Implements INotifyPropertyChanged
    Implements IEditableObject
    Implements IHDataObject
    Implements GPC.HIC.Interfaces.IACIREncounter
    Implements GPC.Application.Common.IGPCDataObject

    ''' <summary>
    ''' Each _ field here is the live value behind the matching property; the E_ fields further down
    ''' hold their snapshot for cancelling an edit.
    ''' </summary>
    Private _ID As Nullable(Of Integer)
    Private _AcirClaimID As Nullable(Of Integer)

    Private _ACIREncounterNum As String
    Private _ImmunisingProviderNum As String
    Private _InformationProviderNum As String
    Private _AtsiIndicator As Boolean

    Private _ClinicCode As String
    Private _CommunityCode As String
    Private _ContactPhoneNum As String
    Private _DateOfImmunisation As Nullable(Of Date)
    Private _HepBBirthDoseDate As Nullable(Of Date)

    Private _HepBBirthDoseInd As Boolean
    Private _PatientAddressLine1 As String
    Private _PatientAddressLine2 As String
    Private _PatientAddressLocality As String
    Private _PatientAddressPostcode As String
    Private _PatientDateOfBirth As Nullable(Of Date)

    Private _PatientFamilyName As String
    Private _PatientFirstName As String
    Private _PatientGender As String
    Private _PatientMedicareCardNum As String
    Private _PatientProviderChildId As String
    Private _PatientReferenceNum As String
    Private _PatientSecondInitial As String

    ''' <summary>
    ''' Starts as NonVoucher, so a fresh object reports that status before any assignment, and
    ''' SaveState copies this default if nothing set it.
    ''' </summary>
    Private _VoucherStatus As VoucherStatus = VoucherStatus.NonVoucher
    Private _EncounterErrorCode As String
    Private _NextDueDate As Nullable(Of Date)
    ''' <summary>
    ''' Created with the object, so Episodes and EpisodesList return a list from the start; adding
    ''' to or removing from it never touches RowState.
    ''' </summary>
    Private _Episodes As New HList(Of ACIREpisode)
    Private _ImmunisingProviderHPIO As String
    Private _ImmunisingProviderHPII As String
    Private _InformationProviderHPIO As String
    Private _InformationProviderHPII As String
    Private _Overseas As Boolean
    Private _SchoolId As String
    Private _PatientIHI As String
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Nullable(Of DateTime)
    Private _LastUpdatedTimestamp As Nullable(Of DateTime)
    Private _PatientID As Nullable(Of Integer)
    Private _ImmunizingDoctorID As Nullable(Of Integer)
    Private _InformationDoctorID As Nullable(Of Integer)
    Private _ACIRType As EACIRType
    Private _ParentClaim As GPC.HIC.Interfaces.IClaim

    ''' <summary>
    ''' Snapshot written by SaveState and read back by RestoreState; until the first BeginEdit these
    ''' hold type defaults, which is why CancelEdit restores only while _IsEditing is set.
    ''' </summary>
    Private E_ID As Nullable(Of Integer)
    Private E_AcirClaimID As Nullable(Of Integer)

    Private E_ACIREncounterNum As String
    Private E_ImmunisingProviderNum As String
    Private E_InformationProviderNum As String
    Private E_AtsiIndicator As Boolean

    Private E_ClinicCode As String
    Private E_CommunityCode As String
    Private E_ContactPhoneNum As String
    Private E_DateOfImmunisation As Nullable(Of Date)
    Private E_HepBBirthDoseDate As Nullable(Of Date)

    Private E_HepBBirthDoseInd As Boolean
    Private E_PatientAddressLine1 As String
    Private E_PatientAddressLine2 As String
    Private E_PatientAddressLocality As String
    Private E_PatientAddressPostcode As String
    Private E_PatientDateOfBirth As Nullable(Of Date)

    Private E_PatientFamilyName As String
    Private E_PatientFirstName As String
    Private E_PatientGender As String
    Private E_PatientMedicareCardNum As String
    Private E_PatientProviderChildId As String
    Private E_PatientReferenceNum As String
    Private E_PatientSecondInitial As String

    Private E_VoucherStatus As VoucherStatus
    Private E_EncounterErrorCode As String
    Private E_NextDueDate As Nullable(Of Date)
    Private E_Episodes As IList
    Private E_ImmunisingProviderHPIO As String
    Private E_ImmunisingProviderHPII As String
    Private E_InformationProviderHPIO As String
    Private E_InformationProviderHPII As String
    Private E_Overseas As Boolean
    Private E_SchoolId As String
    Private E_PatientIHI As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As Nullable(Of DateTime)
    Private E_PatientID As Nullable(Of Integer)
    Private E_ImmunizingDoctorID As Nullable(Of Integer)
    Private E_InformationDoctorID As Nullable(Of Integer)
    Private E_ACIRType As EACIRType

    ''' <summary>
    ''' Persistence state of the row, changed by the Set* methods, RowStateWCF and AcceptChanges,
    ''' and by RowUpdated on any tracked property change.
    ''' </summary>
    Private _RowState As ObjectState
    ''' <summary>
    ''' Flag with no effect on RowState or editing inside this class; SetItemsDeleted and the
    ''' ItemsDeleted property read and write this same field.
    ''' </summary>
    Private _ItemsDeleted As Boolean = False

    Public Sub SetItemsDeleted(ByVal deleted As Boolean)
        _ItemsDeleted = deleted
    End Sub

    Public Property ItemsDeleted As Boolean
        Get
            Return _ItemsDeleted
        End Get
        Set(value As Boolean)
            _ItemsDeleted = value
        End Set
    End Property

    ''' <summary>
    ''' Forces the row state outright, whatever it was, without raising PropertyChanged or touching
    ''' the edit dirty flag; SetModified and SetAdded behave the same way for their states.
    ''' </summary>
    Public Sub SetDelete() Implements GPC.Application.Common.IGPCDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements GPC.Application.Common.IGPCDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements GPC.Application.Common.IGPCDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Public ReadOnly Property RowState As ObjectState Implements IGPCDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Writable twin of RowState over the same field, and the only public member here that assigns
    ''' an arbitrary ObjectState.
    ''' </summary>
    Public Property RowStateWCF As ObjectState
        Get
            Return _RowState
        End Get
        Set(value As ObjectState)
            _RowState = value
        End Set
    End Property

    ''' <summary>
    ''' Only Unchanged is promoted, so an Added row stays Added and a Deleted row stays Deleted when
    ''' a property is set afterwards; for example, SetAdded followed by ClinicCode = "X" leaves
    ''' RowState at Added. Setting the dirty flag here is what later makes EndEdit raise
    ''' EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = ObjectState.Unchanged Then _RowState = ObjectState.Modified
        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Returns the row to Unchanged but leaves _IsEditableDirty alone, so an open edit that already
    ''' changed a field still raises EditComplete at EndEdit.
    ''' </summary>
    Public Sub AcceptChanges() Implements IGPCDataObject.AcceptChanges
        _RowState = ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Change-detecting setter for strings, Booleans and enums: a change is a switch between
    ''' Nothing and a value, or a difference in ToString text. For value types the Is Nothing tests
    ''' are False, so Boolean and enum fields go straight to the text comparison; for example, True
    ''' to False compares "True" with "False" and fires. A string going from Nothing to an empty
    ''' string counts as a change, while assigning the same text again stores and raises nothing.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
        ' Both Nothing: nothing to store and no notification.
        If src Is Nothing AndAlso value Is Nothing Then
        ElseIf src Is Nothing AndAlso Not value Is Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso Not src Is Nothing Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf src.ToString <> value.ToString Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Twin of [Set] for Nullable fields: stores value and, only when it differs from the field
    ''' (a value against Nothing, or two different values), raises the same notifications.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        ' Nullable.Equals treats two empty values as equal and compares present ones by value, so
        ' a Date field changes only when the exact value differs.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Every setter change passes through here before RowUpdated runs, so a PropertyChanged handler
    ''' sees the new value but still the old RowState; an override must still raise the event for
    ''' bindings to refresh.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    ''' <summary>
    ''' Plain reference with no change detection: assigning it raises no PropertyChanged, leaves
    ''' RowState alone and is neither saved nor restored by the edit snapshot.
    ''' </summary>
    Public Property ParentClaim As IClaim Implements IACIREncounter.ParentClaim
    Get
        Return _ParentClaim
    End Get
        Set(ByVal value As IClaim)
            _ParentClaim = value
        End Set
    End Property

    ''' <summary>
    ''' The key is tracked like any other field, so setting it marks an Unchanged row Modified and
    ''' dirties an open edit.
    ''' </summary>
    Public Property ID As Integer? Implements IACIREncounter.ID
        Get
            Return _ID
        End Get
        Set(value As Integer?)
            SetNullable(Of Integer)(_ID, value, "ID")
        End Set
    End Property

    Public Property AcirClaimID As Integer? Implements IACIREncounter.AcirClaimID
        Get
            Return _AcirClaimID
        End Get
        Set(value As Integer?)
            SetNullable(Of Integer)(_AcirClaimID, value, "AcirClaimID")
        End Set
    End Property

    Public Property ACIREncounterNum As String Implements IACIREncounter.ACIREncounterNum
        Get
            Return _ACIREncounterNum
        End Get
        Set(ByVal value As String)
            [Set](_ACIREncounterNum, value, "ACIREncounterNum")
        End Set
    End Property

    Public Property ImmunisingProviderNum As String Implements IACIREncounter.ImmunisingProviderNum
        Get
            Return _ImmunisingProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_ImmunisingProviderNum, value, "ImmunisingProviderNum")
        End Set
    End Property

    Public Property InformationProviderNum As String Implements IACIREncounter.InformationProviderNum
        Get
            Return _InformationProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_InformationProviderNum, value, "InformationProviderNum")
        End Set
    End Property

    Public Property AtsiIndicator As Boolean Implements IACIREncounter.AtsiIndicator
        Get
            Return _AtsiIndicator
        End Get
        Set(ByVal value As Boolean)
            ' The Boolean goes through [Set], which compares "True"/"False" text; HepBBirthDoseInd
            ' and Overseas work the same way.
            [Set](_AtsiIndicator, value, "AtsiIndicator")
        End Set
    End Property

    Public Property ClinicCode As String Implements IACIREncounter.ClinicCode
        Get
            Return _ClinicCode
        End Get
        Set(ByVal value As String)
            [Set](_ClinicCode, value, "ClinicCode")
        End Set
    End Property

    Public Property CommunityCode As String Implements IACIREncounter.CommunityCode
        Get
            Return _CommunityCode
        End Get
        Set(ByVal value As String)
            [Set](_CommunityCode, value, "CommunityCode")
        End Set
    End Property

    Public Property ContactPhoneNum As String Implements IACIREncounter.ContactPhoneNum
        Get
            Return _ContactPhoneNum
        End Get
        Set(ByVal value As String)
            [Set](_ContactPhoneNum, value, "ContactPhoneNum")
        End Set
    End Property

    Public Property DateOfImmunisation As Date? Implements IACIREncounter.DateOfImmunisation
        Get
            Return _DateOfImmunisation
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_DateOfImmunisation, value, "DateOfImmunisation")
        End Set
    End Property

    Public Property HepBBirthDoseDate As Date? Implements IACIREncounter.HepBBirthDoseDate
        Get
            Return _HepBBirthDoseDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_HepBBirthDoseDate, value, "HepBBirthDoseDate")
        End Set
    End Property

    Public Property HepBBirthDoseInd As Boolean Implements IACIREncounter.HepBBirthDoseInd
        Get
            Return _HepBBirthDoseInd
        End Get
        Set(ByVal value As Boolean)
            [Set](_HepBBirthDoseInd, value, "HepBBirthDoseInd")
        End Set
    End Property

    Public Property PatientAddressLine1 As String Implements IACIREncounter.PatientAddressLine1
        Get
            Return _PatientAddressLine1
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressLine1, value, "PatientAddressLine1")
        End Set
    End Property

    Public Property PatientAddressLine2 As String Implements IACIREncounter.PatientAddressLine2
        Get
            Return _PatientAddressLine2
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressLine2, value, "PatientAddressLine2")
        End Set
    End Property

    Public Property PatientAddressLocality As String Implements IACIREncounter.PatientAddressLocality
        Get
            Return _PatientAddressLocality
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressLocality, value, "PatientAddressLocality")
        End Set
    End Property

    Public Property PatientAddressPostcode As String Implements IACIREncounter.PatientAddressPostcode
        Get
            Return _PatientAddressPostcode
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressPostcode, value, "PatientAddressPostcode")
        End Set
    End Property

    Public Property PatientDateOfBirth As Date? Implements IACIREncounter.PatientDateOfBirth
        Get
            Return _PatientDateOfBirth
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_PatientDateOfBirth, value, "PatientDateOfBirth")
        End Set
    End Property

    Public Property PatientFamilyName As String Implements IACIREncounter.PatientFamilyName
        Get
            Return _PatientFamilyName
        End Get
        Set(ByVal value As String)
            [Set](_PatientFamilyName, value, "PatientFamilyName")
        End Set
    End Property

    Public Property PatientFirstName As String Implements IACIREncounter.PatientFirstName
        Get
            Return _PatientFirstName
        End Get
        Set(ByVal value As String)
            [Set](_PatientFirstName, value, "PatientFirstName")
        End Set
    End Property

    Public Property PatientGender As String Implements IACIREncounter.PatientGender
        Get
            Return _PatientGender
        End Get
        Set(ByVal value As String)
            [Set](_PatientGender, value, "PatientGender")
        End Set
    End Property

    Public Property PatientMedicareCardNum As String Implements IACIREncounter.PatientMedicareCardNum
        Get
            Return _PatientMedicareCardNum
        End Get
        Set(ByVal value As String)
            [Set](_PatientMedicareCardNum, value, "PatientMedicareCardNum")
        End Set
    End Property

    Public Property PatientProviderChildId As String Implements IACIREncounter.PatientProviderChildId
        Get
            Return _PatientProviderChildId
        End Get
        Set(ByVal value As String)
            [Set](_PatientProviderChildId, value, "PatientProviderChildId")
        End Set
    End Property

    Public Property PatientReferenceNum As String Implements IACIREncounter.PatientReferenceNum
        Get
            Return _PatientReferenceNum
        End Get
        Set(ByVal value As String)
            [Set](_PatientReferenceNum, value, "PatientReferenceNum")
        End Set
    End Property

    Public Property PatientSecondInitial As String Implements IACIREncounter.PatientSecondInitial
        Get
            ' Reads pass through TrimMaxLength with a limit of 1, while the setter, SaveState and
            ' RestoreState all work on the raw field, so the stored text can differ from what this
            ' getter returns.
            Return TrimMaxLength(_PatientSecondInitial, 1)
        End Get
        Set(ByVal value As String)
            [Set](_PatientSecondInitial, value, "PatientSecondInitial")
        End Set
    End Property

    Public Property VoucherStatus As VoucherStatus Implements IACIREncounter.VoucherStatus
        Get
            Return _VoucherStatus
        End Get
        Set(ByVal value As VoucherStatus)
            ' The enum is stored via [Set], so a change is detected by comparing the member names
            ' that ToString gives; ACIRType works the same way.
            [Set](_VoucherStatus, value, "VoucherStatus")
        End Set
    End Property

    Public Property EncounterErrorCode As String Implements IACIREncounter.EncounterErrorCode
        Get
            Return _EncounterErrorCode
        End Get
        Set(ByVal value As String)
            [Set](_EncounterErrorCode, value, "EncounterErrorCode")
        End Set
    End Property

    Public Property NextDueDate As Date? Implements IACIREncounter.NextDueDate
        Get
            Return _NextDueDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_NextDueDate, value, "NextDueDate")
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list typed as IList for the interface; callers who add or remove episodes
    ''' change it in place without any PropertyChanged or RowState update.
    ''' </summary>
    Public ReadOnly Property Episodes As IList Implements IACIREncounter.Episodes
        Get
            Return _Episodes
        End Get
    End Property

    ''' <summary>
    ''' Same list as Episodes under its concrete type; the setter swaps the whole list without
    ''' notification, and Episodes then returns whatever was last assigned here.
    ''' </summary>
    Public Property EpisodesList As HList(Of ACIREpisode)
        Get
            Return _Episodes
        End Get
        Set(value As HList(Of ACIREpisode))
            _Episodes = value
        End Set
    End Property

    Public Property ImmunisingProviderHPIO As String Implements IACIREncounter.ImmunisingProviderHPIO
        Get
            Return _ImmunisingProviderHPIO
        End Get
        Set(ByVal value As String)
            [Set](_ImmunisingProviderHPIO, value, "ImmunisingProviderHPIO")
        End Set
    End Property

    Public Property ImmunisingProviderHPII As String Implements IACIREncounter.ImmunisingProviderHPII
        Get
            Return _ImmunisingProviderHPII
        End Get
        Set(ByVal value As String)
            [Set](_ImmunisingProviderHPII, value, "ImmunisingProviderHPII")
        End Set
    End Property

    Public Property InformationProviderHPIO As String Implements IACIREncounter.InformationProviderHPIO
        Get
            Return _InformationProviderHPIO
        End Get
        Set(ByVal value As String)
            [Set](_InformationProviderHPIO, value, "InformationProviderHPIO")
        End Set
    End Property

    Public Property InformationProviderHPII As String Implements IACIREncounter.InformationProviderHPII
        Get
            Return _InformationProviderHPII
        End Get
        Set(ByVal value As String)
            [Set](_InformationProviderHPII, value, "InformationProviderHPII")
        End Set
    End Property

    Public Property Overseas As Boolean Implements IACIREncounter.Overseas
        Get
            Return _Overseas
        End Get
        Set(ByVal value As Boolean)
            [Set](_Overseas, value, "Overseas")
        End Set
    End Property

    Public Property SchoolID As String Implements IACIREncounter.SchoolID
        Get
            Return _SchoolId
        End Get
        Set(ByVal value As String)
            ' The property is named SchoolID while the field is _SchoolId; the notification uses
            ' the property name so that bindings match it.
            [Set](_SchoolId, value, "SchoolID")
        End Set
    End Property

    Public Property PatientIHI As String Implements IACIREncounter.PatientIHI
        Get
            Return _PatientIHI
        End Get
        Set(ByVal value As String)
            [Set](_PatientIHI, value, "PatientIHI")
        End Set
    End Property

    Public Property LastUpdatedByCode As String Implements IACIREncounter.LastUpdatedByCode
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property

    Public Property CreatedTimestamp As Date? Implements IACIREncounter.CreatedTimestamp
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Public Property LastUpdatedTimestamp As Date? Implements IACIREncounter.LastUpdatedTimestamp
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(Of Date)(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

    Public Property PatientID As Integer? Implements IACIREncounter.PatientID
        Get
            Return _PatientID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(Of Integer)(_PatientID, value, "PatientID")
        End Set
    End Property

    Public Property ImmunizingDoctorID As Integer? Implements IACIREncounter.ImmunizingDoctorID
        Get
            Return _ImmunizingDoctorID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(Of Integer)(_ImmunizingDoctorID, value, "ImmunizingDoctorID")
        End Set
    End Property

    Public Property InformationDoctorID As Integer? Implements IACIREncounter.InformationDoctorID
        Get
            Return _InformationDoctorID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(Of Integer)(_InformationDoctorID, value, "InformationDoctorID")
        End Set
    End Property

    Public Property ACIRType As EACIRType Implements IACIREncounter.ACIRType
        Get
            Return _ACIRType
        End Get
        Set(ByVal value As EACIRType)
            [Set](_ACIRType, value, "ACIRType")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised by CancelEdit on an object still marked new, leaving it to the handler to drop the
    ''' object from its owner.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements IHDataObject.RemoveMe

    ''' <summary>
    ''' Raised by EndEdit only when a tracked property changed during the edit.
    ''' </summary>
    Public Event EditComplete As EventHandler Implements IHDataObject.EditComplete

    Private _IsEditing As Boolean
    ''' <summary>
    ''' IgnoreDataMember keeps these transient editing flags out of data-contract serialization.
    ''' </summary>
    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditing As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    ''' <summary>
    ''' True from construction until the first EndEdit; while it is true, CancelEdit raises RemoveMe
    ''' instead of restoring the snapshot.
    ''' </summary>
    Private _IsEditableNew As Boolean = True
    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditableNew As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Set by RowUpdated and cleared by SaveState, RestoreState, CancelEdit and EndEdit, so it
    ''' covers one edit session only, unlike RowState, which persists until AcceptChanges.
    ''' </summary>
    Private _IsEditableDirty As Boolean

    Public Sub BeginEdit() Implements IEditableObject.BeginEdit

        ' Only the first BeginEdit takes a snapshot, so repeated calls during one edit keep the
        ' values from its start for a later cancel.
        If Not _IsEditing Then
            SaveState()
        End If

        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit

        ' A never-ended object is not restored: it raises RemoveMe and leaves both _IsEditing and
        ' its field values as they are.
        If _IsEditableNew Then
            ' This object hasn't been saved and is cancelling the edit.
            ' Raise the RemoveMe event so the factory object can remove it.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            If _IsEditing Then
                ' RestoreState writes back through the property setters, so each reverted field
                ' raises PropertyChanged, and RowState keeps the Modified set during the edit even
                ' once the values match the snapshot again.
                RestoreState()
                _IsEditing = False
            End If
        End If

        ' Set the object state back to unmodified.
        _IsEditableDirty = False

    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        ' Clearing _IsEditing first means a BeginEdit issued from an EditComplete handler takes a
        ' fresh snapshot.
        _IsEditing = False

        ' If the object state was dirty, raise the event.
        If _IsEditableDirty Then
            ' For example, BeginEdit, then PatientFirstName set from "A" to "B", then EndEdit
            ' raises EditComplete; setting it to "A" again instead raises nothing, because [Set]
            ' saw no change.
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If

        ' Reset the _IsEditableDirty and _IsEditableNew flag
        _IsEditableDirty = False
        ' From here on the object counts as existing, so later CancelEdit calls restore the
        ' snapshot rather than raising RemoveMe.
        _IsEditableNew = False

    End Sub

    ''' <summary>
    ''' Copies raw fields rather than getters, so PatientSecondInitial is saved untrimmed; Episodes
    ''' and ParentClaim are not captured and keep any changes through a cancel.
    ''' </summary>
    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_AcirClaimID = _AcirClaimID
        E_ACIREncounterNum = _ACIREncounterNum
        E_ImmunisingProviderNum = _ImmunisingProviderNum
        E_InformationProviderNum = _InformationProviderNum
        E_AtsiIndicator = _AtsiIndicator
        E_ClinicCode = _ClinicCode
        E_CommunityCode = _CommunityCode
        E_ContactPhoneNum = _ContactPhoneNum
        E_DateOfImmunisation = _DateOfImmunisation
        E_HepBBirthDoseDate = _HepBBirthDoseDate
        E_HepBBirthDoseInd = _HepBBirthDoseInd
        E_PatientAddressLine1 = _PatientAddressLine1
        E_PatientAddressLine2 = _PatientAddressLine2
        E_PatientAddressLocality = _PatientAddressLocality
        E_PatientAddressPostcode = _PatientAddressPostcode
        E_PatientDateOfBirth = _PatientDateOfBirth
        E_PatientFamilyName = _PatientFamilyName
        E_PatientFirstName = _PatientFirstName
        E_PatientGender = _PatientGender
        E_PatientMedicareCardNum = _PatientMedicareCardNum
        E_PatientProviderChildId = _PatientProviderChildId
        E_PatientReferenceNum = _PatientReferenceNum
        E_PatientSecondInitial = _PatientSecondInitial
        E_VoucherStatus = _VoucherStatus
        E_EncounterErrorCode = _EncounterErrorCode
        E_NextDueDate = _NextDueDate
        E_InformationProviderHPIO = _InformationProviderHPIO
        E_InformationProviderHPII = _InformationProviderHPII
        E_ImmunisingProviderHPIO = _ImmunisingProviderHPIO
        E_ImmunisingProviderHPII = _ImmunisingProviderHPII
        E_SchoolId = _SchoolId
        E_PatientIHI = _PatientIHI
        E_Overseas = _Overseas
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_ACIRType = _ACIRType

        ' Dirty is reset so that only changes made after the snapshot count toward EditComplete.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Assigns through the properties so bindings hear about each reverted value; fields already
    ''' equal to their snapshot raise nothing.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        AcirClaimID = E_AcirClaimID
        ACIREncounterNum = E_ACIREncounterNum
        ImmunisingProviderNum = E_ImmunisingProviderNum
        InformationProviderNum = E_InformationProviderNum
        AtsiIndicator = E_AtsiIndicator
        ClinicCode = E_ClinicCode
        CommunityCode = E_CommunityCode
        ContactPhoneNum = E_ContactPhoneNum
        DateOfImmunisation = E_DateOfImmunisation
        HepBBirthDoseDate = E_HepBBirthDoseDate
        HepBBirthDoseInd = E_HepBBirthDoseInd
        PatientAddressLine1 = E_PatientAddressLine1
        PatientAddressLine2 = E_PatientAddressLine2
        PatientAddressLocality = E_PatientAddressLocality
        PatientAddressPostcode = E_PatientAddressPostcode
        PatientDateOfBirth = E_PatientDateOfBirth
        PatientFamilyName = E_PatientFamilyName
        PatientFirstName = E_PatientFirstName
        PatientGender = E_PatientGender
        PatientMedicareCardNum = E_PatientMedicareCardNum
        PatientProviderChildId = E_PatientProviderChildId
        PatientReferenceNum = E_PatientReferenceNum
        PatientSecondInitial = E_PatientSecondInitial
        VoucherStatus = E_VoucherStatus
        EncounterErrorCode = E_EncounterErrorCode
        NextDueDate = E_NextDueDate
        InformationProviderHPIO = E_InformationProviderHPIO
        InformationProviderHPII = E_InformationProviderHPII
        ImmunisingProviderHPIO = E_ImmunisingProviderHPIO
        ImmunisingProviderHPII = E_ImmunisingProviderHPII
        SchoolID = E_SchoolId
        PatientIHI = E_PatientIHI
        Overseas = E_Overseas
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        ACIRType = E_ACIRType

        ' Cleared after the setters run, because each reverting setter called RowUpdated and set
        ' it again.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' The field initializers supply the starting state: an empty episode list, NonVoucher status
    ''' and the new-object flag set, with RowState at the default member of its enum.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
