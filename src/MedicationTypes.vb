''' <summary>
''' Whether a drug was chosen as a branded product or as a generic molecule (EncRx, Medication,
''' PrescriptionItem, CurrentMedication). The same code counts as a different drug in each form.
''' </summary>
Public Enum MedType
    Product = 0
    Molecule = 1
End Enum

''' <summary>
''' PBS listing of a prescription item, as a set of flags: modDeclare.GetPBSType builds it from the
''' listing text (e.g. "PBS/RPBS AUTHORITY" gives PBS Or RPBS Or Authority), ConvertPBSTypeToDB
''' stores its number and convertDBToPBSType reads it back; None is stored as null.
''' </summary>
<Flags()> _
Public Enum PrescriptionItemPBSType
    None = 0
    PBS = 1
    RPBS = 2
    Authority = 4
    Restricted = 8
    Section100 = 16
    StreamLineAuthority = 32
    [Private] = 64
End Enum
