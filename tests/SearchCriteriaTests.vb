Imports Xunit
Imports AllDataObjects

' The clinical search's patient criteria: an age turns into date-of-birth limits, and the saved
' form of a search, once SavedClinicalSearch.ParseSavedQry has filled its date tokens, asks the
' same as the condition built for running now.
Public Class SearchCriteriaTests

    <Fact>
    Public Sub AgeBetweenBecomesBirthDateLimitsAndTheSavedQueryParsesToTheSame()
        Dim crit As SearchCriteria = SearchCriteriaFactory.MakePatientSearchCriteria(PatientCriteriaType.Age, "Age", "Between", False, "20", "30")
        Dim upper As String = Today.AddYears(-20).ToString("yyyy\/MM\/dd")
        Dim lower As String = Today.AddYears(-31).ToString("yyyy\/MM\/dd")
        Assert.Equal("(PATIENT_DOB <= '" & upper & "' and PATIENT_DOB > '" & lower & "')", crit.GetSql())

        Dim list As New ArrayList From {crit}
        Dim saved As New SavedClinicalSearch
        saved.Query = SavedClinicalSearch.GetSavedClinicalSearchQuery(list, False)
        Assert.DoesNotContain("'" & upper & "'", saved.Query)
        Assert.Equal("select * from patient where 1=1  and " & crit.GetSql(), SavedClinicalSearch.ParseSavedQry(saved))
    End Sub

    <Fact>
    Public Sub NegatedAgeOfAtLeastZeroSavesTodayAsItsLimit()
        Dim crit As SearchCriteria = SearchCriteriaFactory.MakePatientSearchCriteria(PatientCriteriaType.Age, "Age", ">=", True, "0", "")
        Dim saved As New SavedClinicalSearch
        saved.Query = "select * from patient where 1=1  and " & crit.GetSaveSql()
        Assert.Equal("not (PATIENT_DOB <= '" & Today.ToString("yyyy\/MM\/dd") & "')", crit.GetSql())
        Assert.Equal("select * from patient where 1=1  and " & crit.GetSql(), SavedClinicalSearch.ParseSavedQry(saved))
    End Sub
End Class
