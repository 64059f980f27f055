''' <summary>
''' Casing applied to a merged letter field (TemplateField.Casing, MdlLetter.ConvertCasing).
''' </summary>
Public Enum LetterCasing
    nOCaSing
    lower
    UPPER
    Title
    Sentence
End Enum
