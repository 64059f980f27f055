''' <summary>
''' Section of a shared health summary that a SharedHealthSummaryItem belongs to; written to and
''' read from the item's XML as its number.
''' </summary>
Public Enum SharedHealthItemType
    Allergy
    Medication
    MedicalHistory
    Immunisation
End Enum
