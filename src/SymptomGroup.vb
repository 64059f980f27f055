''' <summary>
''' Body-system group of a symptom, an examination finding or a measurement. The values are single
''' bits, so a group test such as (item.SymptomGroup And grp) = grp in EncSymptoms and
''' PatientMeasures matches every item that carries all the bits of grp.
''' </summary>
<Flags()> _
Public Enum SymptomGroup
    CNS = 1
    CVS = 2
    ENT = 4
    Eye = 8
    GIT = 16
    GU = 32
    RS = 64
    Skin = 128
    Breasts = 256
    Lymph_Nodes = 512
    MentalHealth = 1024
    Measurement = 2048
End Enum
