''' <summary>
''' Which record a RecordID of a letter points at; the field mergers pick the IDs they read by it.
''' </summary>
Public Enum RecordIdType
    PatientId
    AddressId
    AppointmentId
    DoctorID
    ImmunID
    RecallId
    ReferralAddress
End Enum
