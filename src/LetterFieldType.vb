''' <summary>
''' Kind of a letter template field. Normal, UserDefinedNotSelected, Counter and Summary become
''' plain text fields; UserDefined, Measurement and SummaryLink become hypertext links whose target
''' carries their settings (TemplateField.GetField).
''' </summary>
Public Enum LetterFieldType
    Normal
    UserDefinedNotSelected
    Counter
    Summary
    UserDefined
    Measurement
    SummaryLink
End Enum
