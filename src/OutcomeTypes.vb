''' <summary>
''' How a pregnancy ended (Obstetric.OutcomeType); stored in POBS_OUTCOME_TYPE as 'P', 'M' or 'T'.
''' </summary>
Public Enum OutcomeTypes
    Para
    Miscarriage
    Termination
End Enum
