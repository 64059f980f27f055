' Enumerates four contact kinds: phone and pager, each with an optional variant.
Imports System
Imports System.Xml.Serialization
Imports GPC.ExceptionHandler
Imports HomeCare.CourseOfCare

Public Enum ContactType
    Phone
    Pager
    OptionalTel
    OptionalPager
End Enum
