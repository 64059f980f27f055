Imports Xunit
Imports AllDataObjects

''' <summary>
''' Staff rosters (StaffRosterDBLayer) and absences (StaffAwayDBLayer) against the test database.
''' </summary>
<Collection("Database")>
Public Class StaffRosterTests

    ''' <summary>
    ''' xUnit passes in the shared TestDatabase. Taking it makes sure the database is built and set
    ''' up before any test here runs.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    <Fact>
    Public Sub ARosteredSessionMakesTheStaffMemberAvailableForSlotsItCovers()
        Dim staff As Integer = AppointmentTests.NewStaff("ROS1")
        Dim s As New StaffRoster()
        s.StaffID = staff
        s.StaffCode = "ROS1"
        ' "M" is the same weekday key that getDoctorRosters("M") searches below.
        s.WeekDay = "M"
        s.TimeFrom = Today.AddHours(9)
        s.TimeTo = Today.AddHours(12)
        s.RosterColor = System.Drawing.Color.Red
        StaffRosterDBLayer.saveRoster(s)
        Assert.True(s.ID > 0)

        ' This counts the days to the next Monday. On a Thursday, (1 - 4 + 7) Mod 7 = 4; on a
        ' Monday it is 0, so today is used.
        Dim monday As Date = Today.AddDays(((DayOfWeek.Monday - Today.DayOfWeek) + 7) Mod 7)
        Assert.True(StaffRosterDBLayer.isAvailable(monday.AddHours(10), 60, staff))
        ' 11:30 plus 60 minutes ends at 12:30, past the 12:00 end of the session. Tuesday has no
        ' session at all.
        Assert.False(StaffRosterDBLayer.isAvailable(monday.AddHours(11.5), 60, staff))
        Assert.False(StaffRosterDBLayer.isAvailable(monday.AddDays(1).AddHours(10), 60, staff))
        Assert.Contains(StaffRosterDBLayer.getDoctorRosters("M").Cast(Of StaffRoster)(), Function(r) r.ID = s.ID)

        Dim stored As StaffRoster = StaffRosterDBLayer.getRosterByStaffID(staff)(0)
        Assert.Equal(New TimeSpan(9, 0, 0), stored.TimeFrom.TimeOfDay)
        Assert.Equal(System.Drawing.Color.Red.ToArgb(), stored.RosterColor.ToArgb())
        stored.TimeTo = Today.AddHours(13)
        StaffRosterDBLayer.saveRoster(stored)
        ' After the session is extended to 13:00, the same 11:30 slot fits.
        Assert.True(StaffRosterDBLayer.isAvailable(monday.AddHours(11.5), 60, staff))

        StaffRosterDBLayer.deleteRoster(stored)
        Assert.Equal(0, StaffRosterDBLayer.getRosterByStaffID(staff).Count)
    End Sub

    <Fact>
    Public Sub AbsencesAreAddedChangedAndDeletedInOneSave()
        Dim staff As Integer = AppointmentTests.NewStaff("AWY1")
        Dim who As New StaffDetails(staff)
        who.Key = "AWY1"
        Dim away As New StaffAway()
        away.AwayDate = Today.AddDays(1)
        away.RetDate = Today.AddDays(5)
        away.AllowResults = True
        Dim group As New StaffAwayColls()
        group.AwayStaff = who
        group.AwayCollection = New StaffAwayCollection()
        group.AwayCollection.Add(away)
        Dim all As New StaffAwayCollsCollection()
        all.Add(group)
        ' The second argument lists absences to delete. It is empty here, so the one new absence
        ' is only added.
        StaffAwayDBLayer.Save(all, New StaffAwayCollection())

        Dim stored As StaffAwayCollection = StaffAwayDBLayer.getFutureAwaysByStaffID(staff)
        Assert.Equal(1, stored.Count)
        Assert.Equal("AWY1", stored(0).Code)
        Assert.True(stored(0).AllowResults)
        stored(0).RetDate = Today.AddDays(9)
        group.AwayCollection = stored
        StaffAwayDBLayer.Save(all, New StaffAwayCollection())
        Assert.Equal(Today.AddDays(9), StaffAwayDBLayer.getAwayStaffById(stored(0).ID).RetDate)
        Dim staffs As New Collection()
        staffs.Add(staff)
        ' The hash is keyed by staff ID and holds that staff member's future absences.
        Assert.Equal(1, CType(StaffAwayDBLayer.getFutureAwaysInStaffHash(staffs)(staff), StaffAwayCollection).Count)

        group.AwayCollection = New StaffAwayCollection()
        ' An empty group together with the stored absence passed as the deletions removes it.
        StaffAwayDBLayer.Save(all, stored)
        Assert.Equal(0, StaffAwayDBLayer.getAwayStaffByStaffID(staff).Count)
        Assert.Equal(Today, StaffAwayDBLayer.getSystemDate())
    End Sub

End Class
