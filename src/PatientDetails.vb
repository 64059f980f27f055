' Holds a patient's extended record on top of the inherited Patient: two Address objects (rAddr
' and mAddr), contact details, health funds, entitlement numbers with expiry dates, IHI and
' Medicare check results, social history and clinical flags. Most setters compare the incoming
' value with the current one and call makeDirty only on a real change, and most string setters
' compare case-insensitively and store the value upper-cased. isDirty and clearDirty extend the
' inherited change tracking to rAddr, mAddr and ctcDet, which both constructors create, so those
' three must not be left as Nothing. The read-only address properties take every part from the
' same address: mAddr when its addr1 has non-blank text, otherwise rAddr. A few private members
' implement IPatient by mapping its names onto inherited Patient members.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports Microsoft.VisualBasic
Imports MIMS.modGeneral
Imports Utilities
Imports GPC.HIC.Interfaces

''' <summary>
''' KnownType lets the data-contract serializer accept Address and ContactDetails instances for the
''' address and contact members of this class during serialization and deserialization.
''' </summary>
<KnownType(GetType(Address)), _
KnownType(GetType(ContactDetails))> _
Public Class PatientDetails
    Inherits Patient
    Implements IPatient

    ''' <summary>
    ''' Backs rAddr. The read-only address properties fall back to this address whenever mAddr is
    ''' Nothing or its addr1 is blank. isDirty and clearDirty call into it without a null check.
    ''' </summary>
    Private m_rAddr As Address
    ''' <summary>
    ''' Backs mAddr, which every read-only address property prefers as long as its addr1 holds
    ''' non-blank text.
    ''' </summary>
    Private m_mAddr As Address

    ''' <summary>
    ''' Backs ctcDet. Both constructors create it, and isDirty and clearDirty dereference it without
    ''' a null check.
    ''' </summary>
    Private m_ctcDet As ContactDetails

    Private m_bldGrp As String
    Private m_maritalStatus As String
    Private m_occupation As String
    Private m_regDate As Date
    Private m_firstVisit As Date
    Private m_crLt As String
    Private m_comment As String
    Private m_prefDoc As String
    Private m_familyHead As Boolean
    Private m_religion As String
    Private m_ethnicity As String
    Private m_smoking As String
    Private m_drinking As String
    Private m_pensionStat As String
    ''' <summary>
    ''' Starts at the SELF constant rather than Nothing, so a new patient already has a billing
    ''' status. A later set that matches it case-insensitively is ignored and does not mark the
    ''' object dirty.
    ''' </summary>
    Private m_billingStat As String = SELF
    Private m_crHistory As String
    Private m_isAddrEqual As Boolean
    ''' <summary>
    ''' Starts True, so every instance reports IsNew until a caller sets it to False. Nothing in
    ''' this class resets it.
    ''' </summary>
    Private m_isNew As Boolean = True
    Private m_pensionNo As String
    Private m_DVANo As String
    Private m_safetyNetNo As String
    Private m_hosURNo As String
    Private m_workCoverNo As String
    Private m_AustCardNo As String

    '   PensionId 	 DVAId    SafetyNet    GovtId      WorkCover	    AustCard
    Private m_pensionNoExpiry As Date
    Private m_DVANoExpiry As Date
    Private m_safetyNetNoExpiry As Date
    Private m_hosURNoExpiry As Date
    Private m_workCoverNoExpiry As Date
    Private m_AustCardNoExpiry As Date

    Private m_patRegByID As Integer
    Private m_patRegByTitle As String
    Private m_patRegByLName As String
    Private m_patRegByFName As String
    Private m_patRegByMName As String
    ''' <summary>
    ''' Starts at -1 rather than 0. HabitID's setter only marks dirty when the id actually changes,
    ''' so assigning -1 to a fresh instance is a no-op.
    ''' </summary>
    Private m_patHabitID As Integer = -1
    Private m_OccNotes As String
    Private m_SocialNotes As String
    Private m_Dwelling As String
    Private m_Employment As String
    Private m_Family As String
    Private m_Household As String
    Private m_Marital As String
    Private m_SkillLevel As String
    Private m_NoAllergy As Boolean = False
    Private m_EliteStortsPerson As Boolean = False
    Private m_Sexuality As String
    Private m_IsPregnant As Boolean
    Private m_NoMedHistory As Boolean = False
    Private m_NoFamHistory As Boolean = False
    Private m_IsAdopted As Boolean = False
    Private m_GPMET As String
    Private m_CommunityCode As String
    Private m_ProviderChildID As String
    Private m_ATSIIndicator As String
    Private m_HepBBDate As Date
    Private m_HepBBInd As String
    Private m_MedUpdDate As Date
    Private m_MedStatusDesc As String
    Private m_MedIsSucc As Boolean = False
    Private m_HealthFunds As PatientHealthFundCollection
    Private m_IsAboriginal As Boolean = False
    Private m_Istsi As Boolean = False
    ''' <summary>
    ''' Returned verbatim by ATSIIndicator. Anything that compares against that property's text
    ''' depends on these exact strings, so edit them with care.
    ''' </summary>
    Public Const OF_ABORIGINAL_OR_TORRES_STRAIT_ISLANDER_DECENT As String = "ABORIGINAL OR TORRES STRAIT ISLANDER DECENT"
    Public Const NOT_OF_ABORIGINAL_OF_TORRES_STRAIT_ISLANDER_DECENT As String = "NOT OF ABORIGINAL OF TORRES STRAIT ISLANDER DECENT"
    ''' <summary>
    ''' Height and weight readings exposed through LastHt and LastWt. They are not serialized, and
    ''' their setters do not mark the object dirty.
    ''' </summary>
    Private _lastht As Integer
    Private _lastwt As Integer
    Private m_ExcludeFromClinicalSearch As Boolean = False
    Private m_PatientRegisteredForCTG As Boolean
    Private _AliasFirstName As String
    Private _AliasFamilyName As String
    Private m_IHINumber As String
    Private m_IHINumberStatus As String
    Private m_IHIRecordStatus As String
    Private m_IHIDBNumber As String
    ''' <summary>
    ''' Nullable, so "never updated" is kept distinct from any real date, including Date.MinValue.
    ''' </summary>
    Private m_IHILastUpdate As Nullable(Of Date)
    Private m_IHILastCheck As Nullable(Of Date)
    Private m_DisallowSMS As Boolean
    Private m_PCEHRStatus As PatientPCEHRStatus
    Private m_IHIPendingAlert As Boolean
    Private m_RefferedBy As String
    ''' <summary>
    ''' Stored independently of IsAboriginal and IsTSI. ATSIIndicator does not read it, so setting
    ''' it does not change that property's result.
    ''' </summary>
    Private mNotATSI As Boolean
    Private mEscriptNotAllowed As Boolean
    Private mEscriptUploadMHR As Boolean
    Private mEscriptTokenDefault As Enumerations.EscriptTokenDesc
    Private mCervicalNotReq As Boolean
    Private mCervicalTestDate As Nullable(Of Date)

    ''' <summary>
    ''' Each assignment goes through its property setter. Because the backing fields are still
    ''' Nothing, the rAddr, mAddr and ctcDet setters call makeDirty, and the HealthFunds setter
    ''' calls it unconditionally. ctcDet's setter also marks the new ContactDetails itself dirty.
    ''' </summary>
    Public Sub New()
        rAddr = New Address
        mAddr = New Address
        ctcDet = New ContactDetails
        HealthFunds = New PatientHealthFundCollection
    End Sub

    ''' <summary>
    ''' The base is constructed with the id before the child objects are created through their
    ''' setters, so the same dirty marking as the parameterless constructor happens after the base
    ''' exists.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        MyBase.New(id)
        rAddr = New Address
        mAddr = New Address
        ctcDet = New ContactDetails
        HealthFunds = New PatientHealthFundCollection
    End Sub

    ''' <summary>
    ''' Compared with &lt;&gt; rather than a case-insensitive StrComp, and stored as given. A change
    ''' of letter case alone therefore counts as a change and marks the object dirty.
    ''' </summary>
    Public Property RefferedBy() As String
        Get
            Return m_RefferedBy
        End Get
        Set(ByVal Value As String)
            If Value <> m_RefferedBy Then
                m_RefferedBy = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is replaced when it differs, but makeDirty is not called, so isDirty does not
    ''' reflect a change here.
    ''' </summary>
    Public Property PCEHRStatus() As PatientPCEHRStatus
        Get
            Return m_PCEHRStatus
        End Get
        Set(ByVal Value As PatientPCEHRStatus)
            If Value <> m_PCEHRStatus Then
                m_PCEHRStatus = Value

            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain assignment with no comparison and no makeDirty call, so this flag never affects
    ''' isDirty.
    ''' </summary>
    Public Property IHIPendingAlert() As Boolean
        Get
            Return m_IHIPendingAlert
        End Get
        Set(ByVal Value As Boolean)
            m_IHIPendingAlert = Value
        End Set
    End Property

    ''' <summary>
    ''' Exact &lt;&gt; comparison with no upper-casing. The IHI number is kept exactly as supplied.
    ''' </summary>
    Public Property IHINumber() As String
        Get
            Return m_IHINumber
        End Get
        Set(ByVal Value As String)
            If Value <> m_IHINumber Then
                m_IHINumber = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property IHINumberStatus() As String
        Get
            Return m_IHINumberStatus
        End Get
        Set(ByVal Value As String)
            If Value <> m_IHINumberStatus Then
                m_IHINumberStatus = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property IHIRecordStatus() As String
        Get
            Return m_IHIRecordStatus
        End Get
        Set(ByVal Value As String)
            If m_IHIRecordStatus <> Value Then
                m_IHIRecordStatus = Value
                makeDirty()
            End If


        End Set
    End Property

    ''' <summary>
    ''' Assigned without a comparison or a makeDirty call, so changing it leaves isDirty untouched.
    ''' </summary>
    Public Property IHIDBNumber() As String
        Get
            Return m_IHIDBNumber
        End Get
        Set(ByVal Value As String)
            m_IHIDBNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' The HasValue check makes a switch between Nothing and any date count as a change. For
    ''' example, a current value of Nothing and a new value of Date.MinValue differ in HasValue and
    ''' so mark dirty, even though both GetValueOrDefault results are Date.MinValue.
    ''' </summary>
    Public Property IHILastUpdate() As Nullable(Of Date)
        Get
            Return m_IHILastUpdate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Value.HasValue <> m_IHILastUpdate.HasValue OrElse Value.GetValueOrDefault <> m_IHILastUpdate.GetValueOrDefault Then
                m_IHILastUpdate = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same nullable comparison as IHILastUpdate: a change in presence or in the date itself calls
    ''' makeDirty.
    ''' </summary>
    Public Property IHILastCheck() As Nullable(Of Date)
        Get
            Return m_IHILastCheck
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Value.HasValue <> m_IHILastCheck.HasValue OrElse Value.GetValueOrDefault <> m_IHILastCheck.GetValueOrDefault Then
                m_IHILastCheck = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property DisallowSMS() As Boolean
        Get
            Return m_DisallowSMS
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_DisallowSMS Then
                m_DisallowSMS = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property PatientRegisteredForCTG() As Boolean
        Get
            Return m_PatientRegisteredForCTG
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_PatientRegisteredForCTG Then
                m_PatientRegisteredForCTG = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Alias names are stored as given, with no case folding and no dirty marking, so a save that
    ''' depends on isDirty will not pick up an alias-only change.
    ''' </summary>
    Public Property PatientAliasFirstName() As String
        Get
            Return _AliasFirstName
        End Get
        Set(ByVal value As String)
            _AliasFirstName = value
        End Set
    End Property

    Public Property PatientAliasFamilyName() As String
        Get
            Return _AliasFamilyName
        End Get
        Set(ByVal value As String)
            _AliasFamilyName = value
        End Set
    End Property

    ''' <summary>
    ''' Private, so it is reachable only through an IPatient reference. Reads go through the
    ''' inherited FirstName, while writes go straight to name.firstName, and this setter does not
    ''' call makeDirty.
    ''' </summary>
    Private Property PatientFirstName() As String Implements IPatient.PatientFirstName
        Get
            Return MyBase.FirstName
        End Get
        Set(ByVal value As String)
            Me.name.firstName = value
        End Set
    End Property

    Private Property PatientLastName() As String Implements IPatient.PatientLastName
        Get
            Return MyBase.LastName
        End Get
        Set(ByVal Value As String)
            Me.name.lastName = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps the interface's card number onto the inherited medicare member, in both directions.
    ''' </summary>
    Private Property PatientMedicareCardNum() As String Implements IPatient.PatientMedicareCardNum
        Get
            Return Me.medicare
        End Get
        Set(ByVal Value As String)
            Me.medicare = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps the interface's reference number onto the inherited medicareExt member.
    ''' </summary>
    Private Property PatientReferenceNum() As String Implements IPatient.PatientReferenceNum
        Get
            Return Me.medicareExt
        End Get
        Set(ByVal Value As String)
            Me.medicareExt = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps the interface's date of birth onto the inherited DOB member.
    ''' </summary>
    Private Property PatientDateOfBirth() As Date Implements IPatient.PatientDateOfBirth
        Get
            Return Me.DOB
        End Get
        Set(ByVal value As Date)
            Me.DOB = value
        End Set
    End Property

    ''' <summary>
    ''' Typical string setter. StrComp with CompareMethod.Text ignores case, and only a real
    ''' difference stores the upper-cased value and marks dirty. For example, if the current value
    ''' is "ABC", setting "abc" does nothing, while setting "abd" stores "ABD". StrComp treats
    ''' Nothing as an empty string, so setting "" on an unset field leaves it as Nothing.
    ''' </summary>
    Public Property CommunityCode() As String
        Get
            Return m_CommunityCode
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, CommunityCode, CompareMethod.Text) <> 0 Then
                m_CommunityCode = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same case-insensitive compare and upper-case store as CommunityCode.
    ''' </summary>
    Public Property ProviderChildID() As String
        Get
            Return m_ProviderChildID
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, ProviderChildID, CompareMethod.Text) <> 0 Then
                m_ProviderChildID = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of the two flags that ATSIIndicator combines.
    ''' </summary>
    Public Property IsAboriginal() As Boolean
        Get
            Return m_IsAboriginal
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_IsAboriginal Then
                m_IsAboriginal = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The other flag read by ATSIIndicator, together with IsAboriginal.
    ''' </summary>
    Public Property IsTSI() As Boolean
        Get
            Return m_Istsi
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_Istsi Then
                m_Istsi = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Derived on every read rather than stored. If either IsAboriginal or IsTSI is True, it
    ''' returns the first constant. For example, IsAboriginal False with IsTSI True still yields
    ''' OF_ABORIGINAL_OR_TORRES_STRAIT_ISLANDER_DECENT. Only when both flags are False does it
    ''' return the other constant.
    ''' </summary>
    Public ReadOnly Property ATSIIndicator() As String
        Get
            If IsAboriginal OrElse IsTSI Then
                Return OF_ABORIGINAL_OR_TORRES_STRAIT_ISLANDER_DECENT
            Else
                Return NOT_OF_ABORIGINAL_OF_TORRES_STRAIT_ISLANDER_DECENT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Date fields default to Date.MinValue. Assigning Date.MinValue to an unset field is seen as
    ''' no change and does not mark dirty.
    ''' </summary>
    Public Property HepBBirthDoseDate() As Date
        Get
            Return m_HepBBDate
        End Get
        Set(ByVal Value As Date)
            If Value <> HepBBirthDoseDate Then
                m_HepBBDate = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive compare with an upper-cased store, so values such as "y" and "Y" are
    ''' treated as equal.
    ''' </summary>
    Public Property HepBBIndicator() As String
        Get
            Return m_HepBBInd
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, HepBBIndicator, CompareMethod.Text) <> 0 Then
                m_HepBBInd = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Medicare status text follows the same rule: a case-only change is ignored, and stored
    ''' text is upper case.
    ''' </summary>
    Public Property MedicareStatusDesc() As String
        Get
            Return m_MedStatusDesc
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, MedicareStatusDesc, CompareMethod.Text) <> 0 Then
                m_MedStatusDesc = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exact Date comparison; a change of time of day alone also counts as a change.
    ''' </summary>
    Public Property MedicareUpdateDate() As Date
        Get
            Return m_MedUpdDate
        End Get
        Set(ByVal Value As Date)
            If Value <> MedicareUpdateDate Then
                m_MedUpdDate = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property MedicareIsSuccessful() As Boolean
        Get
            Return m_MedIsSucc
        End Get
        Set(ByVal Value As Boolean)
            If Value <> MedicareIsSuccessful Then
                m_MedIsSucc = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Excluded from serialization. The setter marks dirty on every assignment, even when the same
    ''' collection instance is assigned again. isDirty and clearDirty do not look inside this
    ''' collection, so edits to its contents are not reported through this object.
    ''' </summary>
    <IgnoreDataMember()> _
    Public Property HealthFunds() As PatientHealthFundCollection
        Get
            Return m_HealthFunds
        End Get
        Set(ByVal Value As PatientHealthFundCollection)
            m_HealthFunds = Value
            makeDirty()
        End Set
    End Property

    ''' <summary>
    ''' Compared and stored exactly; a change calls makeDirty.
    ''' </summary>
    Public Property NotATSI() As Boolean
        Get
            Return mNotATSI
        End Get
        Set(ByVal Value As Boolean)
            If mNotATSI <> Value Then
                mNotATSI = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property EscriptNotAllowed() As Boolean
        Get
            Return mEscriptNotAllowed
        End Get
        Set(ByVal Value As Boolean)
            If mEscriptNotAllowed <> Value Then
                mEscriptNotAllowed = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property EscriptUploadMHR() As Boolean
        Get
            Return mEscriptUploadMHR
        End Get
        Set(ByVal Value As Boolean)
            If mEscriptUploadMHR <> Value Then
                mEscriptUploadMHR = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The enum value is compared directly, and only a different member marks dirty.
    ''' </summary>
    Public Property EscriptTokenDefault() As Enumerations.EscriptTokenDesc
        Get
            Return mEscriptTokenDefault
        End Get
        Set(ByVal Value As Enumerations.EscriptTokenDesc)
            If mEscriptTokenDefault <> Value Then
                mEscriptTokenDefault = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property CervicalNotReq() As Boolean
        Get
            Return mCervicalNotReq
        End Get
        Set(ByVal Value As Boolean)
            If mCervicalNotReq <> Value Then
                mCervicalNotReq = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only GetValueOrDefault is compared, so Nothing and Date.MinValue count as equal here. For
    ''' example, if the current value is Nothing, setting Date.MinValue keeps the field as Nothing
    ''' and does not mark dirty. Any other date is stored.
    ''' </summary>
    Public Property CervicalTestDate() As Nullable(Of Date)
        Get
            Return mCervicalTestDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If mCervicalTestDate.GetValueOrDefault <> Value.GetValueOrDefault Then
                mCervicalTestDate = Value
                makeDirty()
            End If
        End Set
    End Property


    ''' <summary>
    ''' A reading of 0 or below counts as no weight recorded, so an unset field (0) gives False.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property HasWt() As Boolean
        Get
            Return LastWt > 0
        End Get
    End Property

    ''' <summary>
    ''' Same rule as HasWt, applied to LastHt.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property HasHt() As Boolean
        Get
            Return LastHt > 0
        End Get
    End Property

    ''' <summary>
    ''' Plain integer store with no dirty marking. It is excluded from serialization, so the value
    ''' does not survive a serialization round trip.
    ''' </summary>
    <IgnoreDataMember()> Public Property LastWt() As Integer
        Get
            Return _lastwt
        End Get
        Set(ByVal value As Integer)
            _lastwt = value
        End Set
    End Property

    <IgnoreDataMember()> Public Property LastHt() As Integer
        Get
            Return _lastht
        End Get
        Set(ByVal value As Integer)
            _lastht = value
        End Set
    End Property

    ''' <summary>
    ''' Built by concatName on each read. It is excluded from serialization because it is derived
    ''' rather than stored.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property FullName() As String
        Get
            Return concatName()
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base property with this class's own field, which starts True.
    ''' </summary>
    Public Overrides Property IsNew() As Boolean
        Get
            Return m_isNew
        End Get
        Set(ByVal Value As Boolean)
            m_isNew = Value
        End Set
    End Property

    ''' <summary>
    ''' Checks are made in order and stop at the first dirty one: base, then ctcDet, then rAddr,
    ''' then mAddr. HealthFunds is not consulted. A NullReferenceException is thrown if any of the
    ''' three child objects has been set to Nothing.
    ''' </summary>
    <IgnoreDataMember()> Public Overrides ReadOnly Property isDirty() As Boolean
        Get
            ' Return True if and only if the object or one of its contained objects
            ' is dirty
            If MyBase.isDirty Then Return True
            If ctcDet.isDirty Then Return True
            If rAddr.isDirty Then Return True
            If mAddr.isDirty Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stored with change tracking only. The read-only address properties choose between mAddr and
    ''' rAddr by mAddr.addr1 and do not consult this flag.
    ''' </summary>
    Public Property isAddrEqual() As Boolean
        Get
            Return m_isAddrEqual
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_isAddrEqual Then
                m_isAddrEqual = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses reference identity, so reassigning the same instance is a no-op, while a different
    ''' instance with equal contents still marks dirty. The incoming Address is not itself marked
    ''' dirty, unlike ctcDet. Nothing is accepted here but would make isDirty and clearDirty throw.
    ''' </summary>
    Public Property rAddr() As Address
        Get
            Return m_rAddr
        End Get
        Set(ByVal Value As Address)
            If Value Is rAddr Then Exit Property
            m_rAddr = Value
            makeDirty()
        End Set
    End Property

    ''' <summary>
    ''' Same identity check and dirty rule as rAddr. This is the address that the read-only address
    ''' properties try first.
    ''' </summary>
    Public Property mAddr() As Address
        Get
            Return m_mAddr
        End Get
        Set(ByVal Value As Address)
            If Value Is mAddr Then Exit Property
            m_mAddr = Value
            makeDirty()
        End Set
    End Property

    ''' <summary>
    ''' After replacing the field, it marks the incoming ContactDetails dirty as well as this
    ''' object. isDirty therefore reports True through ctcDet until clearDirty runs. Assigning
    ''' Nothing stores it and then throws at the makeDirty call on the new value.
    ''' </summary>
    Public Property ctcDet() As ContactDetails
        Get
            Return m_ctcDet
        End Get
        Set(ByVal Value As ContactDetails)
            If Value Is ctcDet Then Exit Property
            m_ctcDet = Value
            m_ctcDet.makeDirty()
            makeDirty()
        End Set
    End Property

    ''' <summary>
    ''' The blood group uses the common rule: a case-insensitive change check and an upper-cased
    ''' store.
    ''' </summary>
    Public Property bldGrp() As String
        Get
            Return m_bldGrp
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, bldGrp, CompareMethod.Text) <> 0 Then
                m_bldGrp = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property maritalStatus() As String
        Get
            Return m_maritalStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, maritalStatus, CompareMethod.Text) <> 0 Then
                m_maritalStatus = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property occupation() As String
        Get
            Return m_occupation
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, occupation, CompareMethod.Text) <> 0 Then
                m_occupation = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property regDate() As Date
        Get
            Return m_regDate
        End Get
        Set(ByVal Value As Date)
            If Value <> regDate Then
                m_regDate = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exact Date comparison against the current first-visit date.
    ''' </summary>
    Public Property firstVisit() As Date
        Get
            Return m_firstVisit
        End Get
        Set(ByVal Value As Date)
            If Value <> firstVisit Then
                m_firstVisit = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared case-insensitively but stored as given, without upper-casing. If the current value
    ''' is "Abc", setting "ABC" is ignored and the original casing stays.
    ''' </summary>
    Public Property crLt() As String
        Get
            Return m_crLt
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, crLt, CompareMethod.Text) <> 0 Then
                m_crLt = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The comment text is upper-cased on store, so any mixed-case input is lost. A case-only edit
    ''' is ignored altogether.
    ''' </summary>
    Public Property comment() As String
        Get
            Return m_comment
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, comment, CompareMethod.Text) <> 0 Then
                m_comment = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property prefDoc() As String
        Get
            Return m_prefDoc
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, prefDoc, CompareMethod.Text) <> 0 Then
                m_prefDoc = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only a real change from the current flag marks dirty.
    ''' </summary>
    Public Property familyHead() As Boolean
        Get
            Return m_familyHead
        End Get
        Set(ByVal Value As Boolean)
            If Value <> familyHead Then
                m_familyHead = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property religion() As String
        Get
            Return m_religion
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, religion, CompareMethod.Text) <> 0 Then
                m_religion = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property ethnicity() As String
        Get
            Return m_ethnicity
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, ethnicity, CompareMethod.Text) <> 0 Then
                m_ethnicity = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property smoking() As String
        Get
            Return m_smoking
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, smoking, CompareMethod.Text) <> 0 Then
                m_smoking = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property drinking() As String
        Get
            Return m_drinking
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, drinking, CompareMethod.Text) <> 0 Then
                m_drinking = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property pensionStat() As String
        Get
            Return m_pensionStat
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, pensionStat, CompareMethod.Text) <> 0 Then
                m_pensionStat = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the field starts at SELF, assigning SELF in any letter case to a new instance does
    ''' not mark dirty.
    ''' </summary>
    Public Property billingStat() As String
        Get
            Return m_billingStat
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, billingStat, CompareMethod.Text) <> 0 Then
                m_billingStat = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like crLt, it is compared without regard to case but stored in the caller's casing.
    ''' </summary>
    Public Property crHistory() As String
        Get
            Return m_crHistory
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, crHistory, CompareMethod.Text) <> 0 Then
                m_crHistory = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_pensionNo and paired with PensionNoExpiry. It is upper-cased on store, and a
    ''' case-only change is ignored.
    ''' </summary>
    Public Property EntitlementId() As String
        Get
            Return m_pensionNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, EntitlementId, CompareMethod.Text) <> 0 Then
                m_pensionNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each expiry date is compared exactly against its own field, and only a difference marks
    ''' dirty.
    ''' </summary>
    Public Property PensionNoExpiry() As Date
        Get
            Return m_pensionNoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_pensionNoExpiry <> Value Then
                m_pensionNoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DVA number follows the upper-case rule and is paired with DVANoExpiry.
    ''' </summary>
    Public Property DVANo() As String
        Get
            Return m_DVANo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, DVANo, CompareMethod.Text) <> 0 Then
                m_DVANo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property DVANoExpiry() As Date
        Get
            Return m_DVANoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_DVANoExpiry <> Value Then
                m_DVANoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property SafetyNetNo() As String
        Get
            Return m_safetyNetNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, SafetyNetNo, CompareMethod.Text) <> 0 Then
                m_safetyNetNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backs m_safetyNetNoExpiry, the expiry paired with SafetyNetNo.
    ''' </summary>
    Public Property SafetyNoExpiry() As Date
        Get
            Return m_safetyNetNoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_safetyNetNoExpiry <> Value Then
                m_safetyNetNoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property


    Public Property HospitalURNo() As String
        Get
            Return m_hosURNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, HospitalURNo, CompareMethod.Text) <> 0 Then
                m_hosURNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backs m_hosURNoExpiry, the expiry paired with HospitalURNo.
    ''' </summary>
    Public Property HopitalURNoExpiry() As Date
        Get
            Return m_hosURNoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_hosURNoExpiry <> Value Then
                m_hosURNoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property WorkCoverNo() As String
        Get
            Return m_workCoverNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, WorkCoverNo, CompareMethod.Text) <> 0 Then
                m_workCoverNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property WorkCoverNoExpiry() As Date
        Get
            Return m_workCoverNoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_workCoverNoExpiry <> Value Then
                m_workCoverNoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property AustCardNo() As String
        Get
            Return m_AustCardNo
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, AustCardNo, CompareMethod.Text) <> 0 Then
                m_AustCardNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property AustCardNoExpiry() As Date
        Get
            Return m_AustCardNoExpiry
        End Get
        Set(ByVal Value As Date)
            If m_AustCardNoExpiry <> Value Then
                m_AustCardNoExpiry = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer id, compared exactly; it starts at 0.
    ''' </summary>
    Public Property RegisteredByID() As Integer
        Get
            Return m_patRegByID
        End Get
        Set(ByVal Value As Integer)
            If Value <> RegisteredByID Then
                m_patRegByID = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The RegisteredBy name parts are each compared case-insensitively and stored upper case,
    ''' independently of RegisteredByID.
    ''' </summary>
    Public Property RegisteredByTitle() As String
        Get
            Return m_patRegByTitle
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, RegisteredByTitle, CompareMethod.Text) <> 0 Then
                m_patRegByTitle = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property RegisteredByLName() As String
        Get
            Return m_patRegByLName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, RegisteredByLName, CompareMethod.Text) <> 0 Then
                m_patRegByLName = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property RegisteredByFName() As String
        Get
            Return m_patRegByFName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, RegisteredByFName, CompareMethod.Text) <> 0 Then
                m_patRegByFName = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property RegisteredByMName() As String
        Get
            Return m_patRegByMName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, RegisteredByMName, CompareMethod.Text) <> 0 Then
                m_patRegByMName = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property HabitID() As Integer
        Get
            Return m_patHabitID
        End Get
        Set(ByVal Value As Integer)
            If Value <> HabitID Then
                m_patHabitID = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property OccupationNotes() As String
        Get
            Return m_OccNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, OccupationNotes, CompareMethod.Text) <> 0 Then
                m_OccNotes = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares against the field rather than the property getter, which gives the same result: a
    ''' case-insensitive check and an upper-cased store.
    ''' </summary>
    Public Property SkillLevel() As String
        Get
            Return m_SkillLevel
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_SkillLevel, CompareMethod.Text) <> 0 Then
                m_SkillLevel = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property Household() As String
        Get
            Return m_Household
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_Household, CompareMethod.Text) <> 0 Then
                m_Household = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property Marital() As String
        Get
            Return m_Marital
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_Marital, CompareMethod.Text) <> 0 Then
                m_Marital = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property Employment() As String
        Get
            Return m_Employment
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_Employment, CompareMethod.Text) <> 0 Then
                m_Employment = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property Family() As String
        Get
            Return m_Family
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_Family, CompareMethod.Text) <> 0 Then
                m_Family = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property Dwelling() As String
        Get
            Return m_Dwelling
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_Dwelling, CompareMethod.Text) <> 0 Then
                m_Dwelling = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Social notes are upper-cased on store like the other history text.
    ''' </summary>
    Public Property SocialNotes() As String
        Get
            Return m_SocialNotes
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, SocialNotes, CompareMethod.Text) <> 0 Then
                m_SocialNotes = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No comparison: every assignment marks dirty, even when the value is unchanged.
    ''' </summary>
    Public Property NoAllergy() As Boolean
        Get
            Return m_NoAllergy
        End Get
        Set(ByVal Value As Boolean)
            m_NoAllergy = Value
            makeDirty()
        End Set
    End Property


    ''' <summary>
    ''' Same unconditional dirty marking as NoAllergy.
    ''' </summary>
    Public Property NoMedHistory() As Boolean
        Get
            Return m_NoMedHistory
        End Get
        Set(ByVal Value As Boolean)
            m_NoMedHistory = Value
            makeDirty()
        End Set
    End Property

    Public Property NoFamHistory() As Boolean
        Get
            Return m_NoFamHistory
        End Get
        Set(ByVal Value As Boolean)
            m_NoFamHistory = Value
            makeDirty()
        End Set
    End Property

    ''' <summary>
    ''' Backs m_EliteStortsPerson; only a real change marks dirty.
    ''' </summary>
    Public Property EliteSportsPerson() As Boolean
        Get
            Return m_EliteStortsPerson
        End Get
        Set(ByVal Value As Boolean)
            If m_EliteStortsPerson <> Value Then
                m_EliteStortsPerson = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared case-insensitively but stored exactly as given, not upper-cased.
    ''' </summary>
    Public Property Sexuality() As String
        Get
            Return m_Sexuality
        End Get
        Set(ByVal Value As String)
            If StrComp(m_Sexuality, Value, CompareMethod.Text) <> 0 Then
                m_Sexuality = Value
                makeDirty()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Plain store with no makeDirty call, so this flag does not affect isDirty.
    ''' </summary>
    Public Property IsPregnant() As Boolean
        Get
            Return m_IsPregnant
        End Get
        Set(ByVal Value As Boolean)
            m_IsPregnant = Value

        End Set
    End Property

    ''' <summary>
    ''' Only a real change from the current value marks dirty.
    ''' </summary>
    Public Property IsAdopted() As Boolean
        Get
            Return m_IsAdopted
        End Get
        Set(ByVal Value As Boolean)
            If (Value <> m_IsAdopted) Then
                m_IsAdopted = Value
                makeDirty()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive change check with the value kept as supplied.
    ''' </summary>
    Public Property GPMET() As String
        Get
            Return m_GPMET
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_GPMET, CompareMethod.Text) <> 0 Then
                m_GPMET = Value
                makeDirty()
            End If
        End Set

    End Property

    ''' <summary>
    ''' Declared As String over a Boolean field. VB converts the Boolean to "True" or "False" on
    ''' read and converts the incoming text to Boolean on write, and there is no dirty marking.
    ''' </summary>
    Public Property ExcludeFromClinicalSearch() As String
        Get
            Return m_ExcludeFromClinicalSearch
        End Get
        Set(ByVal Value As String)
            m_ExcludeFromClinicalSearch = Value

        End Set
    End Property

    ''' <summary>
    ''' Clears the base flag and then each child object, in the same set that isDirty checks.
    ''' HealthFunds is not cleared. All three children must be non-null or a NullReferenceException
    ''' is thrown.
    ''' </summary>
    Public Overrides Sub clearDirty()
        ' Clear the modification status flag on all subordinate objects.

        MyBase.clearDirty()
        rAddr.clearDirty()
        mAddr.clearDirty()
        ctcDet.clearDirty()
    End Sub


    ''' <summary>
    ''' mAddr is chosen when its addr1 is non-blank after Trim; a Nothing addr1 counts as blank.
    ''' Otherwise rAddr is used, and the result is Nothing only when both addresses are Nothing. For
    ''' example, mAddr.addr1 "  " with rAddr.suburb "X" returns "X".
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property PatientAddressSuburb() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.suburb
                End If
            End If
            If Not (rAddr Is Nothing) Then
                Return rAddr.suburb
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same selection as PatientAddressSuburb, so callers get line one and suburb from the same
    ''' address.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property Addr1() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.addr1
                End If
            End If

            If Not (rAddr Is Nothing) Then
                Return rAddr.addr1
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The choice is keyed on addr1, not addr2. If mAddr.addr1 has text and mAddr.addr2 is blank,
    ''' this returns the blank mAddr.addr2 rather than rAddr's second line.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property Addr2() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.addr2
                End If
            End If

            If Not (rAddr Is Nothing) Then
                Return rAddr.addr2
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The postcode comes from whichever address the addr1 rule selects, even if that address's
    ''' pCode is empty.
    ''' </summary>
    <IgnoreDataMember()> Public ReadOnly Property PatientAddressPostcode() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.pCode
                End If
            End If
            If Not (rAddr Is Nothing) Then
                Return rAddr.pCode
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Overloads re-declares Gender over the inherited sex member. Reads and writes pass straight
    ''' through with no case folding or dirty marking here.
    ''' </summary>
    Public Overloads Property Gender() As String
        Get
            Return MyBase.sex
        End Get
        Set(ByVal value As String)
            MyBase.sex = value
        End Set
    End Property
    ''' <summary>
    ''' Writes go directly to name.middleInitial, and this setter does not call makeDirty.
    ''' </summary>
    Public Property PatientSecondInitial() As String
        Get
            Return Me.name.middleInitial
        End Get
        Set(ByVal Value As String)
            Me.name.middleInitial = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same mAddr-then-rAddr choice as the other address properties, so state and postcode
    ''' come from the same address.
    ''' </summary>
    ReadOnly Property State() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.state
                End If
            End If
            If Not (rAddr Is Nothing) Then
                Return rAddr.state
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Country follows the same addr1-based choice, and returns Nothing when both addresses are
    ''' Nothing.
    ''' </summary>
    ReadOnly Property Country() As String
        Get
            If Not mAddr Is Nothing Then
                If Trim(mAddr.addr1) <> "" Then
                    Return mAddr.country
                End If
            End If
            If Not (rAddr Is Nothing) Then
                Return rAddr.country
            End If
            Return Nothing
        End Get
    End Property


End Class
