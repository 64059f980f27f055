''' <summary>
''' Supplies text for habit-related template fields during a merge. GetText loads the patient habit
''' once, from the PATIENT_S_A_HABIT_ID of the first record that has one, and reuses it until reset
''' clears it. The field's display name, compared case-insensitively, picks which habit value is
''' returned.
''' </summary>
Public Class TobAlcoMerger
    Implements IComplexFieldMerger
    Private mHabit As PatientHabit
    ''This routine reset the record 
    Public Sub reset()
        ' Must be called before merging another patient; otherwise GetText keeps returning the
        ' cached habit.
        mHabit = Nothing
    End Sub

    ''' <summary>
    ''' Returns "" for a Nothing record, a null habit ID or an unknown field name. Once a habit is
    ''' loaded, field must not be Nothing.
    ''' </summary>
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, _
                          Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim buf As String = ""
        If Not (rec Is Nothing) Then
            'get the recordId
            'the record id is taken from the first time
            If mHabit Is Nothing Then
                If (Not IsDBNull(rec.Item("PATIENT_S_A_HABIT_ID"))) Then _
                    mHabit = PatientHabitDBLayer.getPatientHabitById(CType(rec.Item("PATIENT_S_A_HABIT_ID"), Integer))
            End If
            If (Not mHabit Is Nothing) Then
                Select Case UCase(field.DisplayName)
                    Case "ALCOHOL"

                        Return mHabit.AlcoholConsumption

                    Case "SMOKING"
                        ' A daily count above zero is joined with the habit and frequency by
                        ' spaces: "Smoker", 10 and "daily" give "Smoker 10 daily".
                        If mHabit.SmokingNoInDay > 0 Then
                            Return mHabit.SmokingHabit & " " & mHabit.SmokingNoInDay & " " & mHabit.SmokingFreq
                        Else
                            Return mHabit.SmokingHabit
                        End If


                    Case "SMOKING QUITTING STAGE"
                        Return mHabit.SmokingAssessmentStg


                    Case "SUBSTANCE"
                        Return mHabit.SubstanceAbuse

                End Select

            End If

        End If
        Return buf
    End Function
End Class
