''' <summary>
''' Small enums for check, bill item cost, allergy and code types, each numbered from 0 in
''' declaration order.
''' </summary>
Public Enum CheckType
    Common
    BB
    DVA
End Enum

Public Enum BillItemCostsType
    Service
End Enum

Public Enum AllergyType
    None
    ProductLine
    Molecule
    SubstanceClass
End Enum

Public Enum CodeType
    Docle
    MBS
End Enum
