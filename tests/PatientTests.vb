Imports Xunit

' Patients and families through PatientFactory, PatientDBLayer and FamilyDBLayer on a fresh
' database: register, update, move, small edits, find, counters.
<Collection("Database")>
Public Class PatientTests

    Public Sub New(ByVal fixture As TestDatabase)
    End Sub

    ''' <summary>A new patient with a last name unique to the test, saved through PatientDBLayer.</summary>
    Friend Shared Function Register(ByVal first As String, Optional ByVal familyId As Integer = Integer.MaxValue) As PatientDetails
        Dim p As PatientDetails = CType(PatientFactory.createNewPatient(), PatientDetails)
        p.name.firstName = first
        p.name.lastName = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
        p.DOB = New Date(1980, 5, 17)
        p.sex = "F"
        p.rAddr.addr1 = "1 Main St"
        p.rAddr.suburb = "Hobart"
        p.ctcDet.mobile = "0412345678"
        p.FamilyID = familyId
        PatientDBLayer.save(p)
        Return p
    End Function

    <Fact>
    Public Sub RegisterNewPatientMakesHeadOfNewFamily()
        Dim p As PatientDetails = Register("Anna")
        Assert.True(p.ID > 0)
        Assert.True(p.FamilyID > 0 AndAlso p.FamilyID <> Integer.MaxValue)

        Dim back As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
        Assert.Equal("ANNA", back.name.firstName)
        Assert.Equal(p.name.lastName.ToUpper(), back.name.lastName)
        Assert.Equal(New Date(1980, 5, 17), back.DOB)
        Assert.Equal("1 MAIN ST", back.rAddr.addr1)
        Assert.Equal(p.FamilyID, back.FamilyID)
        Assert.True(back.IsHead)
        Assert.False(back.isInactive)
        Assert.True(back.PatientNumber > 0)
    End Sub

    <Fact>
    Public Sub UpdateAndMoveBetweenFamilies()
        Dim head As PatientDetails = Register("Hanna")
        Dim member As PatientDetails = Register("Mia", head.FamilyID)
        Assert.Equal(2, PatientFactory.GetPatientsByFamily(head.FamilyID).Count)

        ' An edit keeps family and head flag.
        Dim h As PatientDetails = PatientDBLayer.getPatientDetailsByID(head.ID)
        h.name.firstName = "Johanna"
        PatientDBLayer.save(h)
        h = PatientDBLayer.getPatientDetailsByID(head.ID)
        Assert.Equal("JOHANNA", h.name.firstName)
        Assert.True(h.IsHead)
        Assert.Equal(head.FamilyID, h.FamilyID)

        ' The head moves into a family of its own: the member left behind heads the old one.
        h.FamilyID = Integer.MaxValue
        PatientDBLayer.save(h)
        Dim moved As PatientDetails = PatientDBLayer.getPatientDetailsByID(head.ID)
        Assert.NotEqual(head.FamilyID, moved.FamilyID)
        Assert.True(moved.IsHead)
        Dim heads As PatientCollection = PatientDBLayer.getHeadByFamilyID(head.FamilyID)
        Assert.Equal(1, heads.Count)
        Assert.Equal(member.ID, heads.Item(0).ID)

        ' The member joins the head's new family and is not its head.
        Dim m As PatientDetails = PatientDBLayer.getPatientDetailsByID(member.ID)
        m.FamilyID = moved.FamilyID
        PatientDBLayer.save(m)
        Dim fam As Family = PatientDBLayer.getFamilyByPatID(member.ID)
        Assert.Equal(moved.FamilyID, fam.FamilyID)
        Assert.Equal(head.ID, fam.HeadID)
        Assert.Equal(2, fam.Patients.Count)
    End Sub

    <Fact>
    Public Sub SmallEditsReachTheRow()
        Dim p As PatientDetails = Register("Edit")
        PatientDBLayer.UpdateMobile(p.ID, "0499000111")
        PatientDBLayer.updateBloodGroup(p.ID, "AB+")
        PatientDBLayer.UpdatePatientMedicare(p.ID, "2123456701", "2")
        p.isInactive = True
        PatientDBLayer.updateInactive(p)
        p.OccupationNotes = "night shifts"
        p.Dwelling = "flat"
        PatientDBLayer.savePatientOccDetails(p)
        PatientDBLayer.UpdateDNACount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID)
        PatientDBLayer.UpdateAPPCount(p.ID, False)

        Dim back As PatientDetails = PatientDBLayer.getPatientDetailsByID(p.ID)
        Assert.Equal("0499000111", back.ctcDet.mobile)
        Assert.Equal("AB+", back.bldGrp)
        Assert.Equal("2123456701", back.medicare)
        Assert.Equal("2", back.medicareExt)
        Assert.True(back.isInactive)
        Assert.Equal("NIGHT SHIFTS", back.OccupationNotes)
        Assert.Equal("FLAT", back.Dwelling)
        Assert.Equal(1, back.DNACount)
        Assert.Equal(1, back.APPCount)
    End Sub

    <Fact>
    Public Sub HeadAddressGoesToTheWholeFamily()
        Dim head As PatientDetails = Register("Addr")
        Dim member As PatientDetails = Register("Kid", head.FamilyID)
        Dim h As PatientDetails = PatientDBLayer.getPatientDetailsByID(head.ID)
        h.rAddr.addr1 = "9 New Rd"
        PatientDBLayer.UpdateFamilyAddress(h)
        Assert.Equal("9 NEW RD", PatientDBLayer.getPatientDetailsByID(member.ID).rAddr.addr1)

        ' A member who is not head changes nothing.
        Dim m As PatientDetails = PatientDBLayer.getPatientDetailsByID(member.ID)
        m.rAddr.addr1 = "1 Other Rd"
        PatientDBLayer.UpdateFamilyAddress(m)
        Assert.Equal("9 NEW RD", PatientDBLayer.getPatientDetailsByID(head.ID).rAddr.addr1)
    End Sub

    <Fact>
    Public Sub FindByNameNumberAndMedicarePrefix()
        Dim p As PatientDetails = Register("Finn")
        PatientDBLayer.UpdatePatientMedicare(p.ID, "3987654321", "1")
        Dim byName As Collection = PatientFactory.getPatientsByLastFirstName(p.name.lastName, "Finn")
        Assert.Equal(1, byName.Count)
        Assert.Equal(p.ID, CType(byName(1), Patient).ID)
        Assert.Equal(1, PatientFactory.getPatientsByLastName(p.name.lastName.Substring(0, 8), True).Count)

        Dim found As PatientCollection = PatientDBLayer.search("", p.name.lastName, "398765", "", "")
        Assert.Equal(1, found.Count)
        Assert.Equal(p.ID, found.Item(0).ID)
        Dim num As Integer = PatientDBLayer.getPatientNumber(p.ID)
        Assert.Equal(p.ID, PatientDBLayer.search("", "", "", CStr(num), "").Item(0).ID)
        Assert.Equal(0, PatientDBLayer.search("", p.name.lastName, "111", "", "").Count)
        Assert.Equal(p.ID, PatientFactory.getPatientById(p.ID).ID)
    End Sub
End Class
