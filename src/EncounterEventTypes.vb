''' <summary>
''' What happened to a vaccine during an encounter (EncImmu.Type); EncounterTextManager lists each
''' kind under its own heading. Sibling of DocumentEventType.
''' </summary>
Public Enum VaccinationEventType
    PlanAdded
    VaccineAdded
    VaccineCompleted
    VaccineDeleted
End Enum

''' <summary>
''' What happened to a drug during an encounter (EncRx.Type); EncounterTextManager lists each kind
''' under its own heading. Sibling of DocumentEventType.
''' </summary>
Public Enum PrescriptionEventType
    DrugAdded
    DrugChanged
    DrugDeleted
    PrescriptionPrinted
    Repeated
End Enum

''' <summary>
''' How a problem of an encounter is coded (ProblemItem.Type). Only coded problems are printed in
''' the note's problem list.
''' </summary>
Public Enum ProblemItemType
    FreeText
    ICPCCoded
    DocleCoded
End Enum
