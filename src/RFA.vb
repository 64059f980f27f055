' Declares RFA, seventeen named values whose integers run from zero to sixteen (so one is 0), and
' seven RFADescriptor kinds.
Imports System
Imports System.Xml.Serialization

Public Enum RFA
    one
    two
    three
    four
    five
    six
    seven
    eight
    nine
    ten
    eleven
    twelve
    thirteen
    fourteen
    fifteen
    sixteen
    seventeen
End Enum

Public Enum RFADescriptor
    PlacementAgency
    CaseMgrNurse
    PrivateDutyCaregiver
    Telehome
    Respite
    ChildCareSpecialNeeds
    AAPATC
End Enum
