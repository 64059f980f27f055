''' <summary>
''' Holds one default dose as three free-text values: dosage, frequency and instruction.
''' MedicationDBLayer.getDefaultDose fills it from a database row and saveDefaultDose writes its
''' values back; the class itself checks nothing.
''' </summary>
Public Class DefaultDose
    Private mDosage As String
    Private mFrequency As String
    Private mInstruction As String
    Public Property Dosage() As String
        Get
            Return mDosage
        End Get
        Set(ByVal Value As String)
            mDosage = Value
        End Set
    End Property
    Public Property Frequency() As String
        Get
            Return mFrequency
        End Get
        Set(ByVal Value As String)
            mFrequency = Value
        End Set
    End Property
    Public Property Instruction() As String
        Get
            Return mInstruction
        End Get
        Set(ByVal Value As String)
            mInstruction = Value
        End Set
    End Property
End Class
