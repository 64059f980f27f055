Imports Xunit

''' <summary>
''' Pick lists, auto-fill text and the per-staff dictionary against the database.
''' </summary>
<Collection("Database")>
Public Class PickListTests

    <Fact>
    Public Sub PickListItemsAreRenamedClearedAndDeleted()
        ' The database is shared across runs, so the last eight digits of the clock ticks make
        ' these texts unique for this run.
        Dim tag As String = (Now.Ticks Mod 100000000).ToString()
        Dim dr As New PickListItem With {.Number = PickListType.PatientTitle, .Text = "DR " & tag}
        Dim prof As New PickListItem With {.Number = PickListType.PatientTitle, .Text = "PROF " & tag}
        Dim titles As PickList = PickListFactory.getInstance().getPickList(PickListType.PatientTitle)
        titles.Add(dr)
        titles.Add(prof)
        ' Saving stores both new items and gives them the IDs that the later lookups use.
        PickListFactory.getInstance().savePickLists(PickListType.PatientTitle)

        prof.Text = "Professor " & tag
        ' A blank text is how an entry is deleted. The next save drops dr from the cached list and
        ' from the stored rows.
        dr.Text = ""
        PickListFactory.getInstance().savePickLists(PickListType.PatientTitle)
        Assert.DoesNotContain(dr, titles.Cast(Of PickListItem)())
        ' The assertions read the list through GetNewPickList to see what was actually stored,
        ' rather than the list the test edited.
        Dim stored As PickList = PickListFactory.getInstance().GetNewPickList(PickListType.PatientTitle)
        Assert.Equal("Professor " & tag, stored.Cast(Of PickListItem)().Single(Function(i) i.ID = prof.ID).Text)
        Assert.DoesNotContain(stored.Cast(Of PickListItem)(), Function(i) i.ID = dr.ID)

        ' After reset, getPickList builds its lists again. The item deleted below is that reloaded
        ' copy, matched by ID, not the object the test created.
        PickListFactory.reset()
        Dim reloaded As PickListItem = PickListFactory.getInstance().getPickList(PickListType.PatientTitle).Cast(Of PickListItem)().Single(Function(i) i.ID = prof.ID)
        PickListFactory.getInstance().DeleteItem(reloaded)
        Assert.DoesNotContain(PickListFactory.getInstance().GetNewPickList(PickListType.PatientTitle).Cast(Of PickListItem)(), Function(i) i.ID = prof.ID)
    End Sub

    <Fact>
    Public Sub AnEntryAddedBlankThroughBindingIsStoredOnceItHasText()
        Dim text As String = "Recall " & (Now.Ticks Mod 100000000).ToString()
        ' AddNew gives a blank entry, the way a bound grid adds a row. While its text is blank,
        ' the first save does not store it.
        Dim added As PickListItem = CType(PickListFactory.getInstance().getPickList(PickListType.Reminder).AddNew(), PickListItem)
        PickListFactory.getInstance().savePickLists(PickListType.Reminder)
        added.Text = text
        ' Once the entry has text, the second save stores it, and it then shows in the stored
        ' list.
        PickListFactory.getInstance().savePickLists(PickListType.Reminder)
        Assert.Contains(PickListFactory.getInstance().GetNewPickList(PickListType.Reminder).Cast(Of PickListItem)(), Function(i) i.Text = text)
    End Sub

    <Fact>
    Public Sub MergingReferralTypesRewritesThePatientsReferralAndDropsTheOthers()
        Dim tag As String = (Now.Ticks Mod 100000000).ToString()
        Dim pat As PatientDetails = PatientTests.Register("Ref")
        ' The patient's referral matches the text of the entry that is about to be merged away.
        pat.RefferedBy = "Frend " & tag
        PatientDBLayer.save(pat)
        Dim primary As New PickListItem With {.Number = PickListType.ReferralType, .Text = "Friend " & tag}
        Dim other As New PickListItem With {.Number = PickListType.ReferralType, .Text = "Frend " & tag}
        Dim types As PickList = PickListFactory.getInstance().getPickList(PickListType.ReferralType)
        types.Add(primary)
        types.Add(other)
        PickListFactory.getInstance().savePickLists(PickListType.ReferralType)

        ' The list passed to Merge holds the primary as well as the other entry. The primary is
        ' kept all the same. The patient's referral is rewritten to the primary's text, stored
        ' upper-cased as "FRIEND …", and the other entry is deleted.
        PickListFactory.Merge(PickListType.ReferralType, primary, New ArrayList From {primary, other})
        Assert.Equal("FRIEND " & tag, PatientDBLayer.getPatientDetailsByID(pat.ID).RefferedBy)
        Dim stored As PickList = PickListFactory.getInstance().GetNewPickList(PickListType.ReferralType)
        Assert.Contains(stored.Cast(Of PickListItem)(), Function(i) i.ID = primary.ID)
        Assert.DoesNotContain(stored.Cast(Of PickListItem)(), Function(i) i.ID = other.ID)
    End Sub

    <Fact>
    Public Sub AutoFillShowsOwnAndSharedEntriesAndRefusesADuplicateShortcut()
        Dim other As Login = LoginTests.NewLogin("Pw1")
        ' mv_login and mv_staff set the current user, and that user decides which auto-fill
        ' entries GetAll returns.
        mv_login = LoginTests.NewLogin("Pw1")
        mv_staff = StaffFactory.getStaffDetailsById(mv_login.StaffID)
        ' The shortcut includes the staff ID, so it is unique to this run's new user.
        Dim own As AutoFill = Entry("BP" & mv_login.StaffID, mv_login.StaffID, False)
        Dim common As AutoFill = Entry("SH" & other.StaffID, other.StaffID, True)
        Dim hidden As AutoFill = Entry("PV" & other.StaffID, other.StaffID, False)
        ' A second save of the same shortcut for the same owner throws. The message quotes the
        ' shortcut.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Entry("BP" & mv_login.StaffID, mv_login.StaffID, False))
        Assert.Equal("Shortcut: BP" & mv_login.StaffID & " already exists.", ex.Message)

        own.ContentText = "Blood pressure normal"
        AutoFillDBLayer.Save(own)
        ' The current user sees their own entry and the other user's shared one, but not the other
        ' user's private one.
        Dim mine As List(Of AutoFill) = AutoFillDBLayer.GetAll().Cast(Of AutoFill)().ToList()
        Assert.Equal("Blood pressure normal", mine.Single(Function(a) a.ID = own.ID).ContentText)
        Assert.Contains(mine, Function(a) a.ID = common.ID)
        Assert.DoesNotContain(mine, Function(a) a.ID = hidden.ID)

        AutoFillDBLayer.Delete(own)
        Assert.DoesNotContain(AutoFillDBLayer.GetAll().Cast(Of AutoFill)(), Function(a) a.ID = own.ID)
    End Sub

    ''' <summary>
    ''' Entry saves at once, so the returned object has its stored ID, and a duplicate shortcut
    ''' throws from inside this call.
    ''' </summary>
    Private Shared Function Entry(ByVal shortcut As String, ByVal ownerId As Integer, ByVal share As Boolean) As AutoFill
        Dim a As New AutoFill
        a.Shortcut = shortcut
        a.ContentText = "Text of " & shortcut
        a.OwnerID = ownerId
        a.IsShare = share
        AutoFillDBLayer.Save(a)
        Return a
    End Function

    <Fact>
    Public Sub DictionaryEntriesAreKeptPerStaffMember()
        Dim other As Login = LoginTests.NewLogin("Pw1")
        Dim me1 As Login = LoginTests.NewLogin("Pw1")
        mv_login = me1
        mv_staff = StaffFactory.getStaffDetailsById(me1.StaffID)
        ' The keys are added in lower case, then edited and removed in upper case, and they still
        ' match.
        Dictionary.getInstance().addString("bp", "blood pressure")
        Dictionary.getInstance().addString("hr", "heart rate")
        Dictionary.getInstance().editString("BP", "Blood pressure taken")
        Dictionary.getInstance().remove("HR")

        ' With the other staff member as current user, me1's entries are not visible, so the
        ' lookup gives Nothing.
        mv_login = other
        Assert.Null(Dictionary.getInstance().getString("bp"))
        mv_login = me1
        ' Back under me1, the edit shows and the removed "hr" is gone.
        Assert.Equal("Blood pressure taken", Dictionary.getInstance().getString("bp"))
        Assert.Null(Dictionary.getInstance().getString("hr"))
        ' A shortcut typed in lower case is edited and removed under its stored upper-case key.
        Dictionary.getInstance().editString("bp", "BP taken")
        Assert.Equal("BP taken", Dictionary.getInstance().getString("BP"))
        Dictionary.getInstance().remove("bp")
        Assert.Null(Dictionary.getInstance().getString("BP"))
    End Sub

End Class
