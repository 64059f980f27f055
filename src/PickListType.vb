''' <summary>
''' Which pick list a PICKLIST row belongs to; stored as its number in PICKLIST_NO.
''' </summary>
Public Enum PickListType
    None = 0
    DocumentType = 1
    PatientTitle = 2
    Warninig = 3
    Reminder = 4
    ReferralType = 5
End Enum
