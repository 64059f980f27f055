''' <summary>
''' Unit of a relative date range of a clinical-search criterion ("in the last n days/months").
''' GetSaveSql writes the value into the saved query as "{n|unit}" and SavedClinicalSearch.ReplaceDays
''' reads 1 as days and 2 as months, so the numbers must stay as they are.
''' </summary>
Public Enum LastDateType
    None = 0
    Days = 1
    Months = 2
End Enum
