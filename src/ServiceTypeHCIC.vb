' Enumerates seven service types, with integers following declaration order from zero for AAPATC.
Imports System
Imports System.Xml.Serialization
Imports GPC.ExceptionHandler
Imports HomeCare.CourseOfCare

Public Enum ServiceTypeHCIC
    AAPATC
    CaseMangementNurse
    PrivateDutyCaregiver
    Placement
    ChildCareSpecialNeeds
    Respite
    OutReachTelehealth
End Enum
