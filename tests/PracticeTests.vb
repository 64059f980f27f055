Imports HWSCommon
Imports Xunit

''' <summary>
''' The practice against the database: staff records, user groups and their members, practice
''' profiles with the staff member's HPI-O, and rooms.
''' </summary>
<Collection("Database")>
Public Class PracticeTests

    <Fact>
    Public Sub StaffRecordIsReadByIdAndByCode()
        Dim l As Login = LoginTests.NewLogin("Pw1")
        ' In the SQL, || joins strings, so the provider number becomes 2401 followed by the staff
        ' ID, e.g. staff 57 gives "240157". RETURNING gives ExecuteScalar a value back from the
        ' update.
        ExecuteScalar("update STAFF set STAFF_PROVIDER_NO = '2401' || STAFF_ID, STAFF_R_SUBURB = 'Hobart', STAFF_MOBILE = '0400111222' where STAFF_ID = " & l.StaffID & " returning STAFF_ID")

        Dim s As StaffDetails = StaffFactory.getStaffByCode(l.StaffCode)
        Assert.Equal(l.StaffID, s.ID)
        ' The test expects the staff member made by NewLogin to have the last name Lee and to be a
        ' doctor.
        Assert.Equal("Lee", s.Name.lastName)
        Assert.Equal("Hobart", s.resAddress.suburb)
        Assert.Equal("0400111222", s.ctcDet.mobile)
        Assert.True(s.IsDoctor)
        Assert.Equal("2401" & l.StaffID, StaffFactory.getStaffDetailsById(l.StaffID).ProvNo)
        Assert.Contains(StaffFactory.getAllStaffIDsNotDeleted().Cast(Of Object)(), Function(x) CInt(x) = l.StaffID)
        ' An ID with no staff record gives Nothing instead of throwing.
        Assert.Null(StaffFactory.getStaffDetailsById(-5))

        ' Working hours: an edit that changes them leaves them dirty, an edit without changes
        ' keeps an unsaved change and, once saved, marks nothing and raises no notice.
        Dim w As StaffWorkingHours = s.WorkingHours
        ' notices counts PropertyChanged events so the test can check how many changes were
        ' announced.
        Dim notices As Integer = 0
        AddHandler w.PropertyChanged, Sub(o, e) notices += 1
        w.BeginEdit()
        ' This edit really changes a value, so the hours become dirty.
        w.BreakMins = 30
        w.EndEdit()
        w.BeginEdit()
        ' An edit with no change does not clear the dirty flag left by the earlier change.
        w.EndEdit()
        Assert.True(w.IsDirty)
        w.IsDirty = False
        w.BeginEdit()
        w.EndEdit()
        Assert.False(w.IsDirty)
        ' Only the BreakMins change raised a notice. Neither empty edit added one.
        Assert.Equal(1, notices)
    End Sub

    <Fact>
    Public Sub GroupsAndTheirMembersAreSavedAndCounted()
        Dim l As Login = LoginTests.NewLogin("Pw1")
        Dim groups As New BindingListAdapterKeyGeneric(Of Groups)
        Dim g As New Groups
        g.Key = "NURSES " & l.StaffID
        groups.Add(g)
        ' Saving a new group gives it a positive Id from the database.
        GroupsDBLayer.Save(groups)
        Assert.True(g.Id > 0)

        Dim members As New BindingListAdapterGeneric(Of UserGroup)
        Dim ug As New UserGroup
        ug.Staffid = l.StaffID
        ug.Groupid = g.Id
        members.Add(ug)
        ' The member row refers to the group by its Id, which is why the group is saved first.
        UserGroupDBLayer.Save(members)
        Assert.True(ug.Usergroupid > 0)
        ' A change that is cancelled leaves the member clean, and a later edit without changes
        ' raises no notice.
        Dim notices As Integer = 0
        AddHandler ug.PropertyChanged, Sub(o, e) notices += 1
        ug.BeginEdit()
        ug.Groupid = g.Id + 1
        ' CancelEdit puts Groupid back to g.Id. The stored row, checked below, still points at g.
        ug.CancelEdit()
        ug.BeginEdit()
        ug.EndEdit()
        Assert.False(ug.IsDirty)
        Assert.Equal(0, notices)
        Assert.Contains(UserGroupDBLayer.GetAll(), Function(x) x.Usergroupid = ug.Usergroupid AndAlso x.Groupid = g.Id)

        g.Key = "CARERS " & l.StaffID
        ' Saving the same list again updates the existing row in place. It does not insert a new
        ' one.
        GroupsDBLayer.Save(groups)
        Dim saved As Groups = GroupsDBLayer.GetAll().Single(Function(x) x.Id = g.Id)
        Assert.Equal("CARERS " & l.StaffID, saved.Key)
        ' UserCount comes from the one member saved above.
        Assert.Equal(1, saved.UserCount)

        mv_staff = StaffFactory.getStaffDetailsById(l.StaffID)
        ' For the current staff member, the list starts with a "NONE" entry. g is the only entry
        ' with a positive Id, because the staff member belongs only to g.
        Dim mine As BindingListAdapterKeyGeneric(Of Groups) = GroupsDBLayer.GetUserGroupsWithNone()
        Assert.Equal("NONE", mine(0).Key)
        Assert.Equal(g.Id, mine.Single(Function(x) x.Id > 0).Id)
    End Sub

    <Fact>
    Public Sub AGroupWithoutMembersCountsNone()
        Dim groups As New BindingListAdapterKeyGeneric(Of Groups)
        Dim g As New Groups
        g.Key = "EMPTY " & Tag()
        groups.Add(g)
        GroupsDBLayer.Save(groups)
        Assert.Equal(0, GroupsDBLayer.GetAll().Single(Function(x) x.Id = g.Id).UserCount)
    End Sub

    <Fact>
    Public Sub PracticeProfileIsSavedUpdatedAndGivesItsStaffTheHPIO()
        Dim p As New Practice
        ' The clock ticks make the practice name unique in the shared database.
        p.Name = "Harbour Clinic " & Now.Ticks
        p.ABN = "51824753556"
        p.address = New Address
        p.address.suburb = "Sandy Bay"
        p.isDefault = "1"
        p.HPIO = "8003621566684455"
        PracticeFactory.savePractice(p)
        ' After the first save the practice is no longer new, so the second save updates it.
        Assert.False(p.IsNew)

        p.Phone1 = "0362001234"
        PracticeFactory.savePractice(p)
        Dim back As Practice = PracticeFactory.getPracticeById(p.ID)
        Assert.Equal(p.Name, back.Name)
        ' The suburb is stored upper-cased.
        Assert.Equal("SANDY BAY", back.address.suburb)
        Assert.Equal("0362001234", back.Phone1)
        ' Saving stamps the practice with today's date as its creation date.
        Assert.Equal(Today, back.CreateDate)
        ' The test takes the match for the exact name at index 1.
        Assert.Equal(p.ID, CType(PracticeFactory.getPracticeByName(p.Name)(1), Practice).ID)
        ' The first 18 characters are "Harbour Clinic " plus three digits of the ticks. The
        ' trailing % makes them a prefix pattern.
        Assert.Contains(PracticeFactory.getPracticeByName(p.Name.Substring(0, 18) & "%").Cast(Of Practice)(), Function(x) x.ID = p.ID)
        ' Setting isDefault to "1" puts the practice among the rows of the default-practice table.
        Assert.Contains(PracticeFactory.getDefaultPracticeDT().Rows.Cast(Of DataRow)(), Function(r) CInt(r("PRACTICE_ID")) = p.ID)
        Assert.Equal("1", PracticeFactory.getDefaultPractice().isDefault)

        Dim l As Login = LoginTests.NewLogin("Pw1")
        ' Once the staff member is linked to the practice, GetHPIO returns that practice's HPI-O.
        ExecuteScalar("update STAFF set STAFF_PRACTICE_ID = " & p.ID & " where STAFF_ID = " & l.StaffID & " returning STAFF_ID")
        Assert.Equal("8003621566684455", PracticeFactory.GetHPIO(StaffFactory.getStaffDetailsById(l.StaffID)))
    End Sub

    <Fact>
    Public Sub RoomsAreAddedRenamedAndFoundByCode()
        ' A code from the clock ticks keeps the room unique across runs.
        Dim code As String = "R" & (Now.Ticks Mod 100000000).ToString()
        Dim rooms As PracticeRooms = PracticeRooms.getInstance()
        ' AddNew puts the room into the shared instance's list, so saveAll stores it with the
        ' rest.
        Dim room As PracticeRoom = CType(rooms.AddNew(), PracticeRoom)
        room.Code = code
        room.Name = "Treatment"
        PracticeRoomDBLayer.saveAll(rooms)
        Assert.True(room.ID > 0)

        room.Name = "Procedure"
        PracticeRoomDBLayer.saveAll(rooms)
        ' refresh reloads the rooms, so the lookups below read what was stored. The name comes
        ' back upper-cased, and checkCodes counts one room with this code.
        PracticeRooms.refresh()
        Dim id As Integer = PracticeRooms.getInstance().getItemIDbyCode(code)
        Assert.Equal(room.ID, id)
        Assert.Equal(1, PracticeRooms.getInstance().checkCodes(code))
        Assert.Equal("PROCEDURE", PracticeRooms.getInstance().Cast(Of PracticeRoom)().Single(Function(r) r.ID = id).Name)
    End Sub

End Class
