Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports GPC.HIC.Interfaces
Imports GPC.Application.Common
Imports HWSCommon

''' <summary>
''' One bill (BILL row): who it is for and to, the doctors, the Medicare or DVA claim details, the
''' totals and the payment state, with its lines in Services. VoucherDBLayer loads and stores it;
''' ClaimDBLayer builds adjustment bills from it.
''' </summary>
Partial Public Class Voucher
    Implements INotifyPropertyChanged
    Implements IEditableObject
    Implements IHDataObject
    Implements IGPCDataObject
    Implements IBBVoucher
    Implements IDVAVoucher
    Implements IGPCBill
    Implements SearchObject.ISearchableObjectProvider

    Private _ID As Integer?
    Private _ClaimID As Integer?
    Private _MedicareVoucherNum As String
    Private _PatientDateOfBirth As Date?
    Private _PatientFamilyName As String
    Private _PatientFirstName As String
    Private _PatientMiddleName As String
    Private _ReferralIssueDate As Date?
    Private _ReferralOverrideTypeCde As String
    Private _ReferralPeriod As String
    Private _ReferralPeriodTypeCde As String
    Private _ReferringProviderNum As String
    Private _RequestingProviderNum As String
    Private _ReferringProviderName As String
    Private _RequestingProviderName As String
    Private _RequestIssueDate As Date?
    Private _ServiceTypeCde As String
    Private _ServicingProviderNum As String
    Private _PayeeProviderNum As String
    Private _PatientID As Integer?
    Private _InvoiceNo As Integer?
    Private _BillDate As Date?
    Private _BillSubTotal As Decimal?
    Private _BillGST As Decimal?
    Private _BillTotal As Decimal
    Private _DateOfService As Date?
    Private _HospitalInd As Boolean
    Private _HospitalIndText As String
    Private _PmsClaimID As String
    Private _DateOfTransmission As Date?
    Private _IsAdj As Boolean
    Private _IsResubmit As Boolean
    Private _Feetype As String
    Private _Originalbillid As Integer?
    Private _Cancelbillid As Integer?
    Private _Newbillid As Integer?
    Private _Paid As String
    Private _PaidDate As Date?
    Private _PaidAmount As Decimal
    Private _ClaimChargeAmount As Decimal
    Private _ClaimBenefitAmount As Decimal
    Private _VoucherBenefitPaid As Decimal
    Private _PatientClaimID As Integer?
    Private _VoucherStatus As VoucherStatus = VoucherStatus.NonVoucher
    Private _OriginalVoucherStatus As VoucherStatus = VoucherStatus.NonVoucher
    Private _BenefitAssignmentAuthorised As Boolean
    Private _PatientMedicareCardNum As String
    Private _PatientReferenceNum As String
    Private _RequestTypeCde As String
    Private _TimeOfService As Date?
    Private _AcceptedDisabilityInd As Boolean
    Private _AcceptedDisabilityText As String
    Private _PatientAddressLocality As String
    Private _PatientAddressPostcode As String
    Private _PatientAliasFirstName As String
    Private _PatientAliasFamilyName As String
    Private _PatientGender As String
    Private _RequestOverrideTypeCde As String
    Private _TreatmentLocationCde As String
    Private _VeteranFileNum As String
    Private _AppointmentID As Integer?
    Private _DoctorID As Integer?
    Private _PayeedoctorID As Integer?
    Private _StaffID As Integer?
    Private _ToID As Integer?
    Private _IndFamilyAgency As String
    Private _ToAgencyCode As String
    Private _AgencyName As String
    Private _ToAgencyOrderNo As String
    Private _ToTitle As String
    Private _ToFname As String
    Private _ToLname As String
    Private _ToMi As String
    Private _ToAddress1 As String
    Private _ToAddress2 As String
    Private _ToSuburb As String
    Private _ToPcode As String
    Private _ToState As String
    Private _ToCountry As String
    Private _FamilyID As Integer?
    Private _PatientTitle As String
    Private _PatientAddress1 As String
    Private _PatientAddress2 As String
    Private _PatientSuburb As String
    Private _PatientPcode As String
    Private _PatientState As String
    Private _PatientCountry As String
    Private _DoctorTitle As String
    Private _DoctorFname As String
    Private _DoctorLname As String
    Private _DoctorMi As String
    Private _PayeedoctorTitle As String
    Private _PayeedoctorFname As String
    Private _PayeedoctorLname As String
    Private _PayeedoctorMi As String
    Private _DrawnByTitle As String
    Private _DrawnByFname As String
    Private _DrawnByLname As String
    Private _DrawnByMi As String
    Private _DrawnByCode As String
    Private _Status As String
    Private _Printed As Boolean
    Private _BillDetails As String
    Private _AbnOf As String
    Private _AbnValue As String
    Private _PaymentDate As Date?
    Private _PaymentRunNum As String
    Private _TransactionID As String
    Private _RepPatientFamilyName As String
    Private _RepPatientFirstName As String
    Private _RepPatientMedicareCardNum As String
    Private _RepPatientReferenceNum As String
    Private _RepVeteranFileNum As String
    Private _RepMedicareCardFlag As String
    Private _Hold As Boolean
    Private _EditReason As String
    Private _RepAccountReference As String
    Private _RepServiceProvider As String
    Private _LastUpdatedByCode As String
    Private _CreatedTimestamp As Date?
    Private _LastUpdatedTimestamp As Date?
    Private _Services As New HList(Of VoucherService)
    Private _ParentClaim As IClaim
    Private _OriginalVoucher As Voucher
    Private _BillDBTotal As Decimal?
    Private _ToPayMedicareReport As Decimal
    Private _OldPayAmount As Decimal
    Private _DisableEdit As Boolean
    Private _ServiceDirty As Boolean

    ''' <summary>
    ''' Snapshot taken by SaveState at the start of an edit and written back by RestoreState on
    ''' cancel.
    ''' </summary>
    Private E_ID As Integer?
    Private E_ClaimID As Integer?
    Private E_MedicareVoucherNum As String
    Private E_PatientDateOfBirth As Date?
    Private E_PatientFamilyName As String
    Private E_PatientFirstName As String
    Private E_PatientMiddleName As String
    Private E_ReferralIssueDate As Date?
    Private E_ReferralOverrideTypeCde As String
    Private E_ReferralPeriod As String
    Private E_ReferralPeriodTypeCde As String
    Private E_ReferringProviderNum As String
    Private E_RequestingProviderNum As String
    Private E_ReferringProviderName As String
    Private E_RequestingProviderName As String
    Private E_RequestIssueDate As Date?
    Private E_ServiceTypeCde As String
    Private E_ServicingProviderNum As String
    Private E_PayeeProviderNum As String
    Private E_PatientID As Integer?
    Private E_InvoiceNo As Integer?
    Private E_BillDate As Date?
    Private E_BillSubTotal As Decimal?
    Private E_BillGST As Decimal?
    Private E_BillTotal As Decimal
    Private E_DateOfService As Date?
    Private E_HospitalInd As Boolean
    Private E_HospitalIndText As String
    Private E_PmsClaimID As String
    Private E_DateOfTransmission As Date?
    Private E_IsAdj As Boolean
    Private E_IsResubmit As Boolean
    Private E_Feetype As String
    Private E_Originalbillid As Integer?
    Private E_Cancelbillid As Integer?
    Private E_Newbillid As Integer?
    Private E_Paid As String
    Private E_PaidDate As Date?
    Private E_PaidAmount As Decimal
    Private E_ClaimChargeAmount As Decimal
    Private E_ClaimBenefitAmount As Decimal
    Private E_VoucherBenefitPaid As Decimal
    Private E_PatientClaimID As Integer?
    Private E_VoucherStatus As VoucherStatus
    Private E_OriginalVoucherStatus As VoucherStatus
    Private E_BenefitAssignmentAuthorised As Boolean
    Private E_PatientMedicareCardNum As String
    Private E_PatientReferenceNum As String
    Private E_RequestTypeCde As String
    Private E_TimeOfService As Date?
    Private E_AcceptedDisabilityInd As Boolean
    Private E_AcceptedDisabilityText As String
    Private E_PatientAddressLocality As String
    Private E_PatientAddressPostcode As String
    Private E_PatientAliasFirstName As String
    Private E_PatientAliasFamilyName As String
    Private E_PatientGender As String
    Private E_RequestOverrideTypeCde As String
    Private E_TreatmentLocationCde As String
    Private E_VeteranFileNum As String
    Private E_AppointmentID As Integer?
    Private E_DoctorID As Integer?
    Private E_PayeedoctorID As Integer?
    Private E_StaffID As Integer?
    Private E_ToID As Integer?
    Private E_IndFamilyAgency As String
    Private E_ToAgencyCode As String
    Private E_AgencyName As String
    Private E_ToAgencyOrderNo As String
    Private E_ToTitle As String
    Private E_ToFname As String
    Private E_ToLname As String
    Private E_ToMi As String
    Private E_ToAddress1 As String
    Private E_ToAddress2 As String
    Private E_ToSuburb As String
    Private E_ToPcode As String
    Private E_ToState As String
    Private E_ToCountry As String
    Private E_FamilyID As Integer?
    Private E_PatientTitle As String
    Private E_PatientAddress1 As String
    Private E_PatientAddress2 As String
    Private E_PatientSuburb As String
    Private E_PatientPcode As String
    Private E_PatientState As String
    Private E_PatientCountry As String
    Private E_DoctorTitle As String
    Private E_DoctorFname As String
    Private E_DoctorLname As String
    Private E_DoctorMi As String
    Private E_PayeedoctorTitle As String
    Private E_PayeedoctorFname As String
    Private E_PayeedoctorLname As String
    Private E_PayeedoctorMi As String
    Private E_DrawnByTitle As String
    Private E_DrawnByFname As String
    Private E_DrawnByLname As String
    Private E_DrawnByMi As String
    Private E_DrawnByCode As String
    Private E_Status As String
    Private E_Printed As Boolean
    Private E_BillDetails As String
    Private E_AbnOf As String
    Private E_AbnValue As String
    Private E_PaymentDate As Date?
    Private E_PaymentRunNum As String
    Private E_TransactionID As String
    Private E_RepPatientFamilyName As String
    Private E_RepPatientFirstName As String
    Private E_RepPatientMedicareCardNum As String
    Private E_RepPatientReferenceNum As String
    Private E_RepVeteranFileNum As String
    Private E_RepMedicareCardFlag As String
    Private E_Hold As Boolean
    Private E_EditReason As String
    Private E_RepAccountReference As String
    Private E_RepServiceProvider As String
    Private E_LastUpdatedByCode As String
    Private E_CreatedTimestamp As Date?
    Private E_LastUpdatedTimestamp As Date?

    Private _RowState As ObjectState

    Public Sub SetDelete() Implements IHDataObject.SetDelete
        _RowState = ObjectState.Deleted
    End Sub

    Public Sub SetModified() Implements IHDataObject.SetModified
        _RowState = ObjectState.Modified
    End Sub

    Public Sub SetAdded() Implements IHDataObject.SetAdded
        _RowState = ObjectState.Added
    End Sub

    Public ReadOnly Property RowState As ObjectState Implements IHDataObject.RowState
        Get
            Return _RowState
        End Get
    End Property

    ''' <summary>
    ''' Writable counterpart of RowState over the same field, for serialisation.
    ''' </summary>
    Public Property RowStateWCF As ObjectState
        Get
            Return _RowState
        End Get
        Set(value As ObjectState)
            _RowState = value
        End Set
    End Property

    Protected Sub RowUpdated()
        ' Only Unchanged moves to Modified; Added and Deleted are kept.
        If _RowState = ObjectState.Unchanged Then _RowState = ObjectState.Modified
        _IsEditableDirty = True
    End Sub

    Public Sub AcceptChanges() Implements IHDataObject.AcceptChanges
        _RowState = ObjectState.Unchanged
    End Sub

    ''' <summary>
    ''' Stores value and, only when it differs from the current field (compared by ToString; two
    ''' Nothings are equal), raises PropertyChanged and marks the row updated.
    ''' </summary>
    Private Sub [Set](Of TField)(ByRef src As TField, ByVal value As TField, ByVal propName As String)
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
    ''' Twin of [Set] for Nullable fields.
    ''' </summary>
    Private Sub SetNullable(Of T As Structure)(ByRef src As Nullable(Of T), ByVal value As Nullable(Of T), ByVal propName As String)
        If Not Nullable.Equals(src, value) Then
            src = value
            OnPropertyChanged(propName)
            RowUpdated()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property ID As Integer?
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_ID, value, "ID")
        End Set
    End Property

    Public Property ClaimID As Integer? Implements IVoucher.ClaimID
        Get
            Return _ClaimID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_ClaimID, value, "ClaimID")
        End Set
    End Property

    Public Property MedicareVoucherNum As String Implements IVoucher.MedicareVoucherNum
        Get
            Return _MedicareVoucherNum
        End Get
        Set(ByVal value As String)
            [Set](_MedicareVoucherNum, value, "MedicareVoucherNum")
        End Set
    End Property

    Public Property PatientDateOfBirth As Date?
        Get
            Return _PatientDateOfBirth
        End Get
        Set(ByVal value As Date?)
            SetNullable(_PatientDateOfBirth, value, "PatientDateOfBirth")
        End Set
    End Property

    Public Property PatientFamilyName As String
        Get
            Return _PatientFamilyName
        End Get
        Set(ByVal value As String)
            [Set](_PatientFamilyName, value, "PatientFamilyName")
        End Set
    End Property

    Public Property PatientFirstName As String
        Get
            Return _PatientFirstName
        End Get
        Set(ByVal value As String)
            [Set](_PatientFirstName, value, "PatientFirstName")
        End Set
    End Property

    Public Property PatientMiddleName As String
        Get
            Return _PatientMiddleName
        End Get
        Set(ByVal value As String)
            [Set](_PatientMiddleName, value, "PatientMiddleName")
        End Set
    End Property

    Public Property ReferralIssueDate As Date?
        Get
            Return _ReferralIssueDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(_ReferralIssueDate, value, "ReferralIssueDate")
        End Set
    End Property

    Public Property ReferralOverrideTypeCde As String
        Get
            Return _ReferralOverrideTypeCde
        End Get
        Set(ByVal value As String)
            [Set](_ReferralOverrideTypeCde, value, "ReferralOverrideTypeCde")
        End Set
    End Property

    Public Property ReferralPeriod As String
        Get
            Return _ReferralPeriod
        End Get
        Set(ByVal value As String)
            [Set](_ReferralPeriod, value, "ReferralPeriod")
        End Set
    End Property

    Public Property ReferralPeriodTypeCde As String
        Get
            Return _ReferralPeriodTypeCde
        End Get
        Set(ByVal value As String)
            [Set](_ReferralPeriodTypeCde, value, "ReferralPeriodTypeCde")
        End Set
    End Property

    Public Property ReferringProviderNum As String
        Get
            Return _ReferringProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_ReferringProviderNum, value, "ReferringProviderNum")
        End Set
    End Property

    Public Property RequestingProviderNum As String
        Get
            Return _RequestingProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_RequestingProviderNum, value, "RequestingProviderNum")
        End Set
    End Property

    Public Property ReferringProviderName As String
        Get
            Return _ReferringProviderName
        End Get
        Set(ByVal value As String)
            [Set](_ReferringProviderName, value, "ReferringProviderName")
        End Set
    End Property

    Public Property RequestingProviderName As String
        Get
            Return _RequestingProviderName
        End Get
        Set(ByVal value As String)
            [Set](_RequestingProviderName, value, "RequestingProviderName")
        End Set
    End Property

    Public Property RequestIssueDate As Date?
        Get
            Return _RequestIssueDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(_RequestIssueDate, value, "RequestIssueDate")
        End Set
    End Property

    Public Property ServiceTypeCde As String Implements IVoucher.ServiceTypeCde
        Get
            Return _ServiceTypeCde
        End Get
        Set(ByVal value As String)
            [Set](_ServiceTypeCde, value, "ServiceTypeCde")
        End Set
    End Property

    Public Property ServicingProviderNum As String Implements IVoucher.ServicingProviderNum
        Get
            Return _ServicingProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_ServicingProviderNum, value, "ServicingProviderNum")
        End Set
    End Property

    Public Property PayeeProviderNum As String Implements IVoucher.PayeeProviderNum
        Get
            Return _PayeeProviderNum
        End Get
        Set(ByVal value As String)
            [Set](_PayeeProviderNum, value, "PayeeProviderNum")
        End Set
    End Property

    Public Property PatientID As Integer?
        Get
            Return _PatientID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_PatientID, value, "PatientID")
        End Set
    End Property

    Public Property InvoiceNo As Integer?
        Get
            Return _InvoiceNo
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_InvoiceNo, value, "InvoiceNo")
        End Set
    End Property

    Public Property BillDate As Date?
        Get
            Return _BillDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(_BillDate, value, "BillDate")
        End Set
    End Property

    Public Property BillSubTotal As Decimal?
        Get
            Return _BillSubTotal
        End Get
        Set(ByVal value As Decimal?)
            SetNullable(_BillSubTotal, value, "BillSubTotal")
        End Set
    End Property

    Public Property BillGST As Decimal?
        Get
            Return _BillGST
        End Get
        Set(ByVal value As Decimal?)
            SetNullable(_BillGST, value, "BillGST")
        End Set
    End Property

    Public Property BillTotal As Decimal
        Get
            Return _BillTotal
        End Get
        Set(ByVal value As Decimal)
            [Set](_BillTotal, value, "BillTotal")
        End Set
    End Property

    Public Property DateOfService As Date?
        Get
            Return _DateOfService
        End Get
        Set(ByVal value As Date?)
            SetNullable(_DateOfService, value, "DateOfService")
        End Set
    End Property

    Public Property HospitalInd As Boolean Implements IVoucher.HospitalInd
        Get
            Return _HospitalInd
        End Get
        Set(ByVal value As Boolean)
            [Set](_HospitalInd, value, "HospitalInd")
        End Set
    End Property

    Public Property HospitalIndText As String
        Get
            Return _HospitalIndText
        End Get
        Set(ByVal value As String)
            [Set](_HospitalIndText, value, "HospitalIndText")
        End Set
    End Property

    Public Property PmsClaimID As String Implements IVoucher.PmsClaimID
        Get
            Return _PmsClaimID
        End Get
        Set(ByVal value As String)
            [Set](_PmsClaimID, value, "PmsClaimID")
        End Set
    End Property

    Public Property DateOfTransmission As Date? Implements IVoucher.DateOfTransmission
        Get
            Return _DateOfTransmission
        End Get
        Set(ByVal value As Date?)
            SetNullable(_DateOfTransmission, value, "DateOfTransmission")
        End Set
    End Property

    Public Property IsAdj As Boolean
        Get
            Return _IsAdj
        End Get
        Set(ByVal value As Boolean)
            [Set](_IsAdj, value, "IsAdj")
        End Set
    End Property

    Public Property IsResubmit As Boolean
        Get
            Return _IsResubmit
        End Get
        Set(ByVal value As Boolean)
            [Set](_IsResubmit, value, "IsResubmit")
        End Set
    End Property

    Public Property Feetype As String
        Get
            Return _Feetype
        End Get
        Set(ByVal value As String)
            [Set](_Feetype, value, "Feetype")
        End Set
    End Property

    Public Property Originalbillid As Integer?
        Get
            Return _Originalbillid
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_Originalbillid, value, "Originalbillid")
        End Set
    End Property

    Public Property Cancelbillid As Integer?
        Get
            Return _Cancelbillid
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_Cancelbillid, value, "Cancelbillid")
        End Set
    End Property

    Public Property Newbillid As Integer?
        Get
            Return _Newbillid
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_Newbillid, value, "Newbillid")
        End Set
    End Property

    Public Property Paid As String
        Get
            Return _Paid
        End Get
        Set(ByVal value As String)
            [Set](_Paid, value, "Paid")
        End Set
    End Property

    Public Property PaidDate As Date?
        Get
            Return _PaidDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(_PaidDate, value, "PaidDate")
        End Set
    End Property

    Public Property PaidAmount As Decimal
        Get
            Return _PaidAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](_PaidAmount, value, "PaidAmount")
        End Set
    End Property

    Public Property ClaimChargeAmount As Decimal
        Get
            Return _ClaimChargeAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](_ClaimChargeAmount, value, "ClaimChargeAmount")
        End Set
    End Property

    Public Property ClaimBenefitAmount As Decimal
        Get
            Return _ClaimBenefitAmount
        End Get
        Set(ByVal value As Decimal)
            [Set](_ClaimBenefitAmount, value, "ClaimBenefitAmount")
        End Set
    End Property

    Public Property VoucherBenefitPaid As Decimal
        Get
            Return _VoucherBenefitPaid
        End Get
        Set(ByVal value As Decimal)
            [Set](_VoucherBenefitPaid, value, "VoucherBenefitPaid")
        End Set
    End Property

    Public Property PatientClaimID As Integer?
        Get
            Return _PatientClaimID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_PatientClaimID, value, "PatientClaimID")
        End Set
    End Property

    Public Property VoucherStatus As VoucherStatus Implements IVoucher.VoucherStatus
        Get
            Return _VoucherStatus
        End Get
        Set(ByVal value As VoucherStatus)
            [Set](_VoucherStatus, value, "VoucherStatus")
        End Set
    End Property

    ''' <summary>
    ''' The status the bill had when it was read; ClaimDBLayer compares against it.
    ''' </summary>
    Public Property OriginalVoucherStatus As VoucherStatus
        Get
            Return _OriginalVoucherStatus
        End Get
        Set(ByVal value As VoucherStatus)
            [Set](_OriginalVoucherStatus, value, "OriginalVoucherStatus")
        End Set
    End Property

    Public Property BenefitAssignmentAuthorised As Boolean
        Get
            Return _BenefitAssignmentAuthorised
        End Get
        Set(ByVal value As Boolean)
            [Set](_BenefitAssignmentAuthorised, value, "BenefitAssignmentAuthorised")
        End Set
    End Property

    Public Property PatientMedicareCardNum As String
        Get
            Return _PatientMedicareCardNum
        End Get
        Set(ByVal value As String)
            [Set](_PatientMedicareCardNum, value, "PatientMedicareCardNum")
        End Set
    End Property

    Public Property PatientReferenceNum As String
        Get
            Return _PatientReferenceNum
        End Get
        Set(ByVal value As String)
            [Set](_PatientReferenceNum, value, "PatientReferenceNum")
        End Set
    End Property

    Public Property RequestTypeCde As String
        Get
            Return _RequestTypeCde
        End Get
        Set(ByVal value As String)
            [Set](_RequestTypeCde, value, "RequestTypeCde")
        End Set
    End Property

    Public Property TimeOfService As Date?
        Get
            Return _TimeOfService
        End Get
        Set(ByVal value As Date?)
            SetNullable(_TimeOfService, value, "TimeOfService")
        End Set
    End Property

    Public Property AcceptedDisabilityInd As Boolean
        Get
            Return _AcceptedDisabilityInd
        End Get
        Set(ByVal value As Boolean)
            [Set](_AcceptedDisabilityInd, value, "AcceptedDisabilityInd")
        End Set
    End Property

    Public Property AcceptedDisabilityText As String
        Get
            Return _AcceptedDisabilityText
        End Get
        Set(ByVal value As String)
            [Set](_AcceptedDisabilityText, value, "AcceptedDisabilityText")
        End Set
    End Property

    Public Property PatientAddressLocality As String
        Get
            Return _PatientAddressLocality
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressLocality, value, "PatientAddressLocality")
        End Set
    End Property

    Public Property PatientAddressPostcode As String
        Get
            Return _PatientAddressPostcode
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddressPostcode, value, "PatientAddressPostcode")
        End Set
    End Property

    Public Property PatientAliasFirstName As String
        Get
            Return _PatientAliasFirstName
        End Get
        Set(ByVal value As String)
            [Set](_PatientAliasFirstName, value, "PatientAliasFirstName")
        End Set
    End Property

    Public Property PatientAliasFamilyName As String
        Get
            Return _PatientAliasFamilyName
        End Get
        Set(ByVal value As String)
            [Set](_PatientAliasFamilyName, value, "PatientAliasFamilyName")
        End Set
    End Property

    Public Property PatientGender As String
        Get
            Return _PatientGender
        End Get
        Set(ByVal value As String)
            [Set](_PatientGender, value, "PatientGender")
        End Set
    End Property

    Public Property RequestOverrideTypeCde As String
        Get
            Return _RequestOverrideTypeCde
        End Get
        Set(ByVal value As String)
            [Set](_RequestOverrideTypeCde, value, "RequestOverrideTypeCde")
        End Set
    End Property

    Public Property TreatmentLocationCde As String
        Get
            Return _TreatmentLocationCde
        End Get
        Set(ByVal value As String)
            [Set](_TreatmentLocationCde, value, "TreatmentLocationCde")
        End Set
    End Property

    Public Property VeteranFileNum As String
        Get
            Return _VeteranFileNum
        End Get
        Set(ByVal value As String)
            [Set](_VeteranFileNum, value, "VeteranFileNum")
        End Set
    End Property

    Public Property AppointmentID As Integer?
        Get
            Return _AppointmentID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_AppointmentID, value, "AppointmentID")
        End Set
    End Property

    Public Property DoctorID As Integer?
        Get
            Return _DoctorID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_DoctorID, value, "DoctorID")
        End Set
    End Property

    Public Property PayeedoctorID As Integer?
        Get
            Return _PayeedoctorID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_PayeedoctorID, value, "PayeedoctorID")
        End Set
    End Property

    Public Property StaffID As Integer?
        Get
            Return _StaffID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_StaffID, value, "StaffID")
        End Set
    End Property

    Public Property ToID As Integer?
        Get
            Return _ToID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_ToID, value, "ToID")
        End Set
    End Property

    Public Property IndFamilyAgency As String
        Get
            Return _IndFamilyAgency
        End Get
        Set(ByVal value As String)
            [Set](_IndFamilyAgency, value, "IndFamilyAgency")
        End Set
    End Property

    Public Property ToAgencyCode As String
        Get
            Return _ToAgencyCode
        End Get
        Set(ByVal value As String)
            [Set](_ToAgencyCode, value, "ToAgencyCode")
        End Set
    End Property

    Public Property AgencyName As String
        Get
            Return _AgencyName
        End Get
        Set(ByVal value As String)
            [Set](_AgencyName, value, "AgencyName")
        End Set
    End Property

    Public Property ToAgencyOrderNo As String
        Get
            Return _ToAgencyOrderNo
        End Get
        Set(ByVal value As String)
            [Set](_ToAgencyOrderNo, value, "ToAgencyOrderNo")
        End Set
    End Property

    Public Property ToTitle As String
        Get
            Return _ToTitle
        End Get
        Set(ByVal value As String)
            [Set](_ToTitle, value, "ToTitle")
        End Set
    End Property

    Public Property ToFname As String
        Get
            Return _ToFname
        End Get
        Set(ByVal value As String)
            [Set](_ToFname, value, "ToFname")
        End Set
    End Property

    Public Property ToLname As String
        Get
            Return _ToLname
        End Get
        Set(ByVal value As String)
            [Set](_ToLname, value, "ToLname")
        End Set
    End Property

    Public Property ToMi As String
        Get
            Return _ToMi
        End Get
        Set(ByVal value As String)
            [Set](_ToMi, value, "ToMi")
        End Set
    End Property

    Public Property ToAddress1 As String
        Get
            Return _ToAddress1
        End Get
        Set(ByVal value As String)
            [Set](_ToAddress1, value, "ToAddress1")
        End Set
    End Property

    Public Property ToAddress2 As String
        Get
            Return _ToAddress2
        End Get
        Set(ByVal value As String)
            [Set](_ToAddress2, value, "ToAddress2")
        End Set
    End Property

    Public Property ToSuburb As String
        Get
            Return _ToSuburb
        End Get
        Set(ByVal value As String)
            [Set](_ToSuburb, value, "ToSuburb")
        End Set
    End Property

    Public Property ToPcode As String
        Get
            Return _ToPcode
        End Get
        Set(ByVal value As String)
            [Set](_ToPcode, value, "ToPcode")
        End Set
    End Property

    Public Property ToState As String
        Get
            Return _ToState
        End Get
        Set(ByVal value As String)
            [Set](_ToState, value, "ToState")
        End Set
    End Property

    Public Property ToCountry As String
        Get
            Return _ToCountry
        End Get
        Set(ByVal value As String)
            [Set](_ToCountry, value, "ToCountry")
        End Set
    End Property

    Public Property FamilyID As Integer?
        Get
            Return _FamilyID
        End Get
        Set(ByVal value As Integer?)
            SetNullable(_FamilyID, value, "FamilyID")
        End Set
    End Property

    Public Property PatientTitle As String
        Get
            Return _PatientTitle
        End Get
        Set(ByVal value As String)
            [Set](_PatientTitle, value, "PatientTitle")
        End Set
    End Property

    Public Property PatientAddress1 As String
        Get
            Return _PatientAddress1
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddress1, value, "PatientAddress1")
        End Set
    End Property

    Public Property PatientAddress2 As String
        Get
            Return _PatientAddress2
        End Get
        Set(ByVal value As String)
            [Set](_PatientAddress2, value, "PatientAddress2")
        End Set
    End Property

    Public Property PatientSuburb As String
        Get
            Return _PatientSuburb
        End Get
        Set(ByVal value As String)
            [Set](_PatientSuburb, value, "PatientSuburb")
        End Set
    End Property

    Public Property PatientPcode As String
        Get
            Return _PatientPcode
        End Get
        Set(ByVal value As String)
            [Set](_PatientPcode, value, "PatientPcode")
        End Set
    End Property

    Public Property PatientState As String
        Get
            Return _PatientState
        End Get
        Set(ByVal value As String)
            [Set](_PatientState, value, "PatientState")
        End Set
    End Property

    Public Property PatientCountry As String
        Get
            Return _PatientCountry
        End Get
        Set(ByVal value As String)
            [Set](_PatientCountry, value, "PatientCountry")
        End Set
    End Property

    Public Property DoctorTitle As String
        Get
            Return _DoctorTitle
        End Get
        Set(ByVal value As String)
            [Set](_DoctorTitle, value, "DoctorTitle")
        End Set
    End Property

    Public Property DoctorFname As String
        Get
            Return _DoctorFname
        End Get
        Set(ByVal value As String)
            [Set](_DoctorFname, value, "DoctorFname")
        End Set
    End Property

    Public Property DoctorLname As String
        Get
            Return _DoctorLname
        End Get
        Set(ByVal value As String)
            [Set](_DoctorLname, value, "DoctorLname")
        End Set
    End Property

    Public Property DoctorMi As String
        Get
            Return _DoctorMi
        End Get
        Set(ByVal value As String)
            [Set](_DoctorMi, value, "DoctorMi")
        End Set
    End Property

    Public Property PayeedoctorTitle As String
        Get
            Return _PayeedoctorTitle
        End Get
        Set(ByVal value As String)
            [Set](_PayeedoctorTitle, value, "PayeedoctorTitle")
        End Set
    End Property

    Public Property PayeedoctorFname As String
        Get
            Return _PayeedoctorFname
        End Get
        Set(ByVal value As String)
            [Set](_PayeedoctorFname, value, "PayeedoctorFname")
        End Set
    End Property

    Public Property PayeedoctorLname As String
        Get
            Return _PayeedoctorLname
        End Get
        Set(ByVal value As String)
            [Set](_PayeedoctorLname, value, "PayeedoctorLname")
        End Set
    End Property

    Public Property PayeedoctorMi As String
        Get
            Return _PayeedoctorMi
        End Get
        Set(ByVal value As String)
            [Set](_PayeedoctorMi, value, "PayeedoctorMi")
        End Set
    End Property

    Public Property DrawnByTitle As String
        Get
            Return _DrawnByTitle
        End Get
        Set(ByVal value As String)
            [Set](_DrawnByTitle, value, "DrawnByTitle")
        End Set
    End Property

    Public Property DrawnByFname As String
        Get
            Return _DrawnByFname
        End Get
        Set(ByVal value As String)
            [Set](_DrawnByFname, value, "DrawnByFname")
        End Set
    End Property

    Public Property DrawnByLname As String
        Get
            Return _DrawnByLname
        End Get
        Set(ByVal value As String)
            [Set](_DrawnByLname, value, "DrawnByLname")
        End Set
    End Property

    Public Property DrawnByMi As String
        Get
            Return _DrawnByMi
        End Get
        Set(ByVal value As String)
            [Set](_DrawnByMi, value, "DrawnByMi")
        End Set
    End Property

    Public Property DrawnByCode As String
        Get
            Return _DrawnByCode
        End Get
        Set(ByVal value As String)
            [Set](_DrawnByCode, value, "DrawnByCode")
        End Set
    End Property

    Public Property Status As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            [Set](_Status, value, "Status")
        End Set
    End Property

    Public Property Printed As Boolean
        Get
            Return _Printed
        End Get
        Set(ByVal value As Boolean)
            [Set](_Printed, value, "Printed")
        End Set
    End Property

    Public Property BillDetails As String
        Get
            Return _BillDetails
        End Get
        Set(ByVal value As String)
            [Set](_BillDetails, value, "BillDetails")
        End Set
    End Property

    Public Property AbnOf As String
        Get
            Return _AbnOf
        End Get
        Set(ByVal value As String)
            [Set](_AbnOf, value, "AbnOf")
        End Set
    End Property

    Public Property AbnValue As String
        Get
            Return _AbnValue
        End Get
        Set(ByVal value As String)
            [Set](_AbnValue, value, "AbnValue")
        End Set
    End Property

    Public Property PaymentDate As Date?
        Get
            Return _PaymentDate
        End Get
        Set(ByVal value As Date?)
            SetNullable(_PaymentDate, value, "PaymentDate")
        End Set
    End Property

    Public Property PaymentRunNum As String
        Get
            Return _PaymentRunNum
        End Get
        Set(ByVal value As String)
            [Set](_PaymentRunNum, value, "PaymentRunNum")
        End Set
    End Property

    Public Property TransactionID As String
        Get
            Return _TransactionID
        End Get
        Set(ByVal value As String)
            [Set](_TransactionID, value, "TransactionID")
        End Set
    End Property

    Public Property RepPatientFamilyName As String
        Get
            Return _RepPatientFamilyName
        End Get
        Set(ByVal value As String)
            [Set](_RepPatientFamilyName, value, "RepPatientFamilyName")
        End Set
    End Property

    Public Property RepPatientFirstName As String
        Get
            Return _RepPatientFirstName
        End Get
        Set(ByVal value As String)
            [Set](_RepPatientFirstName, value, "RepPatientFirstName")
        End Set
    End Property

    Public Property RepPatientMedicareCardNum As String
        Get
            Return _RepPatientMedicareCardNum
        End Get
        Set(ByVal value As String)
            [Set](_RepPatientMedicareCardNum, value, "RepPatientMedicareCardNum")
        End Set
    End Property

    Public Property RepPatientReferenceNum As String
        Get
            Return _RepPatientReferenceNum
        End Get
        Set(ByVal value As String)
            [Set](_RepPatientReferenceNum, value, "RepPatientReferenceNum")
        End Set
    End Property

    Public Property RepVeteranFileNum As String
        Get
            Return _RepVeteranFileNum
        End Get
        Set(ByVal value As String)
            [Set](_RepVeteranFileNum, value, "RepVeteranFileNum")
        End Set
    End Property

    Public Property RepMedicareCardFlag As String
        Get
            Return _RepMedicareCardFlag
        End Get
        Set(ByVal value As String)
            [Set](_RepMedicareCardFlag, value, "RepMedicareCardFlag")
        End Set
    End Property

    Public Property Hold As Boolean
        Get
            Return _Hold
        End Get
        Set(ByVal value As Boolean)
            [Set](_Hold, value, "Hold")
        End Set
    End Property

    Public Property EditReason As String
        Get
            Return _EditReason
        End Get
        Set(ByVal value As String)
            [Set](_EditReason, value, "EditReason")
        End Set
    End Property

    Public Property RepAccountReference As String
        Get
            Return _RepAccountReference
        End Get
        Set(ByVal value As String)
            [Set](_RepAccountReference, value, "RepAccountReference")
        End Set
    End Property

    Public Property RepServiceProvider As String
        Get
            Return _RepServiceProvider
        End Get
        Set(ByVal value As String)
            [Set](_RepServiceProvider, value, "RepServiceProvider")
        End Set
    End Property

    Public Property LastUpdatedByCode As String
        Get
            Return _LastUpdatedByCode
        End Get
        Set(ByVal value As String)
            [Set](_LastUpdatedByCode, value, "LastUpdatedByCode")
        End Set
    End Property

    Public Property CreatedTimestamp As Date?
        Get
            Return _CreatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(_CreatedTimestamp, value, "CreatedTimestamp")
        End Set
    End Property

    Public Property LastUpdatedTimestamp As Date?
        Get
            Return _LastUpdatedTimestamp
        End Get
        Set(ByVal value As Date?)
            SetNullable(_LastUpdatedTimestamp, value, "LastUpdatedTimestamp")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised by CancelEdit while the object is still new; the owner takes it out of its list.
    ''' </summary>
    Public Event RemoveMe As EventHandler Implements IEditableDataObject.RemoveMe

    ''' <summary>
    ''' Raised by EndEdit only when a value changed during the edit.
    ''' </summary>
    Public Event EditComplete As EventHandler Implements IEditableDataObject.EditComplete

    Private _IsEditing As Boolean
    <IgnoreDataMember()> _
    Public ReadOnly Property IsEditing As Boolean Implements IHDataObject.IsEditing
        Get
            Return _IsEditing
        End Get
    End Property

    Private _IsEditableNew As Boolean = True
    <IgnoreDataMember()> _
    Public ReadOnly Property IsEditableNew As Boolean Implements IHDataObject.IsEditableNew
        Get
            Return _IsEditableNew
        End Get
    End Property

    Private _IsEditableDirty As Boolean

    Public Sub BeginEdit() Implements IEditableObject.BeginEdit
        If Not _IsEditing Then
            SaveState()
        End If
        _IsEditing = True
    End Sub

    Public Sub CancelEdit() Implements IEditableObject.CancelEdit
        If _IsEditableNew Then
            ' Never confirmed by EndEdit: the owner drops it.
            RaiseEvent RemoveMe(Me, EventArgs.Empty)
        Else
            If _IsEditing Then
                RestoreState()
                _IsEditing = False
            End If
        End If
        _IsEditableDirty = False
    End Sub

    Public Sub EndEdit() Implements IEditableObject.EndEdit
        _IsEditing = False
        If _IsEditableDirty Then
            RaiseEvent EditComplete(Me, EventArgs.Empty)
        End If
        _IsEditableDirty = False
        _IsEditableNew = False
    End Sub

    Protected Overridable Sub SaveState()
        E_ID = _ID
        E_ClaimID = _ClaimID
        E_MedicareVoucherNum = _MedicareVoucherNum
        E_PatientDateOfBirth = _PatientDateOfBirth
        E_PatientFamilyName = _PatientFamilyName
        E_PatientFirstName = _PatientFirstName
        E_PatientMiddleName = _PatientMiddleName
        E_ReferralIssueDate = _ReferralIssueDate
        E_ReferralOverrideTypeCde = _ReferralOverrideTypeCde
        E_ReferralPeriod = _ReferralPeriod
        E_ReferralPeriodTypeCde = _ReferralPeriodTypeCde
        E_ReferringProviderNum = _ReferringProviderNum
        E_RequestingProviderNum = _RequestingProviderNum
        E_ReferringProviderName = _ReferringProviderName
        E_RequestingProviderName = _RequestingProviderName
        E_RequestIssueDate = _RequestIssueDate
        E_ServiceTypeCde = _ServiceTypeCde
        E_ServicingProviderNum = _ServicingProviderNum
        E_PayeeProviderNum = _PayeeProviderNum
        E_PatientID = _PatientID
        E_InvoiceNo = _InvoiceNo
        E_BillDate = _BillDate
        E_BillSubTotal = _BillSubTotal
        E_BillGST = _BillGST
        E_BillTotal = _BillTotal
        E_DateOfService = _DateOfService
        E_HospitalInd = _HospitalInd
        E_HospitalIndText = _HospitalIndText
        E_PmsClaimID = _PmsClaimID
        E_DateOfTransmission = _DateOfTransmission
        E_IsAdj = _IsAdj
        E_IsResubmit = _IsResubmit
        E_Feetype = _Feetype
        E_Originalbillid = _Originalbillid
        E_Cancelbillid = _Cancelbillid
        E_Newbillid = _Newbillid
        E_Paid = _Paid
        E_PaidDate = _PaidDate
        E_PaidAmount = _PaidAmount
        E_ClaimChargeAmount = _ClaimChargeAmount
        E_ClaimBenefitAmount = _ClaimBenefitAmount
        E_VoucherBenefitPaid = _VoucherBenefitPaid
        E_PatientClaimID = _PatientClaimID
        E_VoucherStatus = _VoucherStatus
        E_OriginalVoucherStatus = _OriginalVoucherStatus
        E_BenefitAssignmentAuthorised = _BenefitAssignmentAuthorised
        E_PatientMedicareCardNum = _PatientMedicareCardNum
        E_PatientReferenceNum = _PatientReferenceNum
        E_RequestTypeCde = _RequestTypeCde
        E_TimeOfService = _TimeOfService
        E_AcceptedDisabilityInd = _AcceptedDisabilityInd
        E_AcceptedDisabilityText = _AcceptedDisabilityText
        E_PatientAddressLocality = _PatientAddressLocality
        E_PatientAddressPostcode = _PatientAddressPostcode
        E_PatientAliasFirstName = _PatientAliasFirstName
        E_PatientAliasFamilyName = _PatientAliasFamilyName
        E_PatientGender = _PatientGender
        E_RequestOverrideTypeCde = _RequestOverrideTypeCde
        E_TreatmentLocationCde = _TreatmentLocationCde
        E_VeteranFileNum = _VeteranFileNum
        E_AppointmentID = _AppointmentID
        E_DoctorID = _DoctorID
        E_PayeedoctorID = _PayeedoctorID
        E_StaffID = _StaffID
        E_ToID = _ToID
        E_IndFamilyAgency = _IndFamilyAgency
        E_ToAgencyCode = _ToAgencyCode
        E_AgencyName = _AgencyName
        E_ToAgencyOrderNo = _ToAgencyOrderNo
        E_ToTitle = _ToTitle
        E_ToFname = _ToFname
        E_ToLname = _ToLname
        E_ToMi = _ToMi
        E_ToAddress1 = _ToAddress1
        E_ToAddress2 = _ToAddress2
        E_ToSuburb = _ToSuburb
        E_ToPcode = _ToPcode
        E_ToState = _ToState
        E_ToCountry = _ToCountry
        E_FamilyID = _FamilyID
        E_PatientTitle = _PatientTitle
        E_PatientAddress1 = _PatientAddress1
        E_PatientAddress2 = _PatientAddress2
        E_PatientSuburb = _PatientSuburb
        E_PatientPcode = _PatientPcode
        E_PatientState = _PatientState
        E_PatientCountry = _PatientCountry
        E_DoctorTitle = _DoctorTitle
        E_DoctorFname = _DoctorFname
        E_DoctorLname = _DoctorLname
        E_DoctorMi = _DoctorMi
        E_PayeedoctorTitle = _PayeedoctorTitle
        E_PayeedoctorFname = _PayeedoctorFname
        E_PayeedoctorLname = _PayeedoctorLname
        E_PayeedoctorMi = _PayeedoctorMi
        E_DrawnByTitle = _DrawnByTitle
        E_DrawnByFname = _DrawnByFname
        E_DrawnByLname = _DrawnByLname
        E_DrawnByMi = _DrawnByMi
        E_DrawnByCode = _DrawnByCode
        E_Status = _Status
        E_Printed = _Printed
        E_BillDetails = _BillDetails
        E_AbnOf = _AbnOf
        E_AbnValue = _AbnValue
        E_PaymentDate = _PaymentDate
        E_PaymentRunNum = _PaymentRunNum
        E_TransactionID = _TransactionID
        E_RepPatientFamilyName = _RepPatientFamilyName
        E_RepPatientFirstName = _RepPatientFirstName
        E_RepPatientMedicareCardNum = _RepPatientMedicareCardNum
        E_RepPatientReferenceNum = _RepPatientReferenceNum
        E_RepVeteranFileNum = _RepVeteranFileNum
        E_RepMedicareCardFlag = _RepMedicareCardFlag
        E_Hold = _Hold
        E_EditReason = _EditReason
        E_RepAccountReference = _RepAccountReference
        E_RepServiceProvider = _RepServiceProvider
        E_LastUpdatedByCode = _LastUpdatedByCode
        E_CreatedTimestamp = _CreatedTimestamp
        E_LastUpdatedTimestamp = _LastUpdatedTimestamp
        _IsEditableDirty = False
    End Sub

    ''' <summary>
    ''' Writes the snapshot back through the setters, so reverted fields raise PropertyChanged.
    ''' </summary>
    Protected Overridable Sub RestoreState()
        ID = E_ID
        ClaimID = E_ClaimID
        MedicareVoucherNum = E_MedicareVoucherNum
        PatientDateOfBirth = E_PatientDateOfBirth
        PatientFamilyName = E_PatientFamilyName
        PatientFirstName = E_PatientFirstName
        PatientMiddleName = E_PatientMiddleName
        ReferralIssueDate = E_ReferralIssueDate
        ReferralOverrideTypeCde = E_ReferralOverrideTypeCde
        ReferralPeriod = E_ReferralPeriod
        ReferralPeriodTypeCde = E_ReferralPeriodTypeCde
        ReferringProviderNum = E_ReferringProviderNum
        RequestingProviderNum = E_RequestingProviderNum
        ReferringProviderName = E_ReferringProviderName
        RequestingProviderName = E_RequestingProviderName
        RequestIssueDate = E_RequestIssueDate
        ServiceTypeCde = E_ServiceTypeCde
        ServicingProviderNum = E_ServicingProviderNum
        PayeeProviderNum = E_PayeeProviderNum
        PatientID = E_PatientID
        InvoiceNo = E_InvoiceNo
        BillDate = E_BillDate
        BillSubTotal = E_BillSubTotal
        BillGST = E_BillGST
        BillTotal = E_BillTotal
        DateOfService = E_DateOfService
        HospitalInd = E_HospitalInd
        HospitalIndText = E_HospitalIndText
        PmsClaimID = E_PmsClaimID
        DateOfTransmission = E_DateOfTransmission
        IsAdj = E_IsAdj
        IsResubmit = E_IsResubmit
        Feetype = E_Feetype
        Originalbillid = E_Originalbillid
        Cancelbillid = E_Cancelbillid
        Newbillid = E_Newbillid
        Paid = E_Paid
        PaidDate = E_PaidDate
        PaidAmount = E_PaidAmount
        ClaimChargeAmount = E_ClaimChargeAmount
        ClaimBenefitAmount = E_ClaimBenefitAmount
        VoucherBenefitPaid = E_VoucherBenefitPaid
        PatientClaimID = E_PatientClaimID
        VoucherStatus = E_VoucherStatus
        OriginalVoucherStatus = E_OriginalVoucherStatus
        BenefitAssignmentAuthorised = E_BenefitAssignmentAuthorised
        PatientMedicareCardNum = E_PatientMedicareCardNum
        PatientReferenceNum = E_PatientReferenceNum
        RequestTypeCde = E_RequestTypeCde
        TimeOfService = E_TimeOfService
        AcceptedDisabilityInd = E_AcceptedDisabilityInd
        AcceptedDisabilityText = E_AcceptedDisabilityText
        PatientAddressLocality = E_PatientAddressLocality
        PatientAddressPostcode = E_PatientAddressPostcode
        PatientAliasFirstName = E_PatientAliasFirstName
        PatientAliasFamilyName = E_PatientAliasFamilyName
        PatientGender = E_PatientGender
        RequestOverrideTypeCde = E_RequestOverrideTypeCde
        TreatmentLocationCde = E_TreatmentLocationCde
        VeteranFileNum = E_VeteranFileNum
        AppointmentID = E_AppointmentID
        DoctorID = E_DoctorID
        PayeedoctorID = E_PayeedoctorID
        StaffID = E_StaffID
        ToID = E_ToID
        IndFamilyAgency = E_IndFamilyAgency
        ToAgencyCode = E_ToAgencyCode
        AgencyName = E_AgencyName
        ToAgencyOrderNo = E_ToAgencyOrderNo
        ToTitle = E_ToTitle
        ToFname = E_ToFname
        ToLname = E_ToLname
        ToMi = E_ToMi
        ToAddress1 = E_ToAddress1
        ToAddress2 = E_ToAddress2
        ToSuburb = E_ToSuburb
        ToPcode = E_ToPcode
        ToState = E_ToState
        ToCountry = E_ToCountry
        FamilyID = E_FamilyID
        PatientTitle = E_PatientTitle
        PatientAddress1 = E_PatientAddress1
        PatientAddress2 = E_PatientAddress2
        PatientSuburb = E_PatientSuburb
        PatientPcode = E_PatientPcode
        PatientState = E_PatientState
        PatientCountry = E_PatientCountry
        DoctorTitle = E_DoctorTitle
        DoctorFname = E_DoctorFname
        DoctorLname = E_DoctorLname
        DoctorMi = E_DoctorMi
        PayeedoctorTitle = E_PayeedoctorTitle
        PayeedoctorFname = E_PayeedoctorFname
        PayeedoctorLname = E_PayeedoctorLname
        PayeedoctorMi = E_PayeedoctorMi
        DrawnByTitle = E_DrawnByTitle
        DrawnByFname = E_DrawnByFname
        DrawnByLname = E_DrawnByLname
        DrawnByMi = E_DrawnByMi
        DrawnByCode = E_DrawnByCode
        Status = E_Status
        Printed = E_Printed
        BillDetails = E_BillDetails
        AbnOf = E_AbnOf
        AbnValue = E_AbnValue
        PaymentDate = E_PaymentDate
        PaymentRunNum = E_PaymentRunNum
        TransactionID = E_TransactionID
        RepPatientFamilyName = E_RepPatientFamilyName
        RepPatientFirstName = E_RepPatientFirstName
        RepPatientMedicareCardNum = E_RepPatientMedicareCardNum
        RepPatientReferenceNum = E_RepPatientReferenceNum
        RepVeteranFileNum = E_RepVeteranFileNum
        RepMedicareCardFlag = E_RepMedicareCardFlag
        Hold = E_Hold
        EditReason = E_EditReason
        RepAccountReference = E_RepAccountReference
        RepServiceProvider = E_RepServiceProvider
        LastUpdatedByCode = E_LastUpdatedByCode
        CreatedTimestamp = E_CreatedTimestamp
        LastUpdatedTimestamp = E_LastUpdatedTimestamp
        _IsEditableDirty = False
    End Sub


#Region " Not stored with the row "

    ''' <summary>
    ''' The lines of the bill (SERVICE_BILL_ITEM rows), loaded and saved through VoucherServiceDBLayer.
    ''' </summary>
    Public ReadOnly Property Services As IList
        Get
            Return _Services
        End Get
    End Property

    ''' <summary>
    ''' The same list as Services, typed. Replacing it raises no PropertyChanged.
    ''' </summary>
    Public Property ServicesList As HList(Of VoucherService)
        Get
            Return _Services
        End Get
        Set(value As HList(Of VoucherService))
            _Services = value
        End Set
    End Property

    ''' <summary>
    ''' Set when the lines need saving; VoucherDBLayer clears it once they are stored.
    ''' </summary>
    Public Property ServiceDirty As Boolean
        Get
            Return _ServiceDirty
        End Get
        Set(value As Boolean)
            _ServiceDirty = value
        End Set
    End Property

    Public Property ParentClaim As IClaim
        Get
            Return _ParentClaim
        End Get
        Set(value As IClaim)
            _ParentClaim = value
        End Set
    End Property

    ''' <summary>
    ''' The earlier bill this one adjusts; saving this bill marks that one Adjusted.
    ''' </summary>
    Public Property OriginalVoucher As Voucher
        Get
            Return _OriginalVoucher
        End Get
        Set(value As Voucher)
            _OriginalVoucher = value
        End Set
    End Property

    ''' <summary>
    ''' The total as it stands in the database (BILL_TOTAL when read or last saved).
    ''' </summary>
    Public Property BillDBTotal As Decimal?
        Get
            Return _BillDBTotal
        End Get
        Set(value As Decimal?)
            _BillDBTotal = value
        End Set
    End Property

    ''' <summary>
    ''' A bill that may not be changed any more (set after a private update is stored).
    ''' </summary>
    Public Property DisableEdit As Boolean
        Get
            Return _DisableEdit
        End Get
        Set(value As Boolean)
            _DisableEdit = value
        End Set
    End Property

    ''' <summary>
    ''' What a claim's payment report allots to this bill, to be turned into a payment.
    ''' </summary>
    Public Property ToPayMedicareReport As Decimal
        Get
            Return _ToPayMedicareReport
        End Get
        Set(value As Decimal)
            _ToPayMedicareReport = value
        End Set
    End Property

    ''' <summary>
    ''' The first letter of the patient's middle name.
    ''' </summary>
    Public ReadOnly Property PatientSecondInitial As String
        Get
            Return TrimMaxLength(_PatientMiddleName, 1)
        End Get
    End Property

#End Region

#Region " Totals and payment "

    ''' <summary>
    ''' Works the totals out of the lines: GST and total are the sums of the lines' ItemGST and
    ''' ItemTotal, the subtotal is the total less GST. A bill whose lines are not loaded (SetData
    ''' runs before them) keeps its stored totals.
    ''' </summary>
    Public Sub UpdateTotals()
        If _Services.Count = 0 Then Exit Sub
        Dim gst As Decimal = 0
        Dim total As Decimal = 0
        Dim s As VoucherService
        For Each s In _Services
            gst += s.ItemGST
            total += s.ItemTotal
        Next
        BillGST = gst
        BillTotal = total
        BillSubTotal = total - gst
    End Sub

    ''' <summary>
    ''' What the lines still owe (the sum of their Due).
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property Due As Decimal
        Get
            Dim amt As Decimal = 0
            Dim s As VoucherService
            For Each s In _Services
                amt += s.Due
            Next
            Return Decimal.Round(amt, 2)
        End Get
    End Property

    ''' <summary>
    ''' The payment being taken on this bill: the sum of its lines' pending AgencyPayAmount
    ''' (PaymentManager.Pay fills them).
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property PayAmount As Decimal
        Get
            Dim amt As Decimal = 0
            Dim s As VoucherService
            For Each s In _Services
                amt += s.AgencyPayAmount
            Next
            Return Decimal.Round(amt, 2)
        End Get
    End Property

    ''' <summary>
    ''' What the payment being edited had already put on this bill.
    ''' </summary>
    Public Property OldPayAmount As Decimal
        Get
            Return _OldPayAmount
        End Get
        Set(value As Decimal)
            _OldPayAmount = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the pending amount of every line (VoucherService.Pay).
    ''' </summary>
    Public Sub Pay()
        Dim s As VoucherService
        For Each s In _Services
            s.Pay()
        Next
    End Sub

    ''' <summary>
    ''' Drops the pending amount of every line (VoucherService.resetPay).
    ''' </summary>
    Public Sub resetPay()
        Dim s As VoucherService
        For Each s In _Services
            s.resetPay()
        Next
    End Sub

#End Region

    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        Return New VoucherDBLayer
    End Function

    Private ReadOnly Property IVoucher_BillTotal As Decimal Implements IVoucher.BillTotal
        Get
            Return BillTotal
        End Get
    End Property

    Private ReadOnly Property IGPCBill_DoctorID As Integer? Implements IGPCBill.DoctorID
        Get
            Return DoctorID
        End Get
    End Property

    Public Sub New()

    End Sub
End Class
