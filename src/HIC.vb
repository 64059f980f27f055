' Enumerations for IHI search modes, PCEHR logging, PCEHR existence and access states, and claim
' types. Each is numbered implicitly from 0 in declaration order, so reordering members changes
' their integers.
Imports GPC.HIC.Interfaces
Imports System.Security.Cryptography

Public Enum IHISearchType
    IHINumber
    MedicareNumber
    DVANumber
    BasicSearch

End Enum

Public Enum EPCEHRLogType
    None
    SharedHealthSummary
End Enum

Public Enum EDoesPCEHRExist
    None
    No
    YesWithoutPassword
    YesWithPassword
    Granted
    OperationCannotComplete
    NoIHI
End Enum

Public Enum EPClaimType
    None
    PCI
    PCSF
End Enum
