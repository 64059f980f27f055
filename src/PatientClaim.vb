' Holds one claim record (patient, claimant, doctor, payee, banking, lodgement and transmission
' details, plus its vouchers) as a bindable object that tracks its own changes. Apart from
' ErrorAcceptable and PCType, every scalar property setter goes through [Set] or SetNullable.
' These store the value only when it differs, raise PropertyChanged and then call RowUpdated, so
' the shared _RowState and _IsEditableDirty flags follow real edits only. BeginEdit, CancelEdit
' and EndEdit build IEditableObject on that: BeginEdit copies the fields into the E_ snapshot,
' CancelEdit writes them back through the same setters or raises RemoveMe for a never-committed
' item, and EndEdit reports whether anything changed. RowStateWCF, VouchersList and
' TransmissionResultWCF give serializers concrete, writable access to state that the interface
' members expose read-only.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports G = GPC.Application.Common

<KnownType(GetType(BillItemCost))> _
<KnownType(GetType(PatientVoucherService))> _
<KnownType(GetType(PatientVoucher))> _
<KnownType(GetType(ServiceDetail))> _
Partial Public Class PatientClaim
Implements INotifyPropertyChanged, IEditableObject
Implements G.IHDataObject
Implements GPC.HIC.Interfaces.IPatientClaim
Implements G.IGPCDataObject

    ''' <summary>
    ''' Backing field for both RowState and RowStateWCF. Property setters only ever move it from
    ''' Unmodified to Modified. Every other transition goes through SetAdded, SetModified,
    ''' SetDelete, AcceptChanges, RestoreState or the RowStateWCF setter.
    ''' </summary>
    Private _RowState As G.ObjectState

    ''' <summary>
    ''' Sets Deleted unconditionally, even over Added. It raises no PropertyChanged and does not set
    ''' the dirty flag, so an edit session whose only change is this call ends without EditComplete.
    ''' </summary>
    Public Sub SetDelete() Implements G.IHDataObject.SetDelete
        _RowState = G.ObjectState.Deleted
    End Sub

    ''' <summary>
    ''' Forces Modified from any state, including Added and Deleted, unlike RowUpdated, which only
    ''' moves Unmodified forward. No notification is raised and the dirty flag is untouched.
    ''' </summary>
    Public Sub SetModified() Implements G.IHDataObject.SetModified
        _RowState = G.ObjectState.Modified
    End Sub

    ''' <summary>
    ''' Marks the row Added from any state. Later setter changes keep it Added, because RowUpdated
    ''' only promotes Unmodified.
    ''' </summary>
    Public Sub SetAdded() Implements G.IHDataObject.SetAdded
        _RowState = G.ObjectState.Added
    End Sub

    ''' <summary>
    ''' Read-only through the interface; callers change the state only through SetAdded,
    ''' SetModified, SetDelete, AcceptChanges or RowStateWCF.
    ''' </summary>
    Public ReadOnly Property RowState() As G.ObjectState Implements G.IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the same field as RowState, but its public setter lets a serializer carry
    ''' the state across. The setter stores any value as given, with no PropertyChanged, no dirty
    ''' flag and none of the Unmodified-to-Modified rule that RowUpdated applies.
    ''' </summary>
    Public Property RowStateWCF() As G.ObjectState
        Get
            Return _RowState
        End Get
        Set(ByVal value As G.ObjectState)
            _RowState = value
        End Set
    End Property

    ''' <summary>
    ''' Called by [Set] and SetNullable after every stored change, and therefore also by the setters
    ''' that RestoreState uses. Added, Deleted and Modified are left as they are, so an Added claim
    ''' that is edited still reads Added. The dirty flag it sets is what EndEdit checks before
    ''' raising EditComplete.
    ''' </summary>
    Protected Sub RowUpdated()
        If _RowState = G.ObjectState.Unmodified Then
            _RowState = G.ObjectState.Modified
        End If

        ' Set even when the row state did not move, so edits to an Added or Deleted row still
        ' count as dirty for the current edit session.
        _IsEditableDirty = True
    End Sub

    ''' <summary>
    ''' Resets to Unmodified from any state, Deleted included. It leaves the E_ snapshot and the
    ''' dirty flag alone, so it has no effect on a CancelEdit or EndEdit that follows.
    ''' </summary>
    Public Sub AcceptChanges() Implements G.IHDataObject.AcceptChanges
        _RowState = G.ObjectState.Unmodified
    End Sub

#Region "Property Fields"

    ''' <summary>
    ''' Nothing until assigned; SetNullable treats Nothing and a value as different, so the first
    ''' assignment of any ID counts as a change.
    ''' </summary>
    Private _ID As Nullable(Of Integer)
    Private _AuthorisationDate As Nullable(Of DateTime)
    Private _TransactionId As String
    Private _TransmissionId As String
    Private _PayeeProviderNum As String
    Private _StoredContent As String
    Private _DateOfTransmission As Nullable(Of DateTime)
    Private _TimeOfTransmission As Nullable(Of DateTime)
    Private _ClaimType As GPC.HIC.Interfaces.EClaimTypes
    Private _ServicingProviderNum As String
    ''' <summary>
    ''' A new claim starts Open. The edit snapshot only picks this value up when BeginEdit calls
    ''' SaveState.
    ''' </summary>
    Private _ClaimStatus As GPC.HIC.Interfaces.EClaimStatus = GPC.HIC.Interfaces.EClaimStatus.CstatusOpen
    Private _ClaimChargeAmount As Decimal
    Private _ClaimDate As Nullable(Of DateTime)
    Private _ClaimBenefitPaid As Decimal
    Private _RptClaimChargeAmount As Decimal
    Private _DepositAmount As Decimal
    Private _PaymentRunDate As Nullable(Of DateTime)
    Private _PaymentRunNum As String
    ''' <summary>
    ''' Created up front, so the TransmissionResult getter returns an object rather than Nothing
    ''' unless TransmissionResultWCF is later set to Nothing.
    ''' </summary>
    Private _TransmissionResult As TransmissionResult = New TransmissionResult()
    Private _AccountPaidInd As Boolean
    Private _AccountReferenceId As String
    Private _BSBCode As String
    Private _BankAccountName As String
    Private _BankAccountNum As String
    Private _ClaimSubmissionAuthorised As Boolean
    Private _ClaimantAddressLine1 As String
    Private _ClaimantAddressLine2 As String
    Private _ClaimantAddressLocality As String
    Private _ClaimantAddressPostcode As String
    Private _ClaimantDateOfBirth As Nullable(Of DateTime)
    Private _ClaimantFamilyName As String
    Private _ClaimantFirstName As String
    Private _ClaimantMedicareCardNum As String
    Private _ClaimantReferenceNum As String
    Private _ContactPhoneNum As String
    Private _DateOfLodgement As Nullable(Of DateTime)
    Private _PatientDateOfBirth As Nullable(Of DateTime)
    Private _PatientFamilyName As String
    Private _PatientFirstName As String
    Private _PatientMedicareCardNum As String
    Private _PatientMedicareReferenceNum As String
    Private _TimeOfLodgement As Nullable(Of DateTime)
    Private _ClaimErrorCode As String
    Private _ClaimErrorLevel As String
    Private _CurrentClaimantMedicareCardNum As String
    Private _CurrentClaimantReferenceNum As String
    Private _CurrentPatientMedicareCardNum As String
    Private _CurrentPatientReferenceNum As String
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Nullable(Of DateTime)
    Private _LastUpdatedTimestamp As Nullable(Of DateTime)

    ''' <summary>
    ''' Created up front. This one instance is returned by both VouchersList and Vouchers, so
    ''' changes to its items are visible through either property without touching RowState.
    ''' </summary>
    Private _Vouchers As G.HList(Of PatientVoucher) = New G.HList(Of PatientVoucher)
    Private _PmsClaimId As String
    Private _SDDCode As String
    Private _SDDReason As String
    Private _SDDTransactionId As String
    ''' <summary>
    ''' Backing field written directly by its setter: no notification, no row-state change and no
    ''' part in SaveState or RestoreState.
    ''' </summary>
    Private _ErrorAcceptable As Boolean
    Private _PCType As EPClaimType

    'New hic refrences
    Private _AppointmentID As Nullable(Of Integer)
    Private _PatientID As Nullable(Of Integer)
    Private _ClaimantID As Nullable(Of Integer)
    Private _DoctorID As Nullable(Of Integer)
    Private _PayeeDoctorID As Nullable(Of Integer)

    Private _DoctorTitle As String
    Private _DoctorFname As String
    Private _DoctorLname As String
    Private _DoctorMi As String


    Private _PayeedoctorTitle As String
    Private _PayeedoctorFname As String
    Private _PayeedoctorLname As String
    Private _PayeedoctorMi As String
    Private _PaymentVia As String


#End Region
#Region "Property Methods"

    ''' <summary>
    ''' Raised only by CancelEdit, and only while _IsEditableNew is still True, that is, before the
    ''' first EndEdit.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements G.IEditableDataObject.RemoveMe

    ''' <summary>
    ''' Shared setter for reference and value fields. A Nothing-versus-value mismatch in either
    ''' direction counts as a change. Two non-Nothing values are compared by their ToString text.
    ''' For value types (Decimal, Boolean, the enums), Is Nothing is False, so they always reach the
    ''' text comparison. Examples: Nothing to "" is a change; "" to "" is not; Decimal 5 to 5.00 is
    ''' a change because the texts "5" and "5.00" differ; False to False is not.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, value As TField, propName As String)
        ' Nothing over Nothing is no change: no event and no row-state update.
        If src Is Nothing AndAlso value Is Nothing Then
            Return
        ElseIf src Is Nothing AndAlso value IsNot Nothing Then
            ' In all three change branches the field is stored before PropertyChanged fires, so
            ' handlers read the new value. RowUpdated runs after the event, so during a handler
            ' RowState and the dirty flag still show their earlier values.
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        ElseIf value Is Nothing AndAlso src IsNot Nothing Then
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
        ' Nullable.Equals treats two Nothings as equal and Nothing against a value as unequal.
        ' Examples: ID Nothing to 5 is a change; 5 to 5 is ignored; 5 to Nothing is a change.
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    ''' <summary>
    ''' Raised by [Set] and SetNullable for real changes only, and through them for each field that
    ''' RestoreState actually rolls back.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable, so a derived class can react to every tracked change. It runs before
    ''' RowUpdated, so an override still sees the old RowState.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    ''' <summary>
    ''' Goes through SetNullable like every other Nullable property. Filling a claim through these
    ''' setters after AcceptChanges therefore moves it to Modified; RestoreState also rolls ID back
    ''' through this setter and raises PropertyChanged("ID").
    ''' </summary>
    Public Overloads Property ID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.ID
        Get
            Return _ID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_ID, Value, "ID")
        End Set
    End Property

    Public Overloads Property AuthorisationDate() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.AuthorisationDate
        Get
            Return _AuthorisationDate
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_AuthorisationDate, value, "AuthorisationDate")
        End Set
    End Property

    ''' <summary>
    ''' String properties use [Set]. Replacing "" with Nothing, or the reverse, counts as a change
    ''' and marks an Unmodified row Modified.
    ''' </summary>
    Public Overloads Property TransactionId() As String Implements GPC.HIC.Interfaces.IPatientClaim.TransactionId
        Get
            Return _TransactionId
        End Get
        Set(ByVal Value As String)
            [Set](_TransactionId, value, "TransactionId")
        End Set
    End Property

    Public Overloads Property TransmissionId() As String Implements GPC.HIC.Interfaces.IPatientClaim.TransmissionId
        Get
            Return _TransmissionId
        End Get
        Set(ByVal Value As String)
            [Set](_TransmissionId, value, "TransmissionId")
        End Set
    End Property

    Public Overloads Property PayeeProviderNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.PayeeProviderNum
        Get
            Return _PayeeProviderNum
        End Get
        Set(ByVal Value As String)
            [Set](_PayeeProviderNum, value, "PayeeProviderNum")
        End Set
    End Property

    Public Overloads Property StoredContent() As String Implements GPC.HIC.Interfaces.IPatientClaim.StoredContent
        Get
            Return _StoredContent
        End Get
        Set(ByVal Value As String)
            [Set](_StoredContent, value, "StoredContent")
        End Set
    End Property

    Public Overloads Property DateOfTransmission() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.DateOfTransmission
        Get
            Return _DateOfTransmission
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_DateOfTransmission, value, "DateOfTransmission")
        End Set
    End Property

    Public Overloads Property TimeOfTransmission() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.TimeOfTransmission
        Get
            Return _TimeOfTransmission
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_TimeOfTransmission, value, "TimeOfTransmission")
        End Set
    End Property

    ''' <summary>
    ''' The enum goes through [Set], so the old and new values are compared by their names as text
    ''' rather than by their numeric values.
    ''' </summary>
    Public Overloads Property ClaimType() As GPC.HIC.Interfaces.EClaimTypes Implements GPC.HIC.Interfaces.IPatientClaim.ClaimType
        Get
            Return _ClaimType
        End Get
        Set(ByVal Value As GPC.HIC.Interfaces.EClaimTypes)
            [Set](_ClaimType, value, "ClaimType")
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole list with no PropertyChanged, no RowUpdated and no dirty flag. The list
    ''' is not in the edit snapshot, so CancelEdit neither restores a replaced list nor undoes item
    ''' changes. Because Vouchers reads the same field, it returns the new list (or Nothing) at
    ''' once.
    ''' </summary>
    Public Property VouchersList() As G.HList(Of PatientVoucher)
        Get
            Return _Vouchers
        End Get
        Set(ByVal value As G.HList(Of PatientVoucher))
            _Vouchers = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only IList view of the same list as VouchersList. It is left out of XML serialization,
    ''' so the concrete-typed VouchersList is the member that carries the vouchers.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property Vouchers() As IList Implements GPC.HIC.Interfaces.IPatientClaim.Vouchers
        Get
            Return _Vouchers
        End Get
    End Property

    Public Overloads Property ServicingProviderNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.ServicingProviderNum
        Get
            Return _ServicingProviderNum
        End Get
        Set(ByVal Value As String)
            [Set](_ServicingProviderNum, value, "ServicingProviderNum")
        End Set
    End Property

    ''' <summary>
    ''' Enum compared by name through [Set]. Assigning the current status again, including the
    ''' default Open, raises nothing.
    ''' </summary>
    Public Overloads Property ClaimStatus() As GPC.HIC.Interfaces.EClaimStatus Implements GPC.HIC.Interfaces.IPatientClaim.ClaimStatus
        Get
            Return _ClaimStatus
        End Get
        Set(ByVal Value As GPC.HIC.Interfaces.EClaimStatus)
            [Set](_ClaimStatus, value, "ClaimStatus")
        End Set
    End Property

    ''' <summary>
    ''' Decimal amounts are compared as text by [Set], so 10 and 10.00 count as different and the
    ''' second assignment marks the row Modified even though the amounts are numerically equal.
    ''' </summary>
    Public Overloads Property ClaimChargeAmount() As Decimal Implements GPC.HIC.Interfaces.IPatientClaim.ClaimChargeAmount
        Get
            Return _ClaimChargeAmount
        End Get
        Set(ByVal Value As Decimal)
            [Set](_ClaimChargeAmount, value, "ClaimChargeAmount")
        End Set
    End Property

    Public Overloads Property ClaimDate() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.ClaimDate
        Get
            Return _ClaimDate
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_ClaimDate, value, "ClaimDate")
        End Set
    End Property

    Public Overloads Property ClaimBenefitPaid() As Decimal Implements GPC.HIC.Interfaces.IPatientClaim.ClaimBenefitPaid
        Get
            Return _ClaimBenefitPaid
        End Get
        Set(ByVal Value As Decimal)
            [Set](_ClaimBenefitPaid, value, "ClaimBenefitPaid")
        End Set
    End Property

    Public Overloads Property RptClaimChargeAmount() As Decimal Implements GPC.HIC.Interfaces.IPatientClaim.RptClaimChargeAmount
        Get
            Return _RptClaimChargeAmount
        End Get
        Set(ByVal Value As Decimal)
            [Set](_RptClaimChargeAmount, value, "RptClaimChargeAmount")
        End Set
    End Property

    Public Overloads Property DepositAmount() As Decimal Implements GPC.HIC.Interfaces.IPatientClaim.DepositAmount
        Get
            Return _DepositAmount
        End Get
        Set(ByVal Value As Decimal)
            [Set](_DepositAmount, value, "DepositAmount")
        End Set
    End Property

    Public Overloads Property PaymentRunDate() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.PaymentRunDate
        Get
            Return _PaymentRunDate
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_PaymentRunDate, value, "PaymentRunDate")
        End Set
    End Property

    Public Overloads Property PaymentRunNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.PaymentRunNum
        Get
            Return _PaymentRunNum
        End Get
        Set(ByVal Value As String)
            [Set](_PaymentRunNum, value, "PaymentRunNum")
        End Set
    End Property

    ''' <summary>
    ''' Interface-typed view of the same object as TransmissionResultWCF, excluded from XML
    ''' serialization; callers can change the result's own members but cannot replace it through
    ''' this property.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property TransmissionResult() As GPC.HIC.Interfaces.ITransmissionResult Implements GPC.HIC.Interfaces.IPatientClaim.TransmissionResult
        Get
            Return _TransmissionResult
        End Get
    End Property

    ''' <summary>
    ''' Replaces the result object with no notification or row-state change. It is not part of the
    ''' edit snapshot, so CancelEdit does not put back an earlier result.
    ''' </summary>
    Public Property TransmissionResultWCF() As TransmissionResult
        Get
            Return _TransmissionResult
        End Get
        Set(ByVal value As TransmissionResult)
            _TransmissionResult = value
        End Set
    End Property

    ''' <summary>
    ''' Booleans reach the text branch of [Set] ("True"/"False"), so only a real flip raises
    ''' PropertyChanged and marks the row.
    ''' </summary>
    Public Overloads Property AccountPaidInd() As Boolean Implements GPC.HIC.Interfaces.IPatientClaim.AccountPaidInd
        Get
            Return _AccountPaidInd
        End Get
        Set(ByVal Value As Boolean)
            [Set](_AccountPaidInd, value, "AccountPaidInd")
        End Set
    End Property

    Public Overloads Property AccountReferenceId() As String Implements GPC.HIC.Interfaces.IPatientClaim.AccountReferenceId
        Get
            Return _AccountReferenceId
        End Get
        Set(ByVal Value As String)
            [Set](_AccountReferenceId, value, "AccountReferenceId")
        End Set
    End Property

    Public Overloads Property BSBCode() As String Implements GPC.HIC.Interfaces.IPatientClaim.BSBCode
        Get
            Return _BSBCode
        End Get
        Set(ByVal Value As String)
            [Set](_BSBCode, value, "BSBCode")
        End Set
    End Property

    Public Overloads Property BankAccountName() As String Implements GPC.HIC.Interfaces.IPatientClaim.BankAccountName
        Get
            Return _BankAccountName
        End Get
        Set(ByVal Value As String)
            [Set](_BankAccountName, value, "BankAccountName")
        End Set
    End Property

    Public Overloads Property BankAccountNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.BankAccountNum
        Get
            Return _BankAccountNum
        End Get
        Set(ByVal Value As String)
            [Set](_BankAccountNum, value, "BankAccountNum")
        End Set
    End Property

    Public Overloads Property ClaimSubmissionAuthorised() As Boolean Implements GPC.HIC.Interfaces.IPatientClaim.ClaimSubmissionAuthorised
        Get
            Return _ClaimSubmissionAuthorised
        End Get
        Set(ByVal Value As Boolean)
            [Set](_ClaimSubmissionAuthorised, value, "ClaimSubmissionAuthorised")
        End Set
    End Property

    Public Overloads Property ClaimantAddressLine1() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantAddressLine1
        Get
            Return _ClaimantAddressLine1
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantAddressLine1, value, "ClaimantAddressLine1")
        End Set
    End Property

    Public Overloads Property ClaimantAddressLine2() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantAddressLine2
        Get
            Return _ClaimantAddressLine2
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantAddressLine2, value, "ClaimantAddressLine2")
        End Set
    End Property

    Public Overloads Property ClaimantAddressLocality() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantAddressLocality
        Get
            Return _ClaimantAddressLocality
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantAddressLocality, value, "ClaimantAddressLocality")
        End Set
    End Property

    Public Overloads Property ClaimantAddressPostcode() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantAddressPostcode
        Get
            Return _ClaimantAddressPostcode
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantAddressPostcode, value, "ClaimantAddressPostcode")
        End Set
    End Property

    Public Overloads Property ClaimantDateOfBirth() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantDateOfBirth
        Get
            Return _ClaimantDateOfBirth
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_ClaimantDateOfBirth, value, "ClaimantDateOfBirth")
        End Set
    End Property

    Public Overloads Property ClaimantFamilyName() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantFamilyName
        Get
            Return _ClaimantFamilyName
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantFamilyName, value, "ClaimantFamilyName")
        End Set
    End Property

    Public Overloads Property ClaimantFirstName() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantFirstName
        Get
            Return _ClaimantFirstName
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantFirstName, value, "ClaimantFirstName")
        End Set
    End Property

    Public Overloads Property ClaimantMedicareCardNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantMedicareCardNum
        Get
            Return _ClaimantMedicareCardNum
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantMedicareCardNum, value, "ClaimantMedicareCardNum")
        End Set
    End Property

    Public Overloads Property ClaimantReferenceNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantReferenceNum
        Get
            Return _ClaimantReferenceNum
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimantReferenceNum, value, "ClaimantReferenceNum")
        End Set
    End Property

    Public Overloads Property ContactPhoneNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.ContactPhoneNum
        Get
            Return _ContactPhoneNum
        End Get
        Set(ByVal Value As String)
            [Set](_ContactPhoneNum, value, "ContactPhoneNum")
        End Set
    End Property

    Public Overloads Property DateOfLodgement() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.DateOfLodgement
        Get
            Return _DateOfLodgement
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_DateOfLodgement, value, "DateOfLodgement")
        End Set
    End Property

    Public Overloads Property PatientDateOfBirth() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.PatientDateOfBirth
        Get
            Return _PatientDateOfBirth
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_PatientDateOfBirth, value, "PatientDateOfBirth")
        End Set
    End Property

    Public Overloads Property PatientFamilyName() As String Implements GPC.HIC.Interfaces.IPatientClaim.PatientFamilyName
        Get
            Return _PatientFamilyName
        End Get
        Set(ByVal Value As String)
            [Set](_PatientFamilyName, value, "PatientFamilyName")
        End Set
    End Property

    Public Overloads Property PatientFirstName() As String Implements GPC.HIC.Interfaces.IPatientClaim.PatientFirstName
        Get
            Return _PatientFirstName
        End Get
        Set(ByVal Value As String)
            [Set](_PatientFirstName, value, "PatientFirstName")
        End Set
    End Property

    Public Overloads Property PatientMedicareCardNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.PatientMedicareCardNum
        Get
            Return _PatientMedicareCardNum
        End Get
        Set(ByVal Value As String)
            [Set](_PatientMedicareCardNum, value, "PatientMedicareCardNum")
        End Set
    End Property

    Public Overloads Property PatientMedicareReferenceNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.PatientMedicareReferenceNum
        Get
            Return _PatientMedicareReferenceNum
        End Get
        Set(ByVal Value As String)
            [Set](_PatientMedicareReferenceNum, value, "PatientMedicareReferenceNum")
        End Set
    End Property

    Public Overloads Property TimeOfLodgement() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.TimeOfLodgement
        Get
            Return _TimeOfLodgement
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_TimeOfLodgement, value, "TimeOfLodgement")
        End Set
    End Property

    Public Overloads Property ClaimErrorCode() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimErrorCode
        Get
            Return _ClaimErrorCode
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimErrorCode, value, "ClaimErrorCode")
        End Set
    End Property

    Public Overloads Property ClaimErrorLevel() As String Implements GPC.HIC.Interfaces.IPatientClaim.ClaimErrorLevel
        Get
            Return _ClaimErrorLevel
        End Get
        Set(ByVal Value As String)
            [Set](_ClaimErrorLevel, value, "ClaimErrorLevel")
        End Set
    End Property

    Public Overloads Property CurrentClaimantMedicareCardNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.CurrentClaimantMedicareCardNum
        Get
            Return _CurrentClaimantMedicareCardNum
        End Get
        Set(ByVal Value As String)
            [Set](_CurrentClaimantMedicareCardNum, value, "CurrentClaimantMedicareCardNum")
        End Set
    End Property

    Public Overloads Property CurrentClaimantReferenceNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.CurrentClaimantReferenceNum
        Get
            Return _CurrentClaimantReferenceNum
        End Get
        Set(ByVal Value As String)
            [Set](_CurrentClaimantReferenceNum, value, "CurrentClaimantReferenceNum")
        End Set
    End Property

    Public Overloads Property CurrentPatientMedicareCardNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.CurrentPatientMedicareCardNum
        Get
            Return _CurrentPatientMedicareCardNum
        End Get
        Set(ByVal Value As String)
            [Set](_CurrentPatientMedicareCardNum, value, "CurrentPatientMedicareCardNum")
        End Set
    End Property

    Public Overloads Property CurrentPatientReferenceNum() As String Implements GPC.HIC.Interfaces.IPatientClaim.CurrentPatientReferenceNum
        Get
            Return _CurrentPatientReferenceNum
        End Get
        Set(ByVal Value As String)
            [Set](_CurrentPatientReferenceNum, value, "CurrentPatientReferenceNum")
        End Set
    End Property

    ''' <summary>
    ''' Not an IPatientClaim member, but it is still tracked through [Set] and included in SaveState
    ''' and RestoreState like the interface properties.
    ''' </summary>
    Public Overloads Property PmsClaimId() As String
        Get
            Return _PmsClaimId
        End Get
        Set(ByVal value As String)
            [Set](_PmsClaimId, value, "PmsClaimId")
        End Set
    End Property
    Public Overloads Property SDDCode() As String Implements GPC.HIC.Interfaces.IPatientClaim.SDDCode
        Get
            Return _SDDCode
        End Get
        Set(ByVal value As String)
            [Set](_SDDCode, value, "SDDCode")
        End Set
    End Property
    Public Overloads Property SDDReason() As String Implements GPC.HIC.Interfaces.IPatientClaim.SDDReason
        Get
            Return _SDDReason
        End Get
        Set(ByVal value As String)
            [Set](_SDDReason, value, "SDDReason")
        End Set
    End Property
    Public Overloads Property SDDTransactionId() As String Implements GPC.HIC.Interfaces.IPatientClaim.SDDTransactionId
        Get
            Return _SDDTransactionId
        End Get
        Set(ByVal value As String)
            [Set](_SDDTransactionId, value, "SDDTransactionId")
        End Set
    End Property
    Public Overloads Property LastUpdatedByCode() As String Implements GPC.HIC.Interfaces.IPatientClaim.LastUpdatedByCode
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal Value As String)
            [Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property

    ''' <summary>
    ''' Timestamps are tracked like any other field. Setting them while loading or saving moves an
    ''' Unmodified row to Modified unless AcceptChanges is called afterwards.
    ''' </summary>
    Public Overloads Property CreatedTimestamp() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.CreatedTimestamp
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Public Overloads Property LastUpdatedTimestamp() As Nullable(Of DateTime) Implements GPC.HIC.Interfaces.IPatientClaim.LastUpdatedTimestamp
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

    ''' <summary>
    ''' The Nullable ID references use SetNullable, so clearing one to Nothing or filling it from
    ''' Nothing both count as changes.
    ''' </summary>
    Public Overloads Property AppointmentID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.AppointmentID
        Get
            Return _AppointmentID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_AppointmentID, value, "AppointmentID")
        End Set
    End Property

    Public Overloads Property PatientID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.PatientID
        Get
            Return _PatientID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_PatientID, value, "PatientID")
        End Set
    End Property

    Public Overloads Property ClaimantID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.ClaimantID
        Get
            Return _ClaimantID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_ClaimantID, value, "ClaimantID")
        End Set
    End Property

    Public Overloads Property DoctorID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.DoctorID
        Get
            Return _DoctorID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_DoctorID, value, "DoctorID")
        End Set
    End Property

    Public Overloads Property PayeeDoctorID() As Nullable(Of Integer) Implements GPC.HIC.Interfaces.IPatientClaim.PayeeDoctorID
        Get
            Return _PayeeDoctorID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            SetNullable(_PayeeDoctorID, value, "PayeeDoctorID")
        End Set
    End Property

    ''' <summary>
    ''' Doctor name parts are stored separately from the payee doctor's parts below. Each is
    ''' tracked, snapshotted and restored on its own.
    ''' </summary>
    Public Overloads Property DoctorTitle() As String Implements GPC.HIC.Interfaces.IPatientClaim.DoctorTitle
        Get
            Return _DoctorTitle
        End Get
        Set(ByVal Value As String)
            [Set](_DoctorTitle, value, "DoctorTitle")
        End Set
    End Property

    Public Overloads Property DoctorFname() As String Implements GPC.HIC.Interfaces.IPatientClaim.DoctorFname
        Get
            Return _DoctorFname
        End Get
        Set(ByVal Value As String)
            [Set](_DoctorFname, value, "DoctorFname")
        End Set
    End Property

    Public Overloads Property DoctorLname() As String Implements GPC.HIC.Interfaces.IPatientClaim.DoctorLname
        Get
            Return _DoctorLname
        End Get
        Set(ByVal Value As String)
            [Set](_DoctorLname, value, "DoctorLname")
        End Set
    End Property


    Public Overloads Property DoctorMi() As String Implements GPC.HIC.Interfaces.IPatientClaim.DoctorMi
        Get
            Return _DoctorMi
        End Get
        Set(ByVal Value As String)
            [Set](_DoctorMi, value, "DoctorMi")
        End Set
    End Property


    Public Overloads Property PayeedoctorTitle() As String Implements GPC.HIC.Interfaces.IPatientClaim.PayeedoctorTitle
        Get
            Return _PayeedoctorTitle
        End Get
        Set(ByVal Value As String)
            [Set](_PayeedoctorTitle, value, "PayeedoctorTitle")
        End Set
    End Property

    Public Overloads Property PayeedoctorFname() As String Implements GPC.HIC.Interfaces.IPatientClaim.PayeedoctorFname
        Get
            Return _PayeedoctorFname
        End Get
        Set(ByVal Value As String)
            [Set](_PayeedoctorFname, value, "PayeedoctorFname")
        End Set
    End Property

    Public Overloads Property PayeedoctorLname() As String Implements GPC.HIC.Interfaces.IPatientClaim.PayeedoctorLname
        Get
            Return _PayeedoctorLname
        End Get
        Set(ByVal Value As String)
            [Set](_PayeedoctorLname, value, "PayeedoctorLname")
        End Set
    End Property

    Public Overloads Property PayeedoctorMi() As String Implements GPC.HIC.Interfaces.IPatientClaim.PayeedoctorMi
        Get
            Return _PayeedoctorMi
        End Get
        Set(ByVal Value As String)
            [Set](_PayeedoctorMi, value, "PayeedoctorMi")
        End Set
    End Property


    ''' <summary>
    ''' Plain string compared as text by [Set]; included in SaveState and RestoreState.
    ''' </summary>
    Public Overloads Property PaymentVia() As String Implements GPC.HIC.Interfaces.IPatientClaim.PaymentVia
        Get
            Return _PaymentVia
        End Get
        Set(ByVal Value As String)
            [Set](_PaymentVia, value, "PaymentVia")
        End Set
    End Property

#End Region
#Region "IEditableDataObject"


    ''' <summary>
    ''' Raised by EndEdit only when at least one tracked setter changed a value since the last
    ''' SaveState, RestoreState, CancelEdit or EndEdit.
    ''' </summary>
    Public Event EditComplete As EventHandler Implements G.IEditableDataObject.EditComplete

    ''' <summary>
    ''' Set by BeginEdit and cleared by EndEdit, or by CancelEdit on an item that is no longer new.
    ''' It is what stops a repeated BeginEdit from taking a second snapshot.
    ''' </summary>
    Private _IsEditing As Boolean

    ''' <summary>
    ''' Private, so it is reachable only through G.IHDataObject, and it is kept out of data-contract
    ''' serialization.
    ''' </summary>
    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditing As Boolean Implements G.IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    ''' <summary>
    ''' Starts True, so a CancelEdit before the first EndEdit raises RemoveMe instead of rolling
    ''' back. The first EndEdit clears it for good.
    ''' </summary>
    Private _IsEditableNew As Boolean = True

    <IgnoreDataMember()> _
    Private ReadOnly Property IsEditableNew As Boolean Implements G.IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    ''' <summary>
    ''' Only the first BeginEdit of a session snapshots. Example: BeginEdit, set ClaimDate,
    ''' BeginEdit again, CancelEdit: ClaimDate returns to its value from before the first BeginEdit.
    ''' </summary>
    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not _IsEditing Then SaveState()
        _IsEditing = True
    End Sub

    ''' <summary>
    ''' Behaves in one of two ways: for an item that has never passed EndEdit it raises RemoveMe and
    ''' changes nothing else, so fields keep their edited values; otherwise it rolls back through
    ''' RestoreState if an edit is open.
    ''' </summary>
    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If _IsEditableNew Then
            ' This is an add, so the preference is to not have the item in the
            ' list at all.  Raise an event so the list can remove us.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            ' A CancelEdit with no open edit on a committed item restores nothing; only the dirty
            ' flag is cleared below.
            If _IsEditing Then
                RestoreState()
                _IsEditing = False
            End If
        End If
        ' Cleared on both paths, so a later EndEdit does not raise EditComplete for changes that
        ' were cancelled.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Commits nothing by itself. RowState stays as the setters left it, and the E_ snapshot
    ''' remains until the next BeginEdit overwrites it.
    ''' </summary>
    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        ' The flag is set by any real setter change, even one made without BeginEdit. Example: set
        ' ClaimDate on an idle object, then EndEdit, and EditComplete is raised.
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        ' From here on, CancelEdit rolls back instead of asking to be removed.
        _IsEditableNew = False
    End Sub

    ' Implement state-saving and rollback logic, if applicable.

    Private _IsEditableDirty As Boolean

    ''' <summary>
    ''' Copies fields directly, so it raises no events and does not touch RowState. The vouchers
    ''' list, transmission result, ErrorAcceptable and PCType are not copied, so CancelEdit leaves
    ''' them as they are. Overridable, so a derived class that adds fields can extend the snapshot.
    ''' </summary>
    Protected Overridable Sub SaveState()
        ' Kept so RestoreState can tell whether the row was Unmodified before the edit began.
        E_RowState = _RowState
        E_ID = _ID
        E_AuthorisationDate = _AuthorisationDate
        E_TransactionId = _TransactionId
        E_TransmissionId = _TransmissionId
        E_PayeeProviderNum = _PayeeProviderNum
        E_StoredContent = _StoredContent
        E_DateOfTransmission = _DateOfTransmission
        E_TimeOfTransmission = _TimeOfTransmission
        E_ClaimType = _ClaimType
        E_ServicingProviderNum = _ServicingProviderNum
        E_ClaimStatus = _ClaimStatus
        E_ClaimChargeAmount = _ClaimChargeAmount
        E_ClaimDate = _ClaimDate
        E_ClaimBenefitPaid = _ClaimBenefitPaid
        E_RptClaimChargeAmount = _RptClaimChargeAmount
        E_DepositAmount = _DepositAmount
        E_PaymentRunDate = _PaymentRunDate
        E_PaymentRunNum = _PaymentRunNum
        E_AccountPaidInd = _AccountPaidInd
        E_AccountReferenceId = _AccountReferenceId
        E_BSBCode = _BSBCode
        E_BankAccountName = _BankAccountName
        E_BankAccountNum = _BankAccountNum
        E_ClaimSubmissionAuthorised = _ClaimSubmissionAuthorised
        E_ClaimantAddressLine1 = _ClaimantAddressLine1
        E_ClaimantAddressLine2 = _ClaimantAddressLine2
        E_ClaimantAddressLocality = _ClaimantAddressLocality
        E_ClaimantAddressPostcode = _ClaimantAddressPostcode
        E_ClaimantDateOfBirth = _ClaimantDateOfBirth
        E_ClaimantFamilyName = _ClaimantFamilyName
        E_ClaimantFirstName = _ClaimantFirstName
        E_ClaimantMedicareCardNum = _ClaimantMedicareCardNum
        E_ClaimantReferenceNum = _ClaimantReferenceNum
        E_ContactPhoneNum = _ContactPhoneNum
        E_DateOfLodgement = _DateOfLodgement
        E_PatientDateOfBirth = _PatientDateOfBirth
        E_PatientFamilyName = _PatientFamilyName
        E_PatientFirstName = _PatientFirstName
        E_PatientMedicareCardNum = _PatientMedicareCardNum
        E_PatientMedicareReferenceNum = _PatientMedicareReferenceNum
        E_TimeOfLodgement = _TimeOfLodgement
        E_ClaimErrorCode = _ClaimErrorCode
        E_ClaimErrorLevel = _ClaimErrorLevel
        E_CurrentClaimantMedicareCardNum = _CurrentClaimantMedicareCardNum
        E_CurrentClaimantReferenceNum = _CurrentClaimantReferenceNum
        E_CurrentPatientMedicareCardNum = _CurrentPatientMedicareCardNum
        E_CurrentPatientReferenceNum = _CurrentPatientReferenceNum
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        E_PmsClaimId = _PmsClaimId
        E_SDDCode = _SDDCode
        E_SDDReason = _SDDReason
        E_SDDTransactionId = _SDDTransactionId


        'New hic refrences 
        E_AppointmentID = _AppointmentID
        E_PatientID = _PatientID
        E_ClaimantID = _ClaimantID
        E_DoctorID = _DoctorID
        E_PayeeDoctorID = _PayeeDoctorID

        E_DoctorTitle = _DoctorTitle
        E_DoctorFname = _DoctorFname
        E_DoctorLname = _DoctorLname
        E_DoctorMi = _DoctorMi


        E_PayeedoctorTitle = _PayeedoctorTitle
        E_PayeedoctorFname = _PayeedoctorFname
        E_PayeedoctorLname = _PayeedoctorLname
        E_PayeedoctorMi = _PayeedoctorMi
        E_PaymentVia = _PaymentVia

        ' Dirtiness is measured from this snapshot onward, so changes made before BeginEdit do not
        ' trigger EditComplete.
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Writes each snapshot value back through the public setter. Every field that actually differs
    ''' raises PropertyChanged, so bound views refresh, while unchanged fields stay silent. Those
    ''' setters also call RowUpdated, which can move an Unmodified row to Modified; the check at the
    ''' end undoes that. Overridable, paired with SaveState.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        AuthorisationDate = E_AuthorisationDate
        TransactionId = E_TransactionId
        TransmissionId = E_TransmissionId
        PayeeProviderNum = E_PayeeProviderNum
        StoredContent = E_StoredContent
        DateOfTransmission = E_DateOfTransmission
        TimeOfTransmission = E_TimeOfTransmission
        ClaimType = E_ClaimType
        ServicingProviderNum = E_ServicingProviderNum
        ClaimStatus = E_ClaimStatus
        ClaimChargeAmount = E_ClaimChargeAmount
        ClaimDate = E_ClaimDate
        ClaimBenefitPaid = E_ClaimBenefitPaid
        RptClaimChargeAmount = E_RptClaimChargeAmount
        DepositAmount = E_DepositAmount
        PaymentRunDate = E_PaymentRunDate
        PaymentRunNum = E_PaymentRunNum
        AccountPaidInd = E_AccountPaidInd
        AccountReferenceId = E_AccountReferenceId
        BSBCode = E_BSBCode
        BankAccountName = E_BankAccountName
        BankAccountNum = E_BankAccountNum
        ClaimSubmissionAuthorised = E_ClaimSubmissionAuthorised
        ClaimantAddressLine1 = E_ClaimantAddressLine1
        ClaimantAddressLine2 = E_ClaimantAddressLine2
        ClaimantAddressLocality = E_ClaimantAddressLocality
        ClaimantAddressPostcode = E_ClaimantAddressPostcode
        ClaimantDateOfBirth = E_ClaimantDateOfBirth
        ClaimantFamilyName = E_ClaimantFamilyName
        ClaimantFirstName = E_ClaimantFirstName
        ClaimantMedicareCardNum = E_ClaimantMedicareCardNum
        ClaimantReferenceNum = E_ClaimantReferenceNum
        ContactPhoneNum = E_ContactPhoneNum
        DateOfLodgement = E_DateOfLodgement
        PatientDateOfBirth = E_PatientDateOfBirth
        PatientFamilyName = E_PatientFamilyName
        PatientFirstName = E_PatientFirstName
        PatientMedicareCardNum = E_PatientMedicareCardNum
        PatientMedicareReferenceNum = E_PatientMedicareReferenceNum
        TimeOfLodgement = E_TimeOfLodgement
        ClaimErrorCode = E_ClaimErrorCode
        ClaimErrorLevel = E_ClaimErrorLevel
        CurrentClaimantMedicareCardNum = E_CurrentClaimantMedicareCardNum
        CurrentClaimantReferenceNum = E_CurrentClaimantReferenceNum
        CurrentPatientMedicareCardNum = E_CurrentPatientMedicareCardNum
        CurrentPatientReferenceNum = E_CurrentPatientReferenceNum
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        PmsClaimId = E_PmsClaimId
        SDDCode = E_SDDCode
        SDDReason = E_SDDReason
        SDDTransactionId = E_SDDTransactionId
        'New hic refrences 
        AppointmentID = E_AppointmentID
        PatientID = E_PatientID
        ClaimantID = E_ClaimantID
        DoctorID = E_DoctorID
        PayeeDoctorID = E_PayeeDoctorID

        DoctorTitle = E_DoctorTitle
        DoctorFname = E_DoctorFname
        DoctorLname = E_DoctorLname
        DoctorMi = E_DoctorMi


        PayeedoctorTitle = E_PayeedoctorTitle
        PayeedoctorFname = E_PayeedoctorFname
        PayeedoctorLname = E_PayeedoctorLname
        PayeedoctorMi = E_PayeedoctorMi
        PaymentVia = E_PaymentVia

        ' Only a Modified row whose snapshot was Unmodified is put back. Example: Unmodified,
        ' BeginEdit, set ClaimDate (now Modified), CancelEdit: the setters put ClaimDate back, and
        ' this check returns the row to Unmodified. A row that was Added, or a SetDelete made
        ' during the edit, is left as it is.
        If E_RowState = G.ObjectState.Unmodified AndAlso _RowState = G.ObjectState.Modified Then
            _RowState = G.ObjectState.Unmodified
        End If

        ' The restoring setters marked the object dirty; clearing it here keeps the rollback from
        ' counting as an edit.
        _IsEditableDirty = False
    End Sub


    ''' <summary>
    ''' Row state at the time of the snapshot, read only by the Unmodified check at the end of
    ''' RestoreState.
    ''' </summary>
    Private E_RowState As G.ObjectState
    ''' <summary>
    ''' The E_ fields hold the snapshot taken by SaveState, one per tracked field, and are read back
    ''' by RestoreState through the matching public setters.
    ''' </summary>
    Private E_ID As Nullable(Of Integer)
    Private E_AuthorisationDate As Nullable(Of DateTime)
    Private E_TransactionId As String
    Private E_TransmissionId As String
    Private E_PayeeProviderNum As String
    Private E_StoredContent As String
    Private E_DateOfTransmission As Nullable(Of DateTime)
    Private E_TimeOfTransmission As Nullable(Of DateTime)
    Private E_ClaimType As GPC.HIC.Interfaces.EClaimTypes
    Private E_Vouchers As IList
    Private E_ServicingProviderNum As String
    Private E_ClaimStatus As GPC.HIC.Interfaces.EClaimStatus
    Private E_ClaimChargeAmount As Decimal
    Private E_ClaimDate As Nullable(Of DateTime)
    Private E_ClaimBenefitPaid As Decimal
    Private E_RptClaimChargeAmount As Decimal
    Private E_DepositAmount As Decimal
    Private E_PaymentRunDate As Nullable(Of DateTime)
    Private E_PaymentRunNum As String
    Private E_TransmissionResult As GPC.HIC.Interfaces.ITransmissionResult
    Private E_AccountPaidInd As Boolean
    Private E_AccountReferenceId As String
    Private E_BSBCode As String
    Private E_BankAccountName As String
    Private E_BankAccountNum As String
    Private E_ClaimSubmissionAuthorised As Boolean
    Private E_ClaimantAddressLine1 As String
    Private E_ClaimantAddressLine2 As String
    Private E_ClaimantAddressLocality As String
    Private E_ClaimantAddressPostcode As String
    Private E_ClaimantDateOfBirth As Nullable(Of DateTime)
    Private E_ClaimantFamilyName As String
    Private E_ClaimantFirstName As String
    Private E_ClaimantMedicareCardNum As String
    Private E_ClaimantReferenceNum As String
    Private E_ContactPhoneNum As String
    Private E_DateOfLodgement As Nullable(Of DateTime)
    Private E_PatientDateOfBirth As Nullable(Of DateTime)
    Private E_PatientFamilyName As String
    Private E_PatientFirstName As String
    Private E_PatientMedicareCardNum As String
    Private E_PatientMedicareReferenceNum As String
    Private E_TimeOfLodgement As Nullable(Of DateTime)
    Private E_ClaimErrorCode As String
    Private E_ClaimErrorLevel As String
    Private E_CurrentClaimantMedicareCardNum As String
    Private E_CurrentClaimantReferenceNum As String
    Private E_CurrentPatientMedicareCardNum As String
    Private E_CurrentPatientReferenceNum As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Nullable(Of DateTime)
    Private E_LastUpdatedTimestamp As Nullable(Of DateTime)
    Private E_PmsClaimId As String
    Private E_SDDCode As String
    Private E_SDDReason As String
    Private E_SDDTransactionId As String

    'New hic refrences
    Private E_AppointmentID As Nullable(Of Integer)
    Private E_PatientID As Nullable(Of Integer)
    Private E_ClaimantID As Nullable(Of Integer)
    Private E_DoctorID As Nullable(Of Integer)
    Private E_PayeeDoctorID As Nullable(Of Integer)

    Private E_DoctorTitle As String
    Private E_DoctorFname As String
    Private E_DoctorLname As String
    Private E_DoctorMi As String


    Private E_PayeedoctorTitle As String
    Private E_PayeedoctorFname As String
    Private E_PayeedoctorLname As String
    Private E_PayeedoctorMi As String
    Private E_PaymentVia As String

#End Region


    ''' <summary>
    ''' Stored directly, with no PropertyChanged, no RowState change and no place in the edit
    ''' snapshot, so CancelEdit does not undo it.
    ''' </summary>
    Public Property ErrorAcceptable() As Boolean Implements GPC.HIC.Interfaces.IPatientClaim.ErrorAcceptable
        Get
            Return _ErrorAcceptable
        End Get
        Set(ByVal value As Boolean)
            _ErrorAcceptable = value
        End Set
    End Property

    ''' <summary>
    ''' Like ErrorAcceptable, written straight to its field. Changes are invisible to change
    ''' tracking and survive CancelEdit.
    ''' </summary>
    Public Property PCType() As EPClaimType
        Get
            Return _PCType
        End Get
        Set(ByVal value As EPClaimType)
            _PCType = value
        End Set
    End Property

End Class ' PatientClaim
