''' <summary>
''' Kind of a past-history entry (MedicalHistory.HistoryType, EncICPCTerm.HistoryType). It is stored
''' in MEDICAL_HISTORY_TYPE as its number written as text; type '5' is the non-medical history that
''' MedicalHistoryDBLayer.getMedHistByPatient leaves out when asked to.
''' </summary>
Public Enum MedicalHistoryType
    None = 0
    NonMedical = 5
End Enum

Public Module modPCEHR
    ''' <summary>
    ''' Turns the stored text back into the type: a number gives that value, an enum name (any
    ''' case) gives that member, and blank or anything else gives None.
    ''' </summary>
    Public Function StringToMedicalHistoryType(ByVal str As String) As MedicalHistoryType
        Dim i As Integer
        If Trim(str) = "" Then Return MedicalHistoryType.None
        If Integer.TryParse(Trim(str), i) Then Return CType(i, MedicalHistoryType)
        Try
            Return CType([Enum].Parse(GetType(MedicalHistoryType), Trim(str), True), MedicalHistoryType)
        Catch ex As ArgumentException
            Return MedicalHistoryType.None
        End Try
    End Function
End Module
