' Lists the three kinds of agency service as a plain enumeration.
Imports System
Imports System.Xml.Serialization

Public Enum AgencyServiceType
    AgencyAccredited
    PrivDutySkilled
    PrivDutyCregiver
End Enum
