''' <summary>
''' The patient's standing with the national shared health record, stored as its number in
''' PATIENT.PCEHR_STATUS.
''' </summary>
Public Enum PatientPCEHRStatus
    NotChecked = 0
    Registered = 1
    NotRegistered = 2
End Enum
