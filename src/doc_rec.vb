''' <summary>
''' Enums for document events, template field data types, database column types, AND/OR association
''' and HL7 letter kinds, each numbered from 0 in declaration order.
''' </summary>
Public Enum DocumentEventType
    DocAdded
    DocChanged
    DocAddedSeen
    DocDeleted
    DocSeen
End Enum

Public Enum FieldDataType
    Character
    CharacterMultiLine
    Number
    DateLong
    DateShort
    List
    YesNo
    Time
    ListMulti
End Enum

Public Enum DBDataType
    ''' <summary>
    ''' None is 0, the default for an unassigned DBDataType.
    ''' </summary>
    None
    Character
    Int
    Number
    DBDate
    DBDateTime
    DBTime
    CharBool
    Bool
    Complex
End Enum

Public Enum Association
    AAnd
    AOr
End Enum

Public Enum HL7LetterType
    NotLetter
    Referral
    DischargeSummary
    Other
End Enum
