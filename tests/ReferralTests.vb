Imports Xunit
Imports AllDataObjects
Imports HWSCommon

' Which referral still covers today (Referral.IsCurrent), the rule
' ReferralDBLayer.GetLastValidReferralByPatientID picks the referral for a bill or letter by.
Public Class ReferralTests

    ''' <summary>
    ''' Each row gives the period type, whether the referral came from a GP, the stated months, the
    ''' issue date's offset in months from today, and the IsCurrent value the row expects. A
    ''' Standard GP referral is expected current at 11 months but not at 13. A non-GP one is
    ''' expected current at 2 months but not at 4. A six-month NonStandard one is expected current
    ''' at 5 but not at 7. An Indefinite one is expected current at 120 months back, but not when
    ''' issued a month ahead.
    ''' </summary>
    <Theory>
    <InlineData(Enums.ReferralPeriodType.Standard, True, 0, -11, True)>
    <InlineData(Enums.ReferralPeriodType.Standard, True, 0, -13, False)>
    <InlineData(Enums.ReferralPeriodType.Standard, False, 0, -2, True)>
    <InlineData(Enums.ReferralPeriodType.Standard, False, 0, -4, False)>
    <InlineData(Enums.ReferralPeriodType.NonStandard, True, 6, -5, True)>
    <InlineData(Enums.ReferralPeriodType.NonStandard, True, 6, -7, False)>
    <InlineData(Enums.ReferralPeriodType.Indefinite, False, 0, -120, True)>
    <InlineData(Enums.ReferralPeriodType.Indefinite, False, 0, 1, False)>
    Public Sub ReferralIsCurrentWithinItsPeriod(ByVal period As Enums.ReferralPeriodType, ByVal fromGP As Boolean, ByVal months As Integer, ByVal issuedMonthsAgo As Integer, ByVal expected As Boolean)
        Dim r As New Referral
        r.ReferralPeriodType = period
        r.IsRefarralFromGP = fromGP
        r.ReferralPeriodMonths = months
        ' The issue date is set relative to Today so that every row holds on any run day; a
        ' positive offset puts the issue date in the future.
        r.ReferralIssueDt = Today.AddMonths(issuedMonthsAgo)
        Assert.Equal(expected, r.IsCurrent)
    End Sub

    <Fact>
    Public Sub ReferralWithoutIssueDateIsNotCurrent()
        ' No ReferralIssueDt is set, so even an Indefinite referral is expected not to be current.
        Dim r As New Referral
        r.ReferralPeriodType = Enums.ReferralPeriodType.Indefinite
        Assert.False(r.IsCurrent)
    End Sub

    <Fact>
    Public Sub EditingAReferralInTheListMarksTheListDirty()
        Dim list As New Referrals
        Dim r As New Referral
        list.Add(r)
        ' Clearing the flag after Add means the assertions below see only what the later edit
        ' does.
        list.clearDirty()
        Dim raised As Integer = 0
        ' The counter checks that a single edit of a referral held in the list raises the list's
        ' IsDirtyChanged exactly once.
        AddHandler list.IsDirtyChanged, Sub(s, e) raised += 1
        r.ProviderFamilyName = "Specialist"
        Assert.True(list.IsDirty)
        Assert.Equal(1, raised)
    End Sub
End Class
