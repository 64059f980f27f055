Imports Xunit

' IHIRules.CheckSearch: whether an IHI found by a search is stored, and the message shown.
Public Class IHIRulesTests

    ''' <summary>
    ''' The one number the checks accept; the two refused numbers differ from it only in the last
    ''' digit and only in the first six digits.
    ''' </summary>
    Private Const ValidIHI As String = "8003601234567894"

    <Theory>
    <InlineData(ValidIHI, "Verified", "Active", True, "The IHI was found and verified.")>
    <InlineData(ValidIHI, "Unverified", "Active", True, "The IHI was found but its record is unverified: do not use it in clinical documents until it is verified.")>
    <InlineData(ValidIHI, "Verified", "Deceased", True, "The IHI was found and verified; its status is deceased.")>
    <InlineData("", "Verified", "Active", False, "No IHI was found for this patient.")>
    <InlineData("8003601234567895", "Verified", "Active", False, "The IHI returned (8003601234567895) is not a valid IHI number.")>
    <InlineData("1234561234567894", "Verified", "Active", False, "The IHI returned (1234561234567894) is not a valid IHI number.")>
    <InlineData(ValidIHI, "Verified", "Resolved", False, "The IHI found is resolved and cannot be used; search again for the patient's current IHI.")>
    Public Sub AFoundIHIIsStoredOnlyWhenValidAndCurrentWithTheMessageShown(ByVal ihi As String, ByVal record As String, ByVal status As String, ByVal stored As Boolean, ByVal message As String)
        ' Empty search criteria are passed, so only the number, record and status decide the
        ' result: a valid number is stored whether verified, unverified or deceased, and not when
        ' resolved.
        Dim r As IHISearchCheckResult = IHIRules.CheckSearch(New IHISearchCriteria, ihi, record, status)
        Assert.Equal(stored, r.UpdateIHI)
        Assert.Equal(message, r.Message)
    End Sub
End Class
