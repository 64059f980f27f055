Imports GPC.SMShared
Imports Xunit

' The address book (AddBookDbLayer), its secure-messaging directory side, and the specialty list.
<Collection("Database")>
Public Class AddressBookTests

    ''' <summary>
    ''' Exercises the address book against the shared test database. Entries are saved through
    ''' AddBookDbLayer, then read back by id, by owning staff, by search criteria and by category.
    ''' Directory practitioners and practices are converted with AddBook.FromSMPractioner or
    ''' FromSMPractice, then matched and updated through the ILocalAddressBookDB interface. Each
    ''' test builds its rows from a Tag() value, and its exact counts and single matches rely on
    ''' that value not matching rows from other tests. Read-backs show stored text in capitals, so
    ''' expected strings are compared in upper case. The specialty test saves through SpecialtyDB
    ''' and checks which list its code type lands in.
    ''' </summary>
    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>
    ''' Staff id, last name, privacy and category vary per call, while the fixed suburb lets the
    ''' first test check a later edit; saveAddBook gives the entry the ID that callers compare
    ''' against.
    ''' </summary>
    Private Shared Function NewEntry(ByVal staffId As Integer, ByVal lastName As String, ByVal isPrivate As Boolean, ByVal category As String) As AddBook
        Dim ab As New AddBook
        ab.StaffID = staffId
        ab.StaffCode = "S" & staffId
        ab.FirstName = "Kim"
        ab.LastName = lastName
        ab.Category = category
        ab.Suburb = "Launceston"
        ab.isPrivate = isPrivate
        AddBookDbLayer.saveAddBook(ab)
        Return ab
    End Function

    <Fact>
    Public Sub SaveListSearchAndRecategorise()
        Dim t As String = Tag()
        ' Entry 9001 is private and entry 9002 is not, and both share one category, so the listing
        ' asserts below show the privacy rule and the category lookup.
        Dim own As AddBook = NewEntry(9001, t, True, "Cat" & t)
        Dim shared_ As AddBook = NewEntry(9002, t & "B", False, "Cat" & t)
        Assert.True(own.ID > 0 AndAlso Not own.isNew)

        ' Staff 9001 sees its own private entry and the shared one, while 9003 sees only the
        ' shared one, so a private entry is listed only for its owning staff id.
        Dim mine As AddBooks = AddBookDbLayer.getAllbyStaffID(9001)
        Dim others As AddBooks = AddBookDbLayer.getAllbyStaffID(9003)
        Assert.Contains(mine.Cast(Of AddBook)(), Function(a) a.ID = own.ID)
        Assert.Contains(mine.Cast(Of AddBook)(), Function(a) a.ID = shared_.ID)
        Assert.DoesNotContain(others.Cast(Of AddBook)(), Function(a) a.ID = own.ID)
        Assert.Contains(others.Cast(Of AddBook)(), Function(a) a.ID = shared_.ID)

        own.Suburb = "Devonport"
        own.ProvNo = t
        AddBookDbLayer.saveAddBook(own)
        ' Saving an existing entry updates the same ID, and the suburb is stored in capitals.
        Assert.Equal("DEVONPORT", AddBookDbLayer.getAddressBookById(own.ID).Suburb)
        ' ProvNo was set to t just above, so a search on the provider-number identifier type must
        ' return exactly this entry.
        Dim byProvNo As New SMSearchCriteria With {.Identifier = t, .IdentifierType = "http://ns.electronichealth.net.au/id/medicare-provider-number"}
        Assert.Equal(own.ID, AddBookDbLayer.Search(byProvNo).Single().ID)

        Dim sc As New SMSearchCriteria With {.LastName = t}
        ' The last names are t and t & "B", so a count of two shows that the last-name search
        ' matches by prefix.
        Assert.Equal(2, AddBookDbLayer.Search(sc).Count)
        ' Staff 9003 owns no entry, so the category reaches its list only through the non-private
        ' entry.
        Assert.Contains("CAT" & t, AddBookDbLayer.getDistinctCategoriesByStaffID(9003).Cast(Of String)())

        ' The test expects each entry in the old category to carry the new value as its
        ' Speciality, with Category emptied.
        AddBookDbLayer.ReplaceCategory("Cat" & t, "Spec" & t)
        Dim moved As AddBook = AddBookDbLayer.getAddressBookById(shared_.ID)
        Assert.Equal("SPEC" & t, moved.Speciality)
        Assert.True(String.IsNullOrEmpty(moved.Category))
    End Sub

    <Fact>
    Public Sub DirectoryEntryIsMatchedAndUpdated()
        Dim t As String = Tag()
        ' t.Substring(1, 6) needs Tag() to return at least seven characters.
        Dim dir As New SMPractioner With {.FirstName = "Lee", .LastName = t, .SourceID = "src-" & t, .ProviderNumber = "P" & t.Substring(1, 6),
                                          .AddressLine1 = "1 Old St", .Active = True}
        Dim local As AddBook = AddBook.FromSMPractioner(dir)
        AddBookDbLayer.saveAddBook(local)

        Dim db As ILocalAddressBookDB = New AddBookDbLayer()
        Dim found As List(Of SMObject) = db.GetLocalSMObjectsBySourceID("src-" & t)
        Assert.Equal(1, found.Count)
        ' LocalID is the local entry's numeric ID as a string, so the directory object and the
        ' address book row can be linked.
        Assert.Equal(CStr(local.ID), found(0).LocalID)
        Assert.Contains(db.GetAllLocalSMObjects(), Function(o) o.LocalID = CStr(local.ID))

        dir.AddressLine1 = "2 New St"
        dir.Telecoms.Add(New GPC.SMShared.Telecom With {.TelecomType = TelecomType.Mobile, .Value = "0400111222"})
        db.UpdateSMObject(dir)
        ' dir keeps its SourceID, so this match shows that UpdateSMObject wrote the new address
        ' and the mobile telecom into the same local entry.
        Dim back As AddBook = AddBookDbLayer.MatchSMObject(dir)
        Assert.Equal(local.ID, back.ID)
        Assert.Equal("2 NEW ST", back.Address1)
        Assert.Equal("0400111222", back.Mobile)

        ' With no source ID match, the provider number finds the entry.
        Dim byProv As New SMPractioner With {.ProviderNumber = dir.ProviderNumber}
        Assert.Equal(local.ID, AddBookDbLayer.MatchSMObject(byProv).ID)
    End Sub

    <Fact>
    Public Sub DirectoryPracticeKeepsItsNameAndIsMatchedByIt()
        Dim t As String = Tag()
        Dim dir As New SMPractice With {.Name = "Clinic " & t, .SourceID = "prac-" & t, .Active = True}
        Dim local As AddBook = AddBook.FromSMPractice(dir)
        AddBookDbLayer.saveAddBook(local)

        Dim db As ILocalAddressBookDB = New AddBookDbLayer()
        db.UpdateSMObject(dir)
        ' The name is stored in capitals as PracticeName, and a practice that carries only a Name
        ' is enough for MatchSMObject to find it.
        Assert.Equal("CLINIC " & t, AddBookDbLayer.getAddressBookById(local.ID).PracticeName)
        Assert.Equal(local.ID, AddBookDbLayer.MatchSMObject(New SMPractice With {.Name = dir.Name}).ID)
    End Sub

    <Fact>
    Public Sub DirectoryPracticeBringsItsPostcode()
        Dim t As String = Tag()
        Dim local As AddBook = AddBook.FromSMPractice(New SMPractice With {.Name = "Clinic " & t, .AddressPostCode = "7000", .Active = True})
        AddBookDbLayer.saveAddBook(local)
        ' FromSMPractice carries AddressPostCode into the entry's PostCode.
        Assert.Equal("7000", AddBookDbLayer.getAddressBookById(local.ID).PostCode)
    End Sub

    <Fact>
    Public Sub SpecialtySavedAndListedByCodeType()
        Dim t As String = Tag()
        Dim sp As New Specialty With {.SpecialtyName = "Cardiology " & t, .SpecialtyCode = "394579002", .SpecialtyCodeType = "SNOMED-SPEC"}
        SpecialtyDB.Save(sp)
        Assert.True(sp.ID > 0)
        Assert.Contains(SpecialtyDB.GetAllSpecialty(), Function(s) s.ID = sp.ID)
        ' The SNOMED-SPEC code type puts the record in the specialty list and keeps it out of the
        ' service-type list.
        Assert.DoesNotContain(SpecialtyDB.GetAllServiceTypes(), Function(s) s.ID = sp.ID)
        Assert.Equal("CARDIOLOGY " & t, SpecialtyDB.GetByID(sp.ID).SpecialtyName)
    End Sub
End Class
