''' <summary>
''' Holds the editable detail record for one patient on top of PatientTemp, and records changes by
''' calling makeDirty from most setters. Most string setters compare case-insensitively with StrComp
''' and store the upper-cased value, so an edit that changes only letter case leaves both the value
''' and the dirty state as they were. Each constructor creates two Address instances and one
''' ContactDetails instance. isDirty and clearDirty walk the base record and then these three
''' children, so all three must stay non-Nothing. ATSIIndicator and FullName are worked out on each
''' read rather than stored. A small separate class at the end tracks one smoking-habit string with
''' its own dirty flag.
''' </summary>
Public Class PatientDetailsTemp
    Inherits PatientTemp

    ''' <summary>
    ''' ATSIIndicator returns this text when IsAboriginal or IsTSI is True. It returns the constant
    ''' below only when both are False, so these two strings are the only values it can give.
    ''' </summary>
    Public Const OF_ABORIGINAL_OR_TORRES_STRAIT_ISLANDER_DECENT As String = "ABORIGINAL OR TORRES STRAIT ISLANDER DECENT"
    Public Const NOT_OF_ABORIGINAL_OF_TORRES_STRAIT_ISLANDER_DECENT As String = "NOT OF ABORIGINAL OF TORRES STRAIT ISLANDER DECENT"

    ''' <summary>
    ''' Both Address fields are filled by each constructor. isDirty and clearDirty read them with no
    ''' Nothing check.
    ''' </summary>
    Dim m_rAddr As Address, m_mAddr As Address
    ''' <summary>
    ''' Created in each constructor. isDirty and clearDirty use it directly, and the ctcDet setter
    ''' marks any replacement dirty.
    ''' </summary>
    Dim m_ctcDet As ContactDetails

    Dim m_bldGrp As String
    Dim m_maritalStatus As String
    Dim m_occupation As String
    Dim m_regDate As Date
    Dim m_firstVisit As Date
    Dim m_crLt As String
    Dim m_comment As String
    Dim m_prefDoc As String
    Dim m_familyHead As Boolean
    Dim m_religion As String
    Dim m_ethnicity As String
    Dim m_smoking As String
    Dim m_drinking As String
    Dim m_pensionStat As String
    ''' <summary>
    ''' Starts at the SELF value, so a new patient has a billing status before any assignment. The
    ''' setter replaces it only with an upper-cased value that differs when case is ignored.
    ''' </summary>
    Dim m_billingStat As String = SELF
    Dim m_crHistory As String
    Dim m_isAddrEqual As Boolean
    ''' <summary>
    ''' Starts True for every instance, including one built with an id. Only the IsNew setter
    ''' changes it, and that setter does not call makeDirty.
    ''' </summary>
    Dim m_isNew As Boolean = True

    Dim m_pensionNo As String
    Dim m_DVANo As String
    Dim m_safetyNetNo As String
    Dim m_hosURNo As String
    Dim m_workCoverNo As String
    Dim m_AustCardNo As String

    Dim m_patRegByID As Integer
    Dim m_patRegByTitle, m_patRegByLName, m_patRegByFName, m_patRegByMName As String
    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0. Assigning -1 again leaves the object
    ''' untouched, and any other value calls makeDirty.
    ''' </summary>
    Dim m_patHabitID As Integer = -1

    Dim m_OccNotes As String
    Dim m_SocialNotes As String
    Dim m_NoAllergy As Boolean = False
    Dim m_EliteStortsPerson As Boolean = False
    Dim m_Sexuality As String
    Dim m_IsPregnant As Boolean
    Dim m_NoMedHistory As Boolean = False
    Dim m_NoFamHistory As Boolean = False
    Dim m_IsAdopted As Boolean = False
    Dim m_GPMET As String

    Dim m_CommunityCode As String
    Dim m_ProviderChildID As String

    '2009-5-13 CustomField Management Development 
    Dim m_ATSIIndicator As String
    Dim m_HepBBDate As Date
    Dim m_HepBBInd As String
    Dim m_MedUpdDate As Date
    Dim m_MedStatusDesc As String
    Dim m_MedIsSucc As Boolean = False

    '04-08-2010
    Dim m_HealthFunds As PatientHealthFundCollection
    ''' <summary>
    ''' These two flags are the only inputs to ATSIIndicator. Both start False, so a new patient
    ''' reports the "not of" constant until one of them is set.
    ''' </summary>
    Private m_IsAboriginal As Boolean = False
    Private m_Istsi As Boolean = False

    ''' <summary>
    ''' We use this new field to replace BillingStatus
    ''' to fit the ATSI definition
    ''' </summary>
    Public Property CommunityCode() As String
        Get
            Return m_CommunityCode
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case, so with "ABC" stored, assigning "abc"
            ' changes nothing. A value that really differs is stored upper-cased: "x12" becomes
            ' "X12", and then makeDirty is called.
            If StrComp(Value, CommunityCode, CompareMethod.Text) <> 0 Then
                m_CommunityCode = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Provider in which the child is enrolled in
    ''' </summary>
    Public Property ProviderChildID() As String
        Get
            Return m_ProviderChildID
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive change check as CommunityCode. The stored ID is always
            ' upper-cased, so code matching it elsewhere should compare without regard to case.
            If StrComp(Value, ProviderChildID, CompareMethod.Text) <> 0 Then
                m_ProviderChildID = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates if patient is aboriginal
    ''' </summary>
    Public Property IsAboriginal() As Boolean
        Get
            Return m_IsAboriginal
        End Get
        Set(ByVal Value As Boolean)
            ' makeDirty runs only on a real change between False and True. ATSIIndicator reads
            ' this flag on every call, so a change shows up there at once.
            If Value <> m_IsAboriginal Then
                m_IsAboriginal = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates if patient is TSI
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
    ''' Represents whether a person is of decent 
    ''' </summary>
    ''' <remarks>Readonly property</remarks>
    Public ReadOnly Property ATSIIndicator() As String
        Get
            ' Worked case: IsAboriginal False and IsTSI True gives the first constant, and so do
            ' both True. Nothing is cached, so the result always follows the current flags.
            If IsAboriginal OrElse IsTSI Then
                Return OF_ABORIGINAL_OR_TORRES_STRAIT_ISLANDER_DECENT
            Else
                Return NOT_OF_ABORIGINAL_OF_TORRES_STRAIT_ISLANDER_DECENT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Represents the Date that a person was getting Hep B Vaccination 
    ''' </summary>
    Public Property HepBBirthDoseDate() As DateTime
        Get
            Return m_HepBBDate
        End Get
        Set(ByVal Value As DateTime)
            ' The comparison reads through the getter. An unassigned date holds the Date default,
            ' so assigning that same default does not call makeDirty.
            If Value <> HepBBirthDoseDate Then
                m_HepBBDate = Value
                MakeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Represents whether the person has been
    ''' given Hep B Vaccination before
    ''' </summary>
    Public Property HepBBIndicator() As String
        Get
            Return m_HepBBInd
        End Get
        Set(ByVal Value As String)
            ' Stored upper-cased after a case-insensitive compare, like the other indicator-style
            ' strings.
            If StrComp(Value, HepBBIndicator, CompareMethod.Text) <> 0 Then
                m_HepBBInd = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Represents the medicare status 
    ''' </summary>
    Public Property MedicareStatusDesc() As String
        Get
            Return m_MedStatusDesc
        End Get
        Set(ByVal Value As String)
            ' A status differing only in case from the stored one is treated as unchanged, and the
            ' stored text keeps its earlier form.
            If StrComp(Value, MedicareStatusDesc, CompareMethod.Text) <> 0 Then
                m_MedStatusDesc = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Represent the latest date the medicare
    ''' number is updated
    ''' </summary>
    Public Property MedicareUpdateDate() As DateTime
        Get
            Return m_MedUpdDate
        End Get
        Set(ByVal Value As DateTime)
            ' A plain Date comparison: assigning the same moment twice calls makeDirty only the
            ' first time.
            If Value <> MedicareUpdateDate Then
                m_MedUpdDate = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Represent whether the Medicare Enquiry
    ''' the latest check is successful or not
    ''' </summary>
    ''' <remarks>
    ''' Possible causes of not Successful outcome could be 
    ''' network connection failed, server down etc
    ''' </remarks>
    Public Property MedicareIsSuccessful() As Boolean
        Get
            Return m_MedIsSucc
        End Get
        Set(ByVal Value As Boolean)
            ' makeDirty is called only on a real change. False is both the initial value and the
            ' Boolean default.
            If Value <> MedicareIsSuccessful Then
                m_MedIsSucc = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property HealthFunds() As PatientHealthFundCollection
        Get
            Return m_HealthFunds
        End Get
        Set(ByVal Value As PatientHealthFundCollection)
            ' There is no change check here, so reassigning the same collection still calls
            ' makeDirty. isDirty does not look inside the collection, so edits to its contents are
            ' not reported through this object.
            m_HealthFunds = Value
            makeDirty()
        End Set
    End Property

    Public ReadOnly Property HasWt() As Boolean
        Get
            ' Zero or a negative value counts as no weight recorded. For example, LastWt = 0 gives
            ' False and 72 gives True.
            Return Me.LastWt > 0
        End Get
    End Property

    Public ReadOnly Property HasHt() As Boolean
        Get
            ' Same rule as HasWt, applied to LastHt.
            Return Me.LastHt > 0
        End Get
    End Property

    Private _lastwt As Integer

    ''' <summary>
    ''' The LastWt and LastHt setters never call makeDirty, so changing either leaves the dirty
    ''' state as it was.
    ''' </summary>
    Public Property LastWt() As Integer
        Get
            Return _lastwt
        End Get
        Set(ByVal Value As Integer)
            _lastwt = Value
        End Set
    End Property

    Private _lastht As Integer

    Public Property LastHt() As Integer
        Get
            Return _lastht
        End Get
        Set(ByVal Value As Integer)
            _lastht = Value
        End Set
    End Property

    Public ReadOnly Property FullName() As String
        Get
            ' Built by concatName on every read. Nothing is cached, so it always reflects the
            ' current name fields.
            Return concatName()
        End Get
    End Property

    ''' <summary>
    ''' Replaces the base flag with the local m_isNew. Setting it does not call makeDirty, so
    ''' changing it leaves isDirty as it was.
    ''' </summary>
    Public Overrides Property IsNew() As Boolean
        Get
            Return m_isNew
        End Get

        Set(ByVal Value As Boolean)
            m_isNew = Value
        End Set
    End Property


    Public Overrides ReadOnly Property isDirty() As Boolean
        Get
            ' Checks the base record first, then the contact details, then both addresses, and
            ' returns True at the first dirty part. The child checks need ctcDet, rAddr and mAddr
            ' to be non-Nothing, which both constructors ensure.
            If MyBase.isDirty Then Return True
            If ctcDet.isDirty Then Return True
            If rAddr.isDirty OrElse mAddr.isDirty Then Return True
            Return False
        End Get
    End Property

    Public Property isAddrEqual() As Boolean
        Get
            Return m_isAddrEqual
        End Get

        Set(ByVal Value As Boolean)
            ' makeDirty is called only when the flag actually flips.
            If Value <> m_isAddrEqual Then
                m_isAddrEqual = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property rAddr() As Address
        Get
            Return m_rAddr
        End Get

        Set(ByVal Value As Address)
            ' Compares references, not contents. Assigning a different Address with identical
            ' values still calls makeDirty. Edits made to the current instance's own fields are
            ' seen only through rAddr.isDirty inside isDirty.
            If Value IsNot rAddr Then
                m_rAddr = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property mAddr() As Address
        Get
            Return m_mAddr
        End Get

        Set(ByVal Value As Address)
            ' Same reference check as rAddr. isDirty and clearDirty use the stored instance with
            ' no Nothing check, so assign a real Address.
            If Value IsNot mAddr Then
                m_mAddr = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property ctcDet() As ContactDetails
        Get
            Return m_ctcDet
        End Get

        Set(ByVal Value As ContactDetails)
            If Value IsNot ctcDet Then
                m_ctcDet = Value
                ' Marks the incoming contact details dirty as well as this object, so the
                ' replacement counts as changed through ctcDet.isDirty too. This line dereferences
                ' Value, so a Nothing argument cannot be stored.
                m_ctcDet.makeDirty()
                Me.makeDirty()
            End If
        End Set
    End Property

    Public Property bldGrp() As String
        Get
            Return m_bldGrp
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, bldGrp, CompareMethod.Text) <> 0 Then
                ' With "A+" stored, assigning "a+" is no change. Assigning "o-" stores "O-" and
                ' calls makeDirty.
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
            ' makeDirty is called only when the registration date actually differs.
            If Value <> regDate Then
                m_regDate = Value
                makeDirty()
            End If
        End Set
    End Property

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


    Public Property crLt() As String
        Get
            Return m_crLt
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, crLt, CompareMethod.Text) <> 0 Then
                ' Unlike most string setters, the value keeps its original case while the
                ' comparison still ignores case. With "Abc" stored, assigning "ABC" keeps "Abc"
                ' and calls nothing.
                m_crLt = Value
                makeDirty()
            End If
        End Set
    End Property

    '--- Property::comment 

    Public Property comment() As String
        Get
            Return m_comment
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, comment, CompareMethod.Text) <> 0 Then
                ' Free text is upper-cased on store, so the original mixed case of the comment is
                ' not kept.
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


    Public Property familyHead() As Boolean
        Get
            Return m_familyHead
        End Get

        Set(ByVal Value As Boolean)
            ' makeDirty is called only when the flag actually flips.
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

    Public Property billingStat() As String
        Get
            Return m_billingStat
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, billingStat, CompareMethod.Text) <> 0 Then
                ' Overwrites the SELF default only with a value that differs when case is ignored.
                ' The stored value is always upper-cased.
                m_billingStat = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    Public Property crHistory() As String
        Get
            Return m_crHistory
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, crHistory, CompareMethod.Text) <> 0 Then
                ' Keeps the original case, as crLt does. A change that affects only case is not
                ' stored.
                m_crHistory = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used to save the pension card number if patient has it
    ''' </summary>
    ''' <value>String represent the card number</value>
    Public Property PensionNo() As String
        Get
            Return m_pensionNo
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, PensionNo, CompareMethod.Text) <> 0 Then
                ' Card numbers are upper-cased on store, for example "ab123" becomes "AB123".
                ' Re-entering it in lower case is then treated as unchanged.
                m_pensionNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used to save the DVA card number if patient has it
    ''' </summary>
    ''' <value>String represent the card number</value>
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


    ''' <summary>
    ''' Used to save the SafetyNet card number if patient has it
    ''' </summary>
    ''' <value>String represent the card number</value>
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
    ''' Used to save the Hospital URNo 
    ''' </summary>
    ''' <value>String represent the card number</value>
    Public Property HospitalURNo() As String
        Get
            Return m_hosURNo
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, HospitalURNo, CompareMethod.Text) <> 0 Then
                ' Same case-insensitive check and upper-casing as the other card numbers.
                m_hosURNo = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Used to save the WorkCover Card No if patient has it
    ''' </summary>
    ''' <value>String represent the card number</value>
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

    ''' <summary>
    ''' Used to save the AustCard number if patient has it
    ''' </summary>
    ''' <value>String represent the card number</value>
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

    Public Property RegisteredByID() As Integer
        Get
            Return m_patRegByID
        End Get

        Set(ByVal Value As Integer)
            ' A plain integer comparison. The initial value is 0 until an ID is assigned.
            If Value <> RegisteredByID Then
                m_patRegByID = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property RegisteredByTitle() As String
        Get
            Return m_patRegByTitle
        End Get

        Set(ByVal Value As String)
            If StrComp(Value, RegisteredByTitle, CompareMethod.Text) <> 0 Then
                ' The RegisteredBy name parts follow the same upper-case rule. Each one is
                ' compared and stored on its own.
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
            ' Comparing against the current value means that re-assigning -1 to a new instance
            ' does not call makeDirty.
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
                ' Notes are upper-cased on store like the other free-text fields.
                m_OccNotes = UCase(Value)
                makeDirty()
            End If
        End Set
    End Property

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

    Public Property NoAllergy() As Boolean
        Get
            Return m_NoAllergy
        End Get
        Set(ByVal Value As Boolean)
            ' There is no change check, so every assignment calls makeDirty, even setting False
            ' when it is already False. NoMedHistory and NoFamHistory below behave the same way.
            m_NoAllergy = Value
            makeDirty()
        End Set
    End Property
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

    Public Property EliteSportsPerson() As Boolean
        Get
            Return m_EliteStortsPerson
        End Get
        Set(ByVal Value As Boolean)
            ' makeDirty is called only on a real change, unlike the three flags above.
            If m_EliteStortsPerson <> Value Then
                m_EliteStortsPerson = Value
                makeDirty()
            End If
        End Set
    End Property

    Public Property Sexuality() As String
        Get
            Return m_Sexuality
        End Get
        Set(ByVal Value As String)
            ' The operand order does not matter for StrComp equality. The value is stored in its
            ' original case, so a change that affects only case is ignored.
            If StrComp(m_Sexuality, Value, CompareMethod.Text) <> 0 Then
                m_Sexuality = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property IsPregnant() As Boolean
        Get
            Return m_IsPregnant
        End Get
        Set(ByVal Value As Boolean)
            ' This setter has no change check and does not call makeDirty, so assigning it leaves
            ' isDirty as it was.
            m_IsPregnant = Value
        End Set
    End Property
    Public Property IsAdopted() As Boolean
        Get
            Return m_IsAdopted
        End Get
        Set(ByVal Value As Boolean)
            ' makeDirty is called only when the flag actually flips.
            If Value <> m_IsAdopted Then
                m_IsAdopted = Value
                makeDirty()
            End If
        End Set
    End Property
    Public Property GPMET() As String
        Get
            Return m_GPMET
        End Get
        Set(ByVal Value As String)
            ' Kept in its original case. Comparing against the field rather than the getter gives
            ' the same result here.
            If StrComp(Value, m_GPMET, CompareMethod.Text) <> 0 Then
                m_GPMET = Value
                makeDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears the base state, then both addresses and the contact details, which are the same parts
    ''' isDirty inspects. HealthFunds is not touched.
    ''' </summary>
    Public Overrides Sub clearDirty()
        MyBase.clearDirty()

        rAddr.clearDirty()
        mAddr.clearDirty()
        ctcDet.clearDirty()
    End Sub


    ''' <summary>
    ''' Children are assigned through their property setters. Each assignment therefore calls
    ''' makeDirty, and ctcDet also marks the new ContactDetails dirty. A fresh instance starts with
    ''' those calls already made, and clearDirty resets them after stored values are loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The children must exist before isDirty or clearDirty is used. Both constructors create
        ' them before returning.
        rAddr = New Address
        mAddr = New Address
        ctcDet = New ContactDetails
        Me.HealthFunds = New PatientHealthFundCollection
    End Sub

    ''' <summary>
    ''' Same construction as the parameterless form, with the id passed to PatientTemp first.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        MyBase.New(id)

        rAddr = New Address
        mAddr = New Address
        ctcDet = New ContactDetails
        Me.HealthFunds = New PatientHealthFundCollection
    End Sub
End Class

''' <summary>
''' Keeps one smoking-habit string and a flag that becomes True the first time the value changes,
''' ignoring case. No member of this class resets the flag.
''' </summary>
Public Class PatientDeviceInfo
    Private mvarSmokingHabit As String      'local copy
    Private mvarIsDirty As Boolean
    Public Property SmokingHabit() As String
        Get
            SmokingHabit = mvarSmokingHabit
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            If StrComp(mvarSmokingHabit, Value, CompareMethod.Text) <> 0 Then
                ' Stored as given, not upper-cased. For example, with "NEVER" stored, assigning
                ' "Never" is treated as no change and the stored text stays "NEVER".
                mvarSmokingHabit = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' Starts False and reports whether SmokingHabit has ever changed.
            IsDirty = mvarIsDirty
        End Get
    End Property
End Class
