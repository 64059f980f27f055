' Enumerates five vendor rate types, numbered from zero in declaration order.
Imports System
Imports System.Xml.Serialization
Imports GPC.ExceptionHandler
Imports HomeCare.CourseOfCare

Public Enum VendorRateTypeHCIC
    CMW
    RN
    LPN
    PT_Full
    OT_Full
End Enum
