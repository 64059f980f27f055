''' <summary>
''' Kind of script a prescription is printed on (Prescription.PrescType). PrescriptionSession puts
''' each item on a prescription of its own kind.
''' </summary>
Public Enum PrescriptionTypes
    Normal
    PBS
    RPBS
    Authority
    S8
End Enum

''' <summary>
''' Supplementary flags of a product (PrescriptionDBLayer.GetFlag ORs one bit per flag row).
''' </summary>
<Flags()> _
Public Enum RxFlags
    None = 0
    S8 = 1
    LEMI = 2
    LMBC = 4
    S4B = 8
    NSWS4D = 16
    TASS4D = 32
End Enum
