''' <summary>
''' Assigns each form or window of the application a fixed integer key, running from 0 to 83 with no
''' gaps or repeats. Every value is explicit, so a new form needs 84 or another unused number.
''' Giving two members the same number would make those keys compare equal and become
''' indistinguishable once converted to an integer.
''' </summary>
Public Enum FormsKey
    ''' <summary>
    ''' StaffForm is 0, so an unassigned FormsKey reads as StaffForm.
    ''' </summary>
    StaffForm = 0
    PatientForm = 1
    AppForm = 2
    AddPrItemForm = 3
    AgencyForm = 4
    PatientSearchForm = 5
    AgencySearch = 6
    Legend = 7
    AllergyForm = 8
    BillAR = 9
    Backup = 10
    AppointmentSearch = 11
    Form2 = 12
    BillForm = 13
    BillOutstanding = 14
    BillReport = 15
    BillSearch = 16
    ChangePass = 17
    Correspondence = 18
    Immunisation = 19
    Recall = 20
    DupStaff = 21
    FamilySearch = 22
    Icons = 23
    Intray = 24
    Inventory = 25
    InventorySearch = 26
    LoginCreate = 27
    LoginList = 28
    LoginUpdate = 29
    MD2 = 30
    MedicalHistory = 31
    PastRequests = 32
    Pathology = 33
    PathologyFavorites = 34
    PathologyFavList = 35
    PathologySearch = 36
    Payment = 37
    PaymentBreakUp = 38
    PaymentSearch = 39
    Practice = 40
    PracticeRoom = 41
    PracticeSearch = 42
    Preferences = 43
    PrescAuthority = 44
    ReplyMessage = 45
    Restore = 46
    Retrieve = 47
    Send = 48
    Service = 49
    ServiceSearch = 50
    Sent = 51
    StaffSearch = 52
    AdvancedSearch = 53
    ClinicalProfile1 = 54
    ClinicalProfile2 = 55
    AllergySearchForm = 56
    FamilyHistory = 57
    Radiology = 58
    RadiologySearch = 59
    RadiologyFavorites = 60
    ''' <summary>
    ''' EncounterMain and EncounterMain2 are separate keys, 61 and 62.
    ''' </summary>
    EncounterMain = 61
    EncounterMain2 = 62
    FollowUpTray = 63
    ViewPathologyResult = 64
    MIMSLookup = 65
    PathRequest = 66
    AutoTemplateList = 67
    TaskManager = 68
    RecallManager = 69
    MailMergeCriteria = 70
    Task = 71
    Contacts = 72
    OutstandingClaims = 73
    AllStoredClaim = 74
    PatientWarning = 75
    PatientReminder = 76
    MDIParent = 77
    DVAAlliedBillItem = 78
    DVAAlliedBill = 79
    PCEHRViewDoc = 80
    PCEHRSHS = 81
    EmailContacts = 82
    UserPreferences = 83
End Enum
