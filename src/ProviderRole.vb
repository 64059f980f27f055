' Enumerates thirteen provider roles, valued from zero (Anesthetist) to twelve
' (AttendingPhysician) in declaration order.
Imports System
Imports System.Xml.Serialization

Public Enum ProviderRole
    Anesthetist
    LabTech
    NurseLPN
    NurseRN
    PhysicalTherapist
    OccupationalTherapist
    SpecialistPsychologist
    CounselingPsychologist
    SocialWorker
    CaseManager
    SpecialistPhysician
    PrimaryCarePhysician
    AttendingPhysician
End Enum
