''' <summary>
''' Clinical-search criterion on the patient's own details (PatientCriteriaType): the age in whole
''' years, compared with CompareType ("=", "&lt;&gt;", "&gt;", "&gt;=", "&lt;", "&lt;=" or "Between",
''' which also takes Value2), or the sex, compared with Value1. The condition works on the PATIENT
''' row itself, so it needs no sub-query. Ages turn into date-of-birth limits: now against today's
''' date, in the saved form against "{n|2}" tokens (n months before the day the search runs).
''' </summary>
Public Class PatientSearchCriteria
    Inherits SearchCriteria

    Public Sub New()
        MyBase.New()
        Me.CriteriaType = "PATIENT"
    End Sub

    Public Overrides Function GetSql() As String
        Return BuildSql(False)
    End Function

    Public Overrides Function GetSaveSql() As String
        Return BuildSql(True)
    End Function

    ''' <summary>
    ''' Not wraps the whole test in NOT ( ... ); an unknown compare type gives Nothing, like the
    ''' other criteria give when they have nothing to test.
    ''' </summary>
    Private Function BuildSql(ByVal forSave As Boolean) As String
        Dim SQL As String = Nothing
        Select Case Me.PatientCriteriaType
            Case PatientCriteriaType.Sex
                SQL = "PATIENT_SEX = '" & Replace(Trim(Me.Value1), "'", "''") & "'"
            Case PatientCriteriaType.Age
                Dim a1 As Integer = CInt(Val(Me.Value1))
                Dim a2 As Integer = CInt(Val(Me.Value2))
                Select Case Trim(UCase(Me.CompareType))
                    Case "=", ""
                        SQL = AgeAtLeast(a1, forSave) & " and " & AgeAtMost(a1, forSave)
                    Case "<>"
                        SQL = "not (" & AgeAtLeast(a1, forSave) & " and " & AgeAtMost(a1, forSave) & ")"
                    Case ">"
                        SQL = AgeAtLeast(a1 + 1, forSave)
                    Case ">="
                        SQL = AgeAtLeast(a1, forSave)
                    Case "<"
                        SQL = AgeAtMost(a1 - 1, forSave)
                    Case "<="
                        SQL = AgeAtMost(a1, forSave)
                    Case "BETWEEN"
                        SQL = AgeAtLeast(a1, forSave) & " and " & AgeAtMost(a2, forSave)
                End Select
        End Select
        If SQL Is Nothing Then Return Nothing
        If Me.Not Then
            Return "not (" & SQL & ")"
        End If
        Return "(" & SQL & ")"
    End Function

    ''' <summary>
    ''' Age of at least y years: born on or before today y years ago.
    ''' </summary>
    Private Shared Function AgeAtLeast(ByVal y As Integer, ByVal forSave As Boolean) As String
        Return "PATIENT_DOB <= " & YearsBack(y, forSave)
    End Function

    ''' <summary>
    ''' Age of at most y years: born after today y + 1 years ago.
    ''' </summary>
    Private Shared Function AgeAtMost(ByVal y As Integer, ByVal forSave As Boolean) As String
        Return "PATIENT_DOB > " & YearsBack(y + 1, forSave)
    End Function

    ''' <summary>
    ''' Today y years back as a quoted date, or for the saved form the token SavedClinicalSearch.ParseSavedQry
    ''' turns into that date when the search runs ({TODAY} for 0 years, which ReplaceDays cannot read).
    ''' </summary>
    Private Shared Function YearsBack(ByVal y As Integer, ByVal forSave As Boolean) As String
        If y < 0 Then y = 0
        If forSave Then
            If y = 0 Then Return "{TODAY}"
            Return "{" & (y * 12) & "|" & CInt(LastDateType.Months) & "}"
        End If
        Return "'" & Today.AddYears(-y).ToString("yyyy\/MM\/dd") & "'"
    End Function
End Class
