''' <summary>
''' Drug-interaction view of a product: its formulation, the generics with their interaction
''' classes (IADatas), and its interactions with another product. Medication, CurrentMedication and
''' PrescriptionItem reach theirs through IAObject.getIInteraction.
''' </summary>
Public Interface IInteraction
    ReadOnly Property FormulationID() As Integer
    ReadOnly Property IADatas() As IADatas
    Function GetInteractions(ByVal I2 As IInteraction) As MIMSInteractions
End Interface
