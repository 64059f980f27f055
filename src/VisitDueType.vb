''' <summary>
''' Unit of a template visit's VisitDue count (VISIT_TEMPLATE.VST_VISIT_DUE_TYPE).
''' </summary>
Public Enum VisitDueType
    Days = 0
    Weeks = 1
    Months = 2
    Years = 3
End Enum
