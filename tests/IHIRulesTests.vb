Imports Xunit

' IHIRules.CheckSearch: whether an IHI found by a search is stored, and the message shown.
Public Class IHIRulesTests

    Private Const ValidIHI As String = "8003601234567894"

    <Fact>
    Public Sub ActiveVerifiedIHIIsStored()
        Dim r As IHISearchCheckResult = IHIRules.CheckSearch(New IHISearchCriteria, ValidIHI, "Verified", "Active")
        Assert.True(r.UpdateIHI)
        Assert.Equal("The IHI was found and verified.", r.Message)
    End Sub

    <Fact>
    Public Sub MalformedMissingAndResolvedAreNotStored()
        Assert.False(IHIRules.CheckSearch(New IHISearchCriteria, "", "Verified", "Active").UpdateIHI)
        Assert.False(IHIRules.CheckSearch(New IHISearchCriteria, "8003601234567895", "Verified", "Active").UpdateIHI)
        Assert.False(IHIRules.CheckSearch(New IHISearchCriteria, "1234561234567894", "Verified", "Active").UpdateIHI)
        Dim r As IHISearchCheckResult = IHIRules.CheckSearch(New IHISearchCriteria, ValidIHI, "Verified", "Resolved")
        Assert.False(r.UpdateIHI)
        Assert.Contains("resolved", r.Message)
    End Sub

    <Fact>
    Public Sub UnverifiedIHIIsStoredWithWarning()
        Dim r As IHISearchCheckResult = IHIRules.CheckSearch(New IHISearchCriteria, ValidIHI, "Unverified", "Active")
        Assert.True(r.UpdateIHI)
        Assert.Contains("unverified", r.Message)
        Assert.True(IHIRules.CheckSearch(New IHISearchCriteria, ValidIHI, "Verified", "Deceased").UpdateIHI)
    End Sub
End Class
