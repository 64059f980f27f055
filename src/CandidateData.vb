' Declares three plain enumerations, each numbered from zero in declaration order, so reordering
' members changes their integers.
Imports System
Imports System.Xml.Serialization

Public Enum CandidateCapacityType
        acctHealth
        acctFinancial
        acctOther
        advdHealth
        advdOther
End Enum

Public Enum OrgType
        Large
        Medium
        Small
End Enum

Public Enum ProfOrgType
        mgp
        mip
        mpp
        nak
End Enum
