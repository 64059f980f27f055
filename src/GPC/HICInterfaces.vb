Imports System.Collections
Imports System.ComponentModel
Imports GPC.Application.Common

Namespace Global.GPC.HIC.Interfaces

#Region " Enums "

    ''' <summary>
    ''' Where a claim stands on its way to the claiming service and back.
    ''' </summary>
    Public Enum EClaimStatus
        Undefined = 0
        CanBeTransmitted = 1
        DVAVerify = 2
        Transmitting = 3
        Transmitted = 4
        TransmitError = 5
        UnacceptableError = 6
        Accepted = 7
        PartiallyProcessed = 8
        FullyProcessed = 9
        FullyProcessedWithError = 10
        Settled = 11
        Paid = 12
        CstatusOpen = 13
    End Enum

    ''' <summary>
    ''' The kinds of claim. BBCClaim and DVAClaim are the bulk-bill and veterans' claims that the
    ''' claim engine makes from vouchers.
    ''' </summary>
    Public Enum EClaimTypes
        Invalid = 0
        BBCClaim = 1
        DVAClaim = 2
        BBCDepClaim = 3
        BBACIRClaim = 4
        DVAACIRClaim = 5
        DVAAlliedHealth = 6
        ACIREpisodeBulkBill = 7
        ACIRDiagnoticImagingBulkBill = 8
        ACIRPathologyBulkBill = 9
        PRIVATE_HOSPITAL = 10
        [PUBLIC] = 11
        DVA = 12
        GeneralHospital = 13
        PublicHospitals = 14
    End Enum

    ''' <summary>
    ''' Where a voucher (a bill sent to the claiming service) or an immunisation encounter stands.
    ''' </summary>
    Public Enum VoucherStatus
        Created = 0
        CanBeTransmitted = 1
        Verify = 2
        AwaitingBatch = 3
        Transmitting = 4
        Transmitted = 5
        TransmitError = 6
        UnacceptableError = 7
        Accepted = 8
        Paid = 9
        Adjusted = 10
        NonVoucher = 11
    End Enum

    ''' <summary>
    ''' The outcome of sending a claim: acknowledged by the claiming service, rejected by it, or not
    ''' delivered.
    ''' </summary>
    Public Enum ESendClaimResult
        None = 0
        Acknowledged = 1
        Rejected = 2
        Failed = 3
    End Enum

    Public Enum EACIRType
        None = 0
    End Enum

    ''' <summary>
    ''' Service type of a claim: general (O), specialist (S) or pathology (P).
    ''' </summary>
    Public Enum EServiceTypeCde
        Empty = 0
        General = 1
        Specialist = 2
        Pathology = 3
    End Enum

    ''' <summary>
    ''' Self-deemed code of a service: self deemed (SD) or substituted service (SS).
    ''' </summary>
    Public Enum ESelfDeemedCde
        Empty = 0
        SelfDeemed = 1
        SubstitutedService = 2
    End Enum

    ''' <summary>
    ''' Restrictive override code of a service: not related (NR) or separate sites (SP).
    ''' </summary>
    Public Enum ERestrictiveOverrideCde
        Empty = 0
        NotRelated = 1
        SeparateSites = 2
    End Enum

    ''' <summary>
    ''' Upper (U) or lower (L) jaw of a dental service.
    ''' </summary>
    Public Enum EUpperLowerJawCde
        Empty = 0
        Upper = 1
        Lower = 2
    End Enum

    ''' <summary>
    ''' Optical script code of an optometry service.
    ''' </summary>
    Public Enum EOpticalScript
        Empty = 0
    End Enum

    Public Enum EADLTool
        Empty = 0
    End Enum

    Public Enum EBreakInEpisodeOfCare
        Empty = 0
    End Enum

#End Region

#Region " Claims "

    ''' <summary>
    ''' What every claim has: its type.
    ''' </summary>
    Public Interface IClaimBase
        Property ClaimType() As EClaimTypes
    End Interface

    ''' <summary>
    ''' A claim of immunisation encounters.
    ''' </summary>
    Public Interface IACIRClaim
        Inherits IClaimBase
        ReadOnly Property ACIREncounters() As IList
    End Interface

    ''' <summary>
    ''' A bulk-bill or veterans' claim: its vouchers, numbers, amounts and transmission state.
    ''' </summary>
    Public Interface IClaim
        Inherits IACIRClaim
        Property ClaimMessage() As String
        Sub UpdateTotal()
        Property AuthorisationDate() As System.Nullable(Of Date)
        Property BankAccountName() As String
        Property BankAccountNum() As String
        Property BSBCode() As String
        Property ClaimBenefitPaid() As Decimal
        Property ClaimChargeAmount() As Decimal
        Property ClaimDate() As System.Nullable(Of Date)
        Property ClaimErrorCode() As String
        Property ClaimStatus() As EClaimStatus
        Property CreatedTimestamp() As System.Nullable(Of Date)
        Property DateOfTransmission() As System.Nullable(Of Date)
        Property DepositAmount() As Decimal
        Property ID() As System.Nullable(Of Integer)
        Property ImmunisingProviderHPII() As String
        Property ImmunisingProviderHPIO() As String
        Property ImmunisingProviderNum() As String
        Property InformationProviderHPII() As String
        Property InformationProviderHPIO() As String
        Property InformationProviderNum() As String
        Property LastUpdatedByCode() As String
        Property LastUpdatedTimestamp() As System.Nullable(Of Date)
        Property Overseas() As Boolean
        Property PayeeProviderNum() As String
        Property PaymentRunDate() As System.Nullable(Of Date)
        Property PaymentRunNum() As String
        Property PmsClaimId() As String
        Property RptClaimChargeAmount() As Decimal
        Property ServiceTypeCde() As String
        Property ServiceTypeCdeEnum() As EServiceTypeCde
        Property ServicingProviderNum() As String
        Property StoredContent() As String
        Property TimeOfTransmission() As System.Nullable(Of Date)
        Property TransactionId() As String
        Property TransmissionId() As String
        ReadOnly Property TransmissionResult() As ITransmissionResult
        ReadOnly Property Vouchers() As IList
    End Interface

    Public Interface IBBClaim
        Inherits IClaim
    End Interface

    Public Interface IDVAClaim
        Inherits IClaim
        Property ClaimCertifiedDate() As System.Nullable(Of Date)
        Property ClaimCertifiedInd() As Boolean
    End Interface

    Public Interface IDVAAlliedClaim
        Inherits IClaim
        Property ClaimCertifiedDate() As System.Nullable(Of Date)
        Property ClaimCertifiedInd() As Boolean
    End Interface

    ''' <summary>
    ''' A claim the patient makes for bills he has paid.
    ''' </summary>
    Public Interface IPatientClaim
        Inherits IClaimBase, IEditableDataObject, IEditableObject
        Property AccountPaidInd() As Boolean
        Property AccountReferenceId() As String
        Property AppointmentID() As Nullable(Of Integer)
        Property AuthorisationDate() As Nullable(Of DateTime)
        Property BankAccountName() As String
        Property BankAccountNum() As String
        Property BSBCode() As String
        Property ClaimantAddressLine1() As String
        Property ClaimantAddressLine2() As String
        Property ClaimantAddressLocality() As String
        Property ClaimantAddressPostcode() As String
        Property ClaimantDateOfBirth() As Nullable(Of DateTime)
        Property ClaimantFamilyName() As String
        Property ClaimantFirstName() As String
        Property ClaimantID() As Nullable(Of Integer)
        Property ClaimantMedicareCardNum() As String
        Property ClaimantReferenceNum() As String
        Property ClaimBenefitPaid() As Decimal
        Property ClaimChargeAmount() As Decimal
        Property ClaimDate() As Nullable(Of DateTime)
        Property ClaimErrorCode() As String
        Property ClaimErrorLevel() As String
        Property ClaimStatus() As EClaimStatus
        Property ClaimSubmissionAuthorised() As Boolean
        Property ContactPhoneNum() As String
        Property CreatedTimestamp() As Nullable(Of DateTime)
        Property CurrentClaimantMedicareCardNum() As String
        Property CurrentClaimantReferenceNum() As String
        Property CurrentPatientMedicareCardNum() As String
        Property CurrentPatientReferenceNum() As String
        Property DateOfLodgement() As Nullable(Of DateTime)
        Property DateOfTransmission() As Nullable(Of DateTime)
        Property DepositAmount() As Decimal
        Property DoctorFname() As String
        Property DoctorID() As Nullable(Of Integer)
        Property DoctorLname() As String
        Property DoctorMi() As String
        Property DoctorTitle() As String
        Property ErrorAcceptable() As Boolean
        Property ID() As Nullable(Of Integer)
        Property LastUpdatedByCode() As String
        Property LastUpdatedTimestamp() As Nullable(Of DateTime)
        Property PatientDateOfBirth() As Nullable(Of DateTime)
        Property PatientFamilyName() As String
        Property PatientFirstName() As String
        Property PatientID() As Nullable(Of Integer)
        Property PatientMedicareCardNum() As String
        Property PatientMedicareReferenceNum() As String
        Property PayeedoctorFname() As String
        Property PayeeDoctorID() As Nullable(Of Integer)
        Property PayeedoctorLname() As String
        Property PayeedoctorMi() As String
        Property PayeedoctorTitle() As String
        Property PayeeProviderNum() As String
        Property PaymentRunDate() As Nullable(Of DateTime)
        Property PaymentRunNum() As String
        Property PaymentVia() As String
        Property RptClaimChargeAmount() As Decimal
        Property SDDCode() As String
        Property SDDReason() As String
        Property SDDTransactionId() As String
        Property ServicingProviderNum() As String
        Property StoredContent() As String
        Property TimeOfLodgement() As Nullable(Of DateTime)
        Property TimeOfTransmission() As Nullable(Of DateTime)
        Property TransactionId() As String
        Property TransmissionId() As String
        ReadOnly Property TransmissionResult() As ITransmissionResult
        ReadOnly Property Vouchers() As IList
    End Interface

    ''' <summary>
    ''' The answer of the claiming service to one transmission.
    ''' </summary>
    Public Interface ITransmissionResult
        Property ResultCode() As Integer
        Property ResultMessage() As String
        Property ResultType() As ESendClaimResult
        Sub ClearResult()
    End Interface

    Public Interface IHicapClaim
        Inherits IGPCDataObject
        ReadOnly Property ClaimDetails() As IList
        Property ClaimStatus() As EClaimStatus
        ReadOnly Property TransmissionResult As ITransmissionResult
        ReadOnly Property Vouchers() As IList
    End Interface

    Public Interface IHiCapClaimDetail
        Property BenefitAmount() As Decimal
        Property BodyPartNum() As String
        Property ClaimAmount() As Decimal
        Property ClaimID() As Nullable(Of Integer)
        Property DateOfService() As String
        Property PatientID() As String
        Property ResponseCode() As String
        Property VoucherID() As Nullable(Of Integer)
    End Interface

    Public Interface IOPVOutput
        Property CreatedTimestamp() As Nullable(Of DateTime)
        Property CurrentPatientFirstName() As String
        Property CurrentPatientMedicareCardNum() As String
        Property CurrentPatientMedicareRefNum() As String
        Property FundStatus() As Int32
        Property FundStatusText() As String
        Property ID() As String
        Property LastUpdatedByCode() As String
        Property LastUpdatedTimestamp() As Nullable(Of DateTime)
        Property MedicareStatus() As Int32
        Property MedicareStatusText() As String
    End Interface

#End Region

#Region " Vouchers and services "

    ''' <summary>
    ''' A bill sent to the claiming service.
    ''' </summary>
    Public Interface IVoucher
        ReadOnly Property BillTotal() As Decimal
        Property ClaimID() As Nullable(Of Integer)
        Property DateOfTransmission() As Nullable(Of Date)
        Property HospitalInd() As Boolean
        Property MedicareVoucherNum() As String
        Property PayeeProviderNum() As String
        Property PmsClaimID() As String
        Property ServiceTypeCde() As String
        Property ServicingProviderNum() As String
        Property VoucherStatus() As VoucherStatus
    End Interface

    ''' <summary>
    ''' A bulk-bill voucher.
    ''' </summary>
    Public Interface IBBVoucher
        Inherits IVoucher
    End Interface

    ''' <summary>
    ''' A veterans' voucher.
    ''' </summary>
    Public Interface IDVAVoucher
        Inherits IVoucher
    End Interface

    ''' <summary>
    ''' A bill of the practice, with the doctor it is billed under.
    ''' </summary>
    Public Interface IGPCBill
        ReadOnly Property DoctorID() As Nullable(Of Integer)
    End Interface

    Public Interface IServiceItem
    End Interface

    Public Interface IGPCServiceItem
        Inherits IServiceItem
    End Interface

    Public Interface IVoucherService
    End Interface

    Public Interface IPatientClaimVoucherService
    End Interface

    Public Interface IBBVoucherService
        Property AfterCareOverrideInd() As Boolean
        Property ChargeAmount() As Decimal
        Property DuplicateServiceOverrideInd() As Boolean
        Property EquipmentId() As Int32?
        Property HospitalInd() As Boolean
        Property MultipleProcedureOverrideInd() As Boolean
        Property Rule3ExemptInd() As Boolean
        Property S4b3ExemptInd() As Boolean
        Property ServiceBenefitAmount() As Decimal?
    End Interface

    Public Interface IDVAVoucherService
        Property AccountReferenceNum() As String
        Property AfterCareOverrideInd() As Boolean
        Property ChargeAmount() As Decimal
        Property DateOfService() As DateTime?
        Property DistanceKms() As Int32?
        Property DuplicateServiceOverrideInd() As Boolean
        Property HospitalInd() As Boolean
        Property MultipleProcedureOverrideInd() As Boolean
        Property RepAccountReference() As String
        Property Rule3ExemptInd() As Boolean
        Property S4b3ExemptInd() As Boolean
        Property TimeOfService() As DateTime?
    End Interface

    Public Interface IIHVoucherService
        Property ADLCognitiveBehaviouralInd() As Boolean
        Property ADLEatingInd() As Boolean
        Property ADLPersonalHygieneInd() As Boolean
        Property ADLToiletingContinenceInd() As Boolean
        Property ADLTransferMobilityInd() As Boolean
        Property AdmissionDate() As DateTime?
        Property CarerInd() As Boolean
        Property DischargeDate() As DateTime?
        Property EndDateBreakInEpisode() As DateTime?
        Property IsMultiOperation() As Boolean
        Property LivesAloneInd() As Boolean
        Property S4b3ExemptInd() As Boolean
        Property SecondDeviceInd() As Boolean
        ReadOnly Property ShowProcessing() As Boolean
        Property StartDateBreakInEpisode() As DateTime?
    End Interface

    Public Interface IGPCVoucherService
        Inherits IIHVoucherService
        Property AgencyPayAmount() As Decimal
        ReadOnly Property Balance() As Decimal
        ReadOnly Property Due() As Decimal
        Property MultipleProcedureOverrideInd() As Boolean
        Sub Pay()
        Property ReportFetched() As Boolean
        Sub resetPay()
        Property Rule3ExemptInd() As Boolean
        Property S4b3ExemptInd() As Boolean
        Property ServiceBenefitAmount() As Decimal?
        Property ServiceExplanationDescription() As String
        Sub setAgencyPayAmount(ByVal amt As Decimal)
        Property ToPayMedicareReport As Decimal
    End Interface

    Public Interface IDVAAlliedService
        Event RemoveMe As EventHandler
        Event EditComplete As EventHandler
        Property ID() As Nullable(Of Integer)
        ReadOnly Property IsEditing() As Boolean
        ReadOnly Property IsEditableNew() As Boolean
        Property AccountReferenceNum() As String
        Property AfterCareOverrideInd() As Boolean
        Property ChargeAmount() As Decimal
        Property DateOfService() As DateTime?
        Property DistanceKms() As Int32?
        Property DuplicateServiceOverrideInd() As Boolean
        Property HospitalInd() As Boolean
        Property MultipleProcedureOverrideInd() As Boolean
        Property Rule3ExemptInd() As Boolean
        Property TimeOfService() As DateTime?
    End Interface

    ''' <summary>
    ''' Hours and minutes of a service time, as the claim carries them.
    ''' </summary>
    Public Structure HourMin
        Public Hr As Nullable(Of Integer)
        Public Min As Nullable(Of Integer)
    End Structure

#End Region

#Region " Immunisation "

    ''' <summary>
    ''' One immunisation encounter sent in an ACIR claim.
    ''' </summary>
    Public Interface IACIREncounter
        Property AcirClaimID As Integer?
        Property ACIREncounterNum As String
        Property ACIRType As EACIRType
        Property AtsiIndicator As Boolean
        Property ClinicCode As String
        Property CommunityCode As String
        Property ContactPhoneNum As String
        Property CreatedTimestamp As Date?
        Property DateOfImmunisation As Date?
        Property EncounterErrorCode As String
        ReadOnly Property Episodes As IList
        Property HepBBirthDoseDate As Date?
        Property HepBBirthDoseInd As Boolean
        Property ID As Integer?
        Property ImmunisingProviderHPII As String
        Property ImmunisingProviderHPIO As String
        Property ImmunisingProviderNum As String
        Property ImmunizingDoctorID As Integer?
        Property InformationDoctorID As Integer?
        Property InformationProviderHPII As String
        Property InformationProviderHPIO As String
        Property InformationProviderNum As String
        Property LastUpdatedByCode As String
        Property LastUpdatedTimestamp As Date?
        Property NextDueDate As Date?
        Property Overseas As Boolean
        Property ParentClaim As IClaim
        Property PatientAddressLine1 As String
        Property PatientAddressLine2 As String
        Property PatientAddressLocality As String
        Property PatientAddressPostcode As String
        Property PatientDateOfBirth As Date?
        Property PatientFamilyName As String
        Property PatientFirstName As String
        Property PatientGender As String
        Property PatientID As Integer?
        Property PatientIHI As String
        Property PatientMedicareCardNum As String
        Property PatientProviderChildId As String
        Property PatientReferenceNum As String
        Property PatientSecondInitial As String
        Property SchoolID As String
        Property VoucherStatus As VoucherStatus
    End Interface

    ''' <summary>
    ''' The patient as a claim names him: his name, Medicare card and date of birth.
    ''' </summary>
    Public Interface IPatient
        Property PatientFirstName() As String
        Property PatientLastName() As String
        Property PatientMedicareCardNum() As String
        Property PatientReferenceNum() As String
        Property PatientDateOfBirth() As Date
    End Interface

    Public Interface IVaccine
    End Interface

    ''' <summary>
    ''' Looks vaccines up by their code.
    ''' </summary>
    Public Interface IVaccineProvider
        Function GetByCode(ByVal code As String) As IVaccine
    End Interface

#End Region

#Region " Locations "

    ''' <summary>
    ''' The practice location a claim is sent from, and the sender address for it.
    ''' </summary>
    Public Class Location
        Private _LocationID As String
        Private _Sender As String

        Public Property LocationID() As String
            Get
                Return _LocationID
            End Get
            Set(ByVal value As String)
                _LocationID = value
            End Set
        End Property

        Public Property Sender() As String
            Get
                Return _Sender
            End Get
            Set(ByVal value As String)
                _Sender = value
            End Set
        End Property
    End Class

    Public Interface ILocationProvider
        Function GetLocationByClaim(ByVal clm As IClaimBase) As Location
    End Interface

#End Region

End Namespace
