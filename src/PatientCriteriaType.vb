''' <summary>
''' Which patient detail a PatientSearchCriteria tests: the age in whole years (from PATIENT_DOB)
''' or the sex (PATIENT_SEX).
''' </summary>
Public Enum PatientCriteriaType
    Age
    Sex
End Enum
